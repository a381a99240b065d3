// Stand-in for the fax modems and the telephone line, devices that can't be had here.
// FAXMODEMS names the modems as port:classes pairs split by spaces, the classes among 1, 2 and
// 2.0 ("1:1,2 3:2.0"); FAXLINE is a folder standing for the line: a fax sent to number N lands
// in FAXLINE/N/, and a file put into FAXLINE/incoming/ is a call coming in. Both are read anew
// each time, so a modem plugged in later is found by the next detection.
namespace Stubs
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using FaxmanJr;

    internal class Modem
    {
        public readonly short Port;
        readonly string[] classes;

        Modem(string setting)
        {
            string[] parts = setting.Split(':');
            Port = short.Parse(parts[0]);
            classes = parts[1].Split(',');
        }

        public static List<Modem> All()
        {
            string setting = Environment.GetEnvironmentVariable("FAXMODEMS") ?? "";
            return setting.Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries).Select(s => new Modem(s)).ToList();
        }

        public static Modem OnPort(short port)
        {
            return All().Find(m => m.Port == port);
        }

        /// <summary>
        /// Answers an AT command: the service classes for AT+FCLASS=?, OK to any other AT command
        /// and ERROR to what is not one.
        /// </summary>
        public string Command(string command)
        {
            if (command == "AT+FCLASS=?")
                return "0," + string.Join(",", classes);
            return command.StartsWith("AT", StringComparison.OrdinalIgnoreCase) ? "OK" : "ERROR";
        }

        public bool Supports(FAX_DEV_CLASS fclass)
        {
            return classes.Contains(ClassName(fclass));
        }

        /// <summary>
        /// The fax class as the modem names it: 1, 2 or 2.0.
        /// </summary>
        public static string ClassName(FAX_DEV_CLASS fclass)
        {
            return fclass == FAX_DEV_CLASS.FAX_1 ? "1" : fclass == FAX_DEV_CLASS.FAX_2 ? "2" : "2.0";
        }
    }

    internal static class Line
    {
        static string Folder
        {
            get
            {
                string folder = Environment.GetEnvironmentVariable("FAXLINE");
                return string.IsNullOrEmpty(folder) ? null : folder;
            }
        }

        public static bool HasDialTone
        {
            get { return Folder != null; }
        }

        /// <summary>
        /// The folder where what is sent to number lands.
        /// </summary>
        public static string Dial(string number)
        {
            return Directory.CreateDirectory(Path.Combine(Folder, number)).FullName;
        }

        /// <summary>
        /// The first call waiting on the line, or null.
        /// </summary>
        public static string NextCall()
        {
            string incoming = Folder == null ? null : Path.Combine(Folder, "incoming");
            if (incoming == null || !Directory.Exists(incoming))
                return null;
            return Directory.GetFiles(incoming).OrderBy(f => f, StringComparer.Ordinal).FirstOrDefault();
        }
    }
}
