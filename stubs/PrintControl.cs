// Stand-in for the print ActiveX control (CLSID E3BDB1C4-49AA-11D2-B96B-00A0243D54A2) and the fax
// printer behind it. FAXSPOOL names a folder standing for the fax printer's queue: while the
// control exists, each file put there is a document printed to the fax printer, converted into a
// .fmf as ImportFiles does (see Fmf.cs).
namespace Stubs
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Windows.Forms;
    using PRINTCTRLLib;

    [Guid("E3BDB1C4-49AA-11D2-B96B-00A0243D54A2")]
    public class PrintControl : IFmPrint, IEventSource, IDisposable
    {
        readonly Timer timer = new Timer();
        readonly List<IFmPrintEvents> sinks = new List<IFmPrintEvents>();

        public PrintControl()
        {
            timer.Interval = FaxControl.StepInterval;
            timer.Tick += delegate { PrintQueued(); };
            timer.Start();
        }

        public string AppID { get; set; }

        public void About()
        {
            MessageBox.Show("Fax printer control\n(a stand-in: FAXSPOOL is its print queue)", "About");
        }

        public void Advise(object sink)
        {
            sinks.Add((IFmPrintEvents)sink);
        }

        public void Dispose()
        {
            timer.Dispose();
        }

        /// <summary>
        /// Each job: PrintStart with a new .fmf name that a handler may change, the document
        /// written there, the queued file removed, then PrintComplete with the status and pages.
        /// </summary>
        void PrintQueued()
        {
            string spool = Environment.GetEnvironmentVariable("FAXSPOOL");
            if (string.IsNullOrEmpty(spool) || !Directory.Exists(spool))
                return;
            foreach (string job in Directory.GetFiles(spool).OrderBy(f => f, StringComparer.Ordinal))
            {
                string name = Path.Combine(Path.GetTempPath(), Path.GetFileNameWithoutExtension(Path.GetRandomFileName()) + ".fmf");
                foreach (IFmPrintEvents sink in sinks.ToArray())
                    sink.PrintStart(ref name);
                short status = 0;
                int pages = 0;
                try
                {
                    List<string> document = Fmf.Pages(job, false);
                    Fmf.Write(name, new string[0], document);
                    pages = document.Count;
                }
                catch (COMException e)
                {
                    status = (short)e.ErrorCode;
                }
                File.Delete(job);
                foreach (IFmPrintEvents sink in sinks.ToArray())
                    sink.PrintComplete(name, status, pages);
            }
        }
    }
}
