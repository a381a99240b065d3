// The .fmf fax document of the stand-ins, a plain text format of their own (the vendor's format
// and its renderer are not rebuilt). ImportFiles and printing write it, SendFax reads it, and
// receiving saves it:
//   FMF1            the first line
//   Name: value     header lines, what the sending control told the line (none when imported)
//   <FF>            a line holding only a form feed (U+000C) starts each page; the page's text
//                   runs up to the next such line or the end of the file
// Importing: a text file's lines make pages of LinesPerPage lines, a form feed also starting a
// new page; an image or PDF (.tif .bmp .pcx .pdf) makes one page that names it.
namespace Stubs
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using FaxmanJr;

    internal static class Fmf
    {
        public const string Mark = "FMF1";
        public const int LinesPerPage = 60;
        const string PageBreak = "\f";

        /// <summary>
        /// The pages of the files ('+' between files) that ImportFiles takes.
        /// </summary>
        public static List<string> Import(string files)
        {
            return files.Split('+').SelectMany(f => Pages(f, false)).ToList();
        }

        /// <summary>
        /// The pages of the files that a fax sends: .fmf documents, or files to import.
        /// </summary>
        public static List<string> Read(string files)
        {
            return files.Split('+').SelectMany(f => Pages(f, true)).ToList();
        }

        public static List<string> Pages(string file, bool fmf)
        {
            if (!File.Exists(file))
                throw Error(_FAXERROR.FAXERR_FILE, "Cannot open " + file);
            string ext = Path.GetExtension(file).ToLowerInvariant();
            if (fmf && ext == ".fmf")
                return Parse(file);
            if (ext == ".txt")
                return TextPages(File.ReadAllText(file));
            if (new[] { ".tif", ".bmp", ".pcx", ".pdf" }.Contains(ext))
                return new List<string> { "[" + ext.Substring(1).ToUpperInvariant() + " image: " + Path.GetFileName(file) + "]" };
            throw Error(_FAXERROR.FAXERR_BAD_FORMAT, "Cannot convert " + file);
        }

        static List<string> TextPages(string text)
        {
            List<string> pages = new List<string>();
            string[] sections = text.Replace("\r\n", "\n").TrimEnd('\f').Split('\f');
            foreach (string section in sections)
            {
                List<string> lines = section.Split('\n').ToList();
                if (lines.Count > 1 && lines[lines.Count - 1] == "")
                    lines.RemoveAt(lines.Count - 1);
                for (int i = 0; i < lines.Count; i += LinesPerPage)
                    pages.Add(string.Join("\n", lines.Skip(i).Take(LinesPerPage)));
            }
            return pages;
        }

        static List<string> Parse(string file)
        {
            string text = File.ReadAllText(file).Replace("\r\n", "\n");
            string[] lines = (text.EndsWith("\n") ? text.Substring(0, text.Length - 1) : text).Split('\n');
            if (lines[0] != Mark)
                throw Error(_FAXERROR.FAXERR_BAD_FORMAT, file + " is not a fax document");
            List<List<string>> pages = new List<List<string>>();
            foreach (string line in lines.Skip(1))
            {
                if (line == PageBreak)
                    pages.Add(new List<string>());
                else if (pages.Count > 0)
                    pages[pages.Count - 1].Add(line);
            }
            return pages.Select(page => string.Join("\n", page)).ToList();
        }

        public static void Write(string path, IEnumerable<string> header, IEnumerable<string> pages)
        {
            File.WriteAllText(path, Mark + "\n" + string.Concat(header.Select(h => h + "\n")));
            foreach (string page in pages)
                Append(path, page);
        }

        public static void Append(string path, string page)
        {
            File.AppendAllText(path, PageBreak + "\n" + page + "\n");
        }

        /// <summary>
        /// A name in folder that no file holds yet.
        /// </summary>
        public static string NewName(string folder, string prefix)
        {
            for (int i = 1; ; i++)
            {
                string name = Path.Combine(folder, prefix + i.ToString("0000") + ".fmf");
                if (!File.Exists(name))
                    return name;
            }
        }

        public static COMException Error(_FAXERROR code, string message)
        {
            return new COMException(message + " (" + code + ")", (int)code);
        }
    }
}
