// Stand-in for the fax ActiveX control (CLSID 07728B50-6223-11D2-BA57-00002149093D), which sends
// and receives faxes through a fax modem. It holds every setting the wrapper passes and runs each
// fax on the modems and the line of Modem.cs, one step a timer tick on the UI thread, so that
// CancelFax can arrive between two steps; its events go to the sinks the host advised.
namespace Stubs
{
    using System;
    using System.Collections.Generic;
    using System.IO;
    using System.Linq;
    using System.Runtime.InteropServices;
    using System.Threading;
    using System.Windows.Forms;
    using FaxmanJr;

    [Guid("07728B50-6223-11D2-BA57-00002149093D")]
    public class FaxControl : IFaxManJr, IEventSource, IDisposable
    {
        public const int StepInterval = 100;
        const short Answer = 2;

        readonly System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer();
        readonly Queue<Action> steps = new Queue<Action>();
        readonly List<_FaxManJrEvents> sinks = new List<_FaxManJrEvents>();
        readonly Dictionary<string, int> rings = new Dictionary<string, int>();
        int events;
        short autoAnswer;
        int commHandle;
        string receivedFile;

        public FaxControl()
        {
            Class = FAX_DEV_CLASS.FAX_1;
            Status = _DEVICE_STAT.DEV_READY;
            timer.Interval = StepInterval;
            timer.Tick += delegate { Step(); };
        }

        public string FaxNumber { get; set; }
        public string FaxName { get; set; }
        public string FaxSubject { get; set; }
        public string UserName { get; set; }
        public string FaxBanner { get; set; }
        public string FaxCoverPage { get; set; }
        public string FaxComments { get; set; }
        public string UserCompany { get; set; }
        public string FaxCompany { get; set; }
        public string UserFaxNumber { get; set; }
        public string UserVoiceNumber { get; set; }
        public string FaxUserData { get; set; }
        public string LocalID { get; set; }
        public string FaxFiles { get; set; }
        public short Port { get; set; }
        public FAX_DEV_CLASS Class { get; set; }
        public string DeviceReset { get; set; }
        public string DeviceInit { get; set; }
        public Resolution FaxResolution { get; set; }
        public string ReceiveDir { get; set; }
        public _DEVICE_STAT Status { get; private set; }
        public FaxStatusObj StatusObject { get; private set; }

        public int CommHandle
        {
            set { commHandle = value; }
        }

        public void Advise(object sink)
        {
            sinks.Add((_FaxManJrEvents)sink);
        }

        public void Dispose()
        {
            steps.Clear();
            timer.Dispose();
        }

        /// <summary>
        /// Checks the settings at once, then sends with the settings as they are now.
        /// </summary>
        public void SendFax()
        {
            Modem modem = Ready();
            if (!modem.Supports(Class))
                throw Refuse(FAXJR_ERRORS.FAXJR_ERR_CLASS);
            if (string.IsNullOrEmpty(FaxFiles) && string.IsNullOrEmpty(FaxCoverPage))
                throw Refuse(FAXJR_ERRORS.FAXJR_ERR_NO_FILELIST);
            Status = _DEVICE_STAT.DEV_SENDING;
            string number = FaxNumber, reset = DeviceReset, init = DeviceInit, banner = Banner();
            List<string> header = Header();
            Func<List<string>> document = Document();
            Then(() => Raise((s, o) => s.StartTime(o), "Started " + DateTime.Now));
            Then(() =>
            {
                Raise((s, o) => s.Status(o), "Initializing modem on port " + modem.Port);
                Message("Initializing modem on port " + modem.Port);
                string refused = new[] { reset, init }.FirstOrDefault(c => !string.IsNullOrEmpty(c) && modem.Command(c) == "ERROR");
                if (refused != null)
                    Fail(_FAXERROR.FAXERR_INIT, "Modem answered ERROR to " + refused);
            });
            Then(() =>
            {
                Raise((s, o) => s.Status(o), "Dialing " + number);
                Message("Dialing " + number);
                if (!Line.HasDialTone)
                    Fail(_FAXERROR.FAXERR_NODIALTONE, "No dial tone");
            });
            Then(() =>
            {
                List<string> pages;
                try
                {
                    pages = document();
                }
                catch (COMException e)
                {
                    Fail((_FAXERROR)e.ErrorCode, e.Message);
                    return;
                }
                string fax = Fmf.NewName(Line.Dial(number), "fax");
                Fmf.Write(fax, header, new string[0]);
                Raise((s, o) => s.Status(o), "Connected to " + number);
                Message("Connected to " + number);
                Then(() => Raise((s, o) => s.NegotiatedParms(o), header[1] + ", " + header[2]));
                for (int i = 0; i < pages.Count; i++)
                {
                    string page = pages[i], count = (i + 1) + " of " + pages.Count;
                    Then(() =>
                    {
                        Fmf.Append(fax, banner + page);
                        Raise((s, o) => s.Pages(o), "Sending page " + count);
                        Message("Sent page " + count);
                    });
                }
                Then(() => Complete(_FAXERROR.FAXERR_OK, "Fax sent to " + number));
            });
        }

