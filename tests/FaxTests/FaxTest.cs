using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Windows.Forms;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace FaxTests
{
    /// <summary>
    /// Each test gets two modems (port 1: classes 1 and 2; port 3: class 2.0), its own line and
    /// print queue, and a folder of its own as the current folder.
    /// </summary>
    public abstract class FaxTest : IDisposable
    {
        protected readonly string Root, Line, Spool;
        readonly List<Form> forms = new List<Form>();

        protected FaxTest()
        {
            Root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "faxtest-" + Guid.NewGuid().ToString("N"))).FullName;
            Line = Directory.CreateDirectory(Path.Combine(Root, "line", "incoming")).Parent.FullName;
            Spool = Directory.CreateDirectory(Path.Combine(Root, "spool")).FullName;
            Environment.SetEnvironmentVariable("FAXMODEMS", "1:1,2 3:2.0");
            Environment.SetEnvironmentVariable("FAXLINE", Line);
            Environment.SetEnvironmentVariable("FAXSPOOL", Spool);
            Directory.SetCurrentDirectory(Root);
        }

        public void Dispose()
        {
            foreach (Form form in forms)
                form.Dispose();
            Directory.SetCurrentDirectory(Path.GetTempPath());
            Directory.Delete(Root, true);
        }

        protected T Show<T>(T form) where T : Form
        {
            forms.Add(form);
            form.Show();
            Application.DoEvents();
            return form;
        }

        /// <summary>
        /// A file of the test's folder; text pages are split by form feeds.
        /// </summary>
        protected string MakeFile(string name, string text = "")
        {
            string path = Path.Combine(Root, name);
            File.WriteAllText(path, text);
            return path;
        }

        /// <summary>
        /// The one fax that went out to number, as the line holds it.
        /// </summary>
        protected string Fax(string number)
        {
            string folder = Path.Combine(Line, number);
            return Directory.Exists(folder) ? File.ReadAllText(Directory.GetFiles(folder).Single()) : "";
        }

        protected static int Pages(string document)
        {
            return document.Count(c => c == '\f');
        }

        /// <summary>
        /// Pumps the form's messages until done holds; the stand-ins work on the UI thread.
        /// </summary>
        public static void Until(Func<bool> done, string what)
        {
            DateTime end = DateTime.Now.AddSeconds(20);
            while (!done())
            {
                Assert.True(DateTime.Now < end, "timed out waiting for " + what);
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        public static void Wait(int ms)
        {
            DateTime end = DateTime.Now.AddMilliseconds(ms);
            while (DateTime.Now < end)
            {
                Application.DoEvents();
                Thread.Sleep(10);
            }
        }

        public static T Get<T>(object o, string field)
        {
            for (Type t = o.GetType(); ; t = t.BaseType)
            {
                FieldInfo f = t.GetField(field, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public);
                if (f != null)
                    return (T)f.GetValue(o);
            }
        }

        /// <summary>
        /// Hands each modal dialog to act, from a timer that runs inside its modal loop, until act
        /// says it was the one.
        /// </summary>
        public static void OnModal(Func<Form, bool> act)
        {
            System.Windows.Forms.Timer timer = new System.Windows.Forms.Timer { Interval = 50 };
            timer.Tick += delegate
            {
                Form modal = Application.OpenForms.Cast<Form>().LastOrDefault(f => f.Visible && f.Modal);
                if (modal != null && act(modal))
                    timer.Dispose();
            };
            timer.Start();
        }

        /// <summary>
        /// Answers the next message box; its caption and text come back in the list.
        /// </summary>
        public static List<string> CloseMessageBox()
        {
            List<string> box = new List<string>();
            OnModal(f =>
            {
                box.Add(f.Text);
                box.Add(Get<string>(f, "msgbox_text"));
                f.Close();
                return true;
            });
            return box;
        }

        /// <summary>
        /// Types path into the file dialog's name box when it shows, and opens it from its folder.
        /// </summary>
        public static void ChooseFile(FileDialog dialog, string path)
        {
            dialog.InitialDirectory = Path.GetDirectoryName(path);
            OnModal(f =>
            {
                Get<ComboBox>(dialog, "fileNameComboBox").Text = path;
                Get<Button>(dialog, "openSaveButton").PerformClick();
                return true;
            });
        }
    }
}
