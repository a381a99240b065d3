#!/usr/bin/env bash
# Builds every part, then runs the C# and the Visual Basic tests under Mono and Xvfb, each from
# its own output folder; ends with the line "N passed, N failed".
cd "$(dirname "$0")"
dotnet build FaxSamples.slnx -nologo -v q || exit 1
export MONO_IOMAP=all
passed=0 failed=0
for tests in tests/FaxTests/bin/Debug/FaxTests.dll tests/FMJRdotNET.Tests/bin/Debug/FMJRdotNET.Tests.dll; do
  out=$(xvfb-run -a mono "$(dirname "$tests")/xunit.console.exe" "$tests" -noshadow -noappdomain -parallel none 2>&1)
  echo "$out"
  summary=$(echo "$out" | grep -o 'Total: [0-9]*, Errors: [0-9]*, Failed: [0-9]*, Skipped: [0-9]*' | tail -1)
  if [ -z "$summary" ]; then failed=$((failed + 1)); continue; fi
  read -r total errors fail skipped <<<"$(echo "$summary" | grep -o '[0-9]*' | tr '\n' ' ')"
  passed=$((passed + total - fail - skipped))
  failed=$((failed + fail + errors))
done
echo "$passed passed, $failed failed"
[ "$failed" -eq 0 ]