        /// <summary>
        /// Ends a send or a receive (FAXERR_CANCEL) or listening; the control is ready again.
        /// </summary>
        public void CancelFax()
        {
            if (Status == _DEVICE_STAT.DEV_READY)
                return;
            bool faxing = Status != _DEVICE_STAT.DEV_LISTENING;
            steps.Clear();
            autoAnswer = 0;
            if (faxing)
            {
                Then(() =>
                {
                    Message("Fax cancelled");
                    Raise((s, o) => s.CompletionStatus(o), _FAXERROR.FAXERR_CANCEL.ToString());
                });
            }
            Become(_DEVICE_STAT.DEV_READY, "Ready");
        }

        /// <summary>
        /// Listens, and answers by itself after nRingCnt rings of a call.
        /// </summary>
        public void Receive(short nRingCnt)
        {
            if (nRingCnt < 1)
                throw Refuse(FAXJR_ERRORS.FAXJR_ERR_BAD_RINGCOUNT);
            if (Status != _DEVICE_STAT.DEV_LISTENING)
                Listen();
            autoAnswer = nRingCnt;
        }

        public void ImportFiles(string pszOutFile, string pszInFiles)
        {
            Fmf.Write(pszOutFile, new string[0], Fmf.Import(pszInFiles));
        }

        /// <summary>
        /// Listens for calls; a Ring handler answers one by setting pnAction to 2.
        /// </summary>
        public void Listen()
        {
            Ready();
            autoAnswer = 0;
            Become(_DEVICE_STAT.DEV_LISTENING, "Listening");
        }

        /// <summary>
        /// Runs the control's steps until it raises its next event, or lWaitTime ms have passed.
        /// </summary>
        public void WaitForEvent(int lWaitTime)
        {
            int before = events;
            DateTime end = DateTime.Now.AddMilliseconds(lWaitTime);
            while (events == before && DateTime.Now < end)
            {
                if (!Step())
                    Thread.Sleep(StepInterval / 10);
            }
        }

        Modem Ready()
        {
            if (Status != _DEVICE_STAT.DEV_READY)
                throw Refuse(FAXJR_ERRORS.FAXJR_ERR_PORT_IN_USE);
            Modem modem = Modem.OnPort(Port);
            if (modem == null)
                throw Refuse(FAXJR_ERRORS.FAXJR_ERR_PORT);
            return modem;
        }

        static COMException Refuse(FAXJR_ERRORS code)
        {
            return new COMException(code.ToString(), (int)code);
        }

        /// <summary>
        /// What the control tells the line before the pages; the class and resolution stay second
        /// and third.
        /// </summary>
        List<string> Header()
        {
            List<string> header = new List<string> { "Port: " + Port, "Class: " + Modem.ClassName(Class), "Resolution: " + FaxResolution };
            if (!string.IsNullOrEmpty(LocalID))
                header.Add("LocalID: " + LocalID);
            if (!string.IsNullOrEmpty(FaxUserData))
                header.Add("UserData: " + FaxUserData);
            if (commHandle != 0)
                header.Add("CommHandle: " + commHandle);
            return header;
        }

        /// <summary>
        /// The line over each page: FaxBanner with %d the date and %t the time, then the LocalID.
        /// </summary>
        string Banner()
        {
            DateTime now = DateTime.Now;
            string banner = ((FaxBanner ?? "").Replace("%d", now.ToString("yyyy-MM-dd")).Replace("%t", now.ToString("HH:mm")) + "  " + LocalID).Trim();
            return banner == "" ? "" : banner + "\n";
        }

        /// <summary>
        /// Reads the pages to send when the call is connected: the cover page, when one is set,
        /// then every page of FaxFiles.
        /// </summary>
        Func<List<string>> Document()
        {
            string cover = FaxCoverPage, files = FaxFiles;
            string fields = string.Join("\n", new[] {
                "To: " + FaxName, "To company: " + FaxCompany, "To fax: " + FaxNumber,
                "From: " + UserName, "From company: " + UserCompany, "From fax: " + UserFaxNumber,
                "From voice: " + UserVoiceNumber, "Subject: " + FaxSubject, "Comments: " + FaxComments });
            return () =>
            {
                List<string> pages = new List<string>();
                if (!string.IsNullOrEmpty(cover))
                {
                    string path = Path.GetDirectoryName(cover) == "" ? Path.Combine(Application.StartupPath, cover) : cover;
                    if (!File.Exists(path))
                        throw Fmf.Error(_FAXERROR.FAXERR_FILE, "Cannot open cover page " + cover);
                    pages.Add(File.ReadAllText(path).Replace("\r\n", "\n").TrimEnd('\n') + "\n" + fields);
                }
                if (!string.IsNullOrEmpty(files))
                    pages.AddRange(Fmf.Read(files));
                return pages;
            };
        }

