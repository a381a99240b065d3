/*
 * Exercises the wrapper classes of the fax, device-finder and print controls directly, as a
 * program holding them on its own form would. The constructor puts all three on one form, attaches
 * the host before showing it and subscribes to the fax events, logging each event's name and, for
 * events that carry a status object, its description. Tests then call the wrappers and pump
 * messages until the logged events show the job is over.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using AxFaxmanJr;
using AxPRINTCTRLLib;
using FaxmanJr;
using Xunit;

namespace FaxTests
{
    /// <summary>
    /// The wrappers' own jobs, through a form that holds them as a program does, attached by the
    /// host stand-in.
    /// </summary>
    public class LibraryTests : FaxTest
    {
        /// <summary>
        /// Created unattached; they only work once on the form the constructor attaches and shows,
        /// since bare wrappers throw, as one test checks.
        /// </summary>
        readonly AxFaxmanJr.AxFaxmanJr fax = new AxFaxmanJr.AxFaxmanJr();
        readonly AxFaxFinder finder = new AxFaxFinder();
        readonly AxFmPrint print = new AxFmPrint();
        readonly List<string> events = new List<string>();
        readonly List<string> descriptions = new List<string>();

        public LibraryTests()
        {
            Form form = new Form();
            form.Controls.AddRange(new Control[] { fax, finder, print });
            Stubs.ActiveXHost.Attach(form);
            Show(form);
            // Port 1 is the modem with classes 1 and 2 that the base class sets up.
            fax.Port = 1;
            fax.StartTime += (s, e) => Record("StartTime", e.pStatObj);
            fax.StatusEvent += (s, e) => Record("Status", e.pStatObj);
            fax.NegotiatedParms += (s, e) => Record("NegotiatedParms", e.pStatObj);
            fax.Pages += (s, e) => Record("Pages", e.pStatObj);
            fax.EndTime += (s, e) => Record("EndTime", e.pStatObj);
            fax.CompletionStatus += (s, e) => Record("CompletionStatus", e.pStatObj);
            fax.ReceiveFileName += (s, e) => Record("ReceiveFileName", e.pStatObj);
            // Ring and Message are logged by name only, so descriptions holds one entry per
            // status-carrying event.
            fax.Ring += (s, e) => events.Add("Ring");
            fax.Message += (s, e) => events.Add("Message");
        }

        void Record(string name, FaxStatusObj status)
        {
            events.Add(name);
            descriptions.Add(status.CurrentStatusDesc);
        }

        void Send(string files)
        {
            // The number is fixed, so each sent fax is read back from the line's folder for
            // 5550100.
            fax.FaxNumber = "5550100";
            fax.FaxFiles = files;
            fax.SendFax();
        }

        [Fact]
        public void AboutShowsThePrintControlsAboutBox()
        {
            List<string> box = CloseMessageBox();
            print.About();
            // Both About and ShowAboutBox must raise the print control's box, whose caption is
            // About.
            Assert.Equal("About", box[0]);
            box = CloseMessageBox();
            print.ShowAboutBox();
            Assert.Equal("About", box[0]);
        }

        [Fact]
        public void AppIdIsKeptByThePrintControl()
        {
            print.AppID = "Billing";
            Assert.Equal("Billing", print.AppID);
        }

        [Fact]
        public void WrappersWithoutTheirControlThrow()
        {
            Assert.Throws<AxHost.InvalidActiveXStateException>(() => new AxFmPrint().AppID);
            Assert.Throws<AxHost.InvalidActiveXStateException>(() => new AxFaxFinder().DeviceCount);
            Assert.Throws<AxHost.InvalidActiveXStateException>(() => new AxFaxmanJr.AxFaxmanJr().SendFax());
        }

        [Fact]
        public void ReceiveAnswersAfterThatManyRings()
        {
            // Zero rings is refused at once, with the control's own error code as the exception's
            // error code.
            COMException refused = Assert.Throws<COMException>(() => fax.Receive(0));
            Assert.Equal((int)FAXJR_ERRORS.FAXJR_ERR_BAD_RINGCOUNT, refused.ErrorCode);

            fax.ReceiveDir = Root;
            // Set to answer on the third ring, the control raises exactly three Ring events for
            // the call dropped into incoming, then puts its one page into Root and listens again.
            fax.Receive(3);
            File.WriteAllText(Path.Combine(Line, "incoming", "call.txt"), "hello");
            Until(() => events.Contains("CompletionStatus"), "the received fax");
            Assert.Equal(3, events.Count(e => e == "Ring"));
            Assert.Equal(1, Pages(File.ReadAllText(Directory.GetFiles(Root, "*.fmf").Single())));
            Assert.Equal(_DEVICE_STAT.DEV_LISTENING, fax.Status);
        }

        [Fact]
        public void WaitForEventRunsTheControlUpToItsNextEvent()
        {
            DateTime start = DateTime.Now;
            // With nothing under way, the wait runs its full 300 ms and raises no event.
            fax.WaitForEvent(300);
            Assert.True(DateTime.Now - start >= TimeSpan.FromMilliseconds(300));
            Assert.Empty(events);

            Send(MakeFile("a.txt", "one\ftwo"));
            // During a send, each wait must come back with at least one new event logged; twenty
            // rounds bound the loop.
            for (int i = 0; i < 20 && !events.Contains("CompletionStatus"); i++)
            {
                int before = events.Count;
                fax.WaitForEvent(5000);
                Assert.True(events.Count > before);
            }
            Assert.Contains("CompletionStatus", events);
        }

        [Fact]
        public void StatusAndEventsFollowTheSend()
        {
            Send(MakeFile("a.txt", "one\ftwo"));
            // The status turns to sending as SendFax returns, before any message is pumped.
            Assert.Equal(_DEVICE_STAT.DEV_SENDING, fax.Status);
            Until(() => events.Contains("CompletionStatus"), "the fax");
            Assert.Equal(_DEVICE_STAT.DEV_READY, fax.Status);
            // Leaving out Status and Message, the rest must come in this order, with one Pages
            // event for each of the two text pages.
            string[] order = events.Where(e => e != "Status" && e != "Message").ToArray();
            Assert.Equal(new[] { "StartTime", "NegotiatedParms", "Pages", "Pages", "EndTime", "CompletionStatus" }, order);
            // The control's status object ends with the same description that the last logged
            // event carried.
            Assert.Equal(descriptions.Last(), fax.StatusObject.CurrentStatusDesc);
        }

        [Fact]
        public void SettingsReachWhatTheControlSends()
        {
            fax.FaxCoverPage = "Fax.cpe";
            fax.UserCompany = "Acme";
            fax.FaxCompany = "Globex";
            fax.UserFaxNumber = "5550199";
            fax.UserVoiceNumber = "5550198";
            fax.FaxUserData = "order 7";
            fax.LocalID = "ACME FAX";
            fax.FaxResolution = Resolution.High;
            fax.CommHandle = 42;
            Send(MakeFile("a.txt", "one"));
            Until(() => events.Contains("CompletionStatus"), "the fax");
            string sent = Fax("5550100");
            foreach (string part in new[] { "From company: Acme", "To company: Globex", "From fax: 5550199", "From voice: 5550198", "UserData: order 7", "Resolution: High", "CommHandle: 42" })
                Assert.Contains(part, sent);
            // Skipping the text before the first form feed leaves the cover page and the one text
            // page, and each must carry the local ID.
            Assert.Equal(2, sent.Split('\f').Skip(1).Count(page => page.Contains("ACME FAX")));
        }

        [Fact]
        public void AutoDetectFindsAModemAddedLater()
        {
            Assert.Equal(2, finder.DeviceCount);
            Environment.SetEnvironmentVariable("FAXMODEMS", "1:1,2 3:2.0 5:2");
            // The count stays at two after the modem list changes; only AutoDetect rescans, and
            // the modem on port 5 then comes last with class 2 alone.
            Assert.Equal(2, finder.DeviceCount);
            finder.AutoDetect();
            Assert.Equal(3, finder.DeviceCount);
            DeviceDesc added = finder[2];
            Assert.Equal(5, added.Port);
            Assert.Equal(new[] { false, true, false }, new[] { added.bClass1, added.bClass2, added.bClass20 }.Select(c => c != 0));
        }

        [Fact]
        public void RemovingAHandlerThatWasNeverAddedLeavesTheProviderAlone()
        {
            // The event provider is not public, so it is found by name and built through
            // reflection with a null argument; removing a handler it never had must not throw.
            Type type = typeof(_FaxManJrEvents_Event).Assembly.GetType("FaxmanJr._FaxManJrEvents_EventProvider");
            _FaxManJrEvents_Event provider = (_FaxManJrEvents_Event)Activator.CreateInstance(type, new object[] { null });
            provider.ReceiveFileName -= status => { };
        }
    }
}