        /// <summary>
        /// Rings the first call on the line while listening, and answers it when the Ring handler
        /// or the ring count of Receive says so.
        /// </summary>
        bool RingNextCall()
        {
            string call = Line.NextCall();
            if (call == null)
                return false;
            int count;
            rings.TryGetValue(call, out count);
            rings[call] = ++count;
            Raise((s, o) => s.Status(o), "Ring " + count);
            short action = 0;
            foreach (_FaxManJrEvents sink in sinks.ToArray())
                sink.Ring(out action);
            events++;
            if (action == Answer || (autoAnswer > 0 && count >= autoAnswer))
                Receiving(call);
            return true;
        }

        void Receiving(string call)
        {
            rings.Remove(call);
            Become(_DEVICE_STAT.DEV_RECEIVING, "Receiving");
            Then(() => Raise((s, o) => s.StartTime(o), "Started " + DateTime.Now));
            Then(() =>
            {
                List<string> pages;
                try
                {
                    pages = Fmf.Pages(call, true);
                }
                catch (COMException e)
                {
                    File.Delete(call);
                    Fail((_FAXERROR)e.ErrorCode, e.Message);
                    return;
                }
                for (int i = 0; i < pages.Count; i++)
                {
                    string count = (i + 1) + " of " + pages.Count;
                    Then(() => Raise((s, o) => s.Pages(o), "Receiving page " + count));
                }
                Then(() =>
                {
                    string name = Fmf.NewName(string.IsNullOrEmpty(ReceiveDir) ? Directory.GetCurrentDirectory() : ReceiveDir, "rx");
                    Fmf.Write(name, new string[0], pages);
                    File.Delete(call);
                    receivedFile = name;
                    Raise((s, o) => s.ReceiveFileName(o), "Received " + name);
                    Complete(_FAXERROR.FAXERR_OK, "Fax received");
                });
            });
        }

        void Complete(_FAXERROR code, string message)
        {
            Raise((s, o) => s.EndTime(o), "Ended " + DateTime.Now);
            Message(message);
            Finish(code);
        }

        /// <summary>
        /// Ends the fax under way with an error: nothing more is sent or saved.
        /// </summary>
        void Fail(_FAXERROR code, string message)
        {
            steps.Clear();
            Message(message);
            Finish(code);
        }

        void Finish(_FAXERROR code)
        {
            Raise((s, o) => s.CompletionStatus(o), code.ToString());
            if (Status == _DEVICE_STAT.DEV_RECEIVING)
                Become(_DEVICE_STAT.DEV_LISTENING, "Listening");
            else
                Become(_DEVICE_STAT.DEV_READY, "Ready");
        }

        /// <summary>
        /// The control's state changes at once; the Status event telling of it comes next.
        /// </summary>
        void Become(_DEVICE_STAT state, string description)
        {
            Status = state;
            Then(() => Raise((s, o) => s.Status(o), description));
        }

        void Then(Action step)
        {
            steps.Enqueue(step);
            timer.Start();
        }

        /// <summary>
        /// Runs one step, or rings a call while listening; false when there was nothing to do.
        /// </summary>
        bool Step()
        {
            if (steps.Count > 0)
            {
                steps.Dequeue()();
                return true;
            }
            if (Status == _DEVICE_STAT.DEV_LISTENING)
                return RingNextCall();
            timer.Stop();
            return false;
        }

        void Raise(Action<_FaxManJrEvents, FaxStatusObj> raise, string description)
        {
            FaxStatus status = new FaxStatus(description, receivedFile);
            StatusObject = status;
            events++;
            foreach (_FaxManJrEvents sink in sinks.ToArray())
                raise(sink, status);
        }

        void Message(string message)
        {
            events++;
            foreach (_FaxManJrEvents sink in sinks.ToArray())
                sink.Message(message, 1);
        }

        class FaxStatus : FaxStatusObj
        {
            public FaxStatus(string description, string receiveFileName)
            {
                CurrentStatusDesc = description;
                ReceiveFileName = receiveFileName;
            }

            public string CurrentStatusDesc { get; private set; }
            public string ReceiveFileName { get; private set; }
        }
    }
}
