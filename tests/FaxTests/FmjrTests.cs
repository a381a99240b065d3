/*
 * Drives the fmjr program's Form1 as a user would, clicking its menus and buttons and reading its
 * private controls by field name, then checks what reached the line folder, the spool or the disk.
 * Modal dialogs and message boxes are answered by timers that must be armed before the click that
 * opens them, because that click blocks inside the modal loop. Sends and receives move forward on
 * the UI thread, so each test pumps messages with Until or Wait until the control's status or the
 * form's text shows the job done.
 */
using System.IO;
using System.Linq;
using System.Windows.Forms;
using AxFaxmanJr;
using FaxmanJr;
using Xunit;

namespace FaxTests
{
    /// <summary>
    /// The jobs of the C# program, through its own Form1.
    /// </summary>
    public class FmjrTests : FaxTest
    {
        /// <summary>
        /// Not readonly: a test may replace it with a second Form1 built under other settings, and
        /// the helpers below then read that one.
        /// </summary>
        fmjr.Form1 form;

        /// <summary>
        /// The control, boxes, buttons and menus are private fields of Form1, looked up by name
        /// through reflection on each call, so renaming one of those fields breaks these tests at
        /// run time rather than at compile time.
        /// </summary>
        AxFaxmanJr.AxFaxmanJr Fmjr { get { return Get<AxFaxmanJr.AxFaxmanJr>(form, "FMJR"); } }
        TextBox Box(string name) { return Get<TextBox>(form, name); }
        void Click(string button) { Get<Button>(form, button).PerformClick(); }
        MenuItem Menu(string item) { return Get<MenuItem>(form, item); }

        public FmjrTests()
        {
            // Show runs the form's load code and pumps pending messages before any test reads it;
            // the base class disposes the form after the test.
            form = Show(new fmjr.Form1());
        }

        [Fact]
        public void StartsWithMenusReceiveFolderAndBanner()
        {
            Assert.Equal("FMJR CSharp", form.Text);
            Assert.Equal(new[] { "&Options", "&Help" }, form.Menu.MenuItems.Cast<MenuItem>().Select(m => m.Text));
            // Until another folder is set, received faxes land beside the program, not in the
            // test's own folder.
            Assert.Equal(Application.StartupPath, Fmjr.ReceiveDir);
            Assert.Equal("Date: %d         Time: %t", Fmjr.FaxBanner);
        }

        [Fact]
        public void DeviceListsClassesOfEveryDeviceAndTakesTheLast()
        {
            Click("mnuDevice");
            // The base class sets up modems on port 1 (classes 1 and 2) and port 3 (class 2.0);
            // the text lists the classes found across both and names the last port, and the class
            // and port chosen are those of port 3.
            Assert.Equal("Class1 Class2 Class20 device found on Port3", Box("tbDevice").Text);
            Assert.True(Menu("mnuClass1").Visible && Menu("mnuClass2").Visible && Menu("mnuClass20").Visible);
            Assert.Equal(new[] { false, false, true }, new[] { "mnuClass1", "mnuClass2", "mnuClass20" }.Select(m => Menu(m).Checked));
            Assert.Equal(FAX_DEV_CLASS.FAX_20, Fmjr.Class);
            Assert.Equal(3, Fmjr.Port);
            Assert.True(Get<Button>(form, "cbSend").Enabled);
        }

        [Fact]
        public void DeviceSaysSoWhenThereIsNone()
        {
            // Each test's constructor sets the modems anew, so clearing them here reaches no other
            // test; the new form must be built after the change to see it.
            System.Environment.SetEnvironmentVariable("FAXMODEMS", "");
            form = Show(new fmjr.Form1());
            Click("mnuDevice");
            Assert.Equal("No Device Detected!!", Box("tbDevice").Text);
            Assert.False(Get<Button>(form, "cbSend").Enabled);
        }

        [Fact]
        public void ClassMenusCheckOneAndUncheck()
        {
            Click("mnuDevice");
            Menu("mnuClass1").PerformClick();
            Assert.Equal(new[] { true, false, false }, new[] { "mnuClass1", "mnuClass2", "mnuClass20" }.Select(m => Menu(m).Checked));
            Assert.Equal(FAX_DEV_CLASS.FAX_1, Fmjr.Class);
            Menu("mnuClass2").PerformClick();
            Assert.Equal(new[] { false, true, false }, new[] { "mnuClass1", "mnuClass2", "mnuClass20" }.Select(m => Menu(m).Checked));
            Assert.Equal(FAX_DEV_CLASS.FAX_2, Fmjr.Class);
            // Clicking the checked item again only clears its tick; the control keeps the class it
            // was last set to.
            Menu("mnuClass2").PerformClick();
            Assert.False(Menu("mnuClass2").Checked);
            Assert.Equal(FAX_DEV_CLASS.FAX_2, Fmjr.Class);
        }

        [Fact]
        public void CoverPageGoesOutWithTheNextFax()
        {
            Menu("mnuCover").PerformClick();
            fmjr.CoverPage cover = Get<fmjr.CoverPage>(form, "coverPage");
            Assert.True(cover.Visible);
            ListBox pages = Get<ListBox>(cover, "lbCover");
            pages.SelectedItem = "Fax.cpe";
            Get<TextBox>(cover, "tbTo").Text = "Ann";
            Get<TextBox>(cover, "tbFrom").Text = "Bob";
            Get<TextBox>(cover, "tbSubject").Text = "Offer";
            Get<TextBox>(cover, "tbComments").Text = "See you";
            // OK hides the cover page form; even after it is closed, the menu shows that same
            // instance again, as the next assertions check.
            Get<Button>(cover, "cbOK").PerformClick();
            Assert.False(cover.Visible);
            cover.Close();
            Menu("mnuCover").PerformClick();
            Assert.Same(cover, Get<fmjr.CoverPage>(form, "coverPage"));
            Assert.True(cover.Visible);
            cover.Close();

            // No file is chosen, yet the send goes through: the cover page set above is the whole
            // fax, one page holding the four fields.
            Click("mnuDevice");
            Box("tbFaxNum").Text = "5550100";
            Click("cbSend");
            Until(() => Fmjr.Status == _DEVICE_STAT.DEV_READY, "the fax");
            string fax = Fax("5550100");
            Assert.Equal(1, Pages(fax));
            Assert.Contains("FAX COVER PAGE", fax);
            foreach (string field in new[] { "To: Ann", "From: Bob", "Subject: Offer", "Comments: See you" })
                Assert.Contains(field, fax);
        }

        [Fact]
        public void FaxFilesJoinsChosenFilesWithPlus()
        {
            string a = MakeFile("a.fmf"), b = MakeFile("b.tif");
            // The file dialog is modal, so its answer is armed before the menu click that opens
            // it; the second choice is appended after a plus.
            ChooseFile(Get<OpenFileDialog>(form, "FO"), a);
            Menu("mnuFaxFile").PerformClick();
            ChooseFile(Get<OpenFileDialog>(form, "FO"), b);
            Menu("mnuFaxFile").PerformClick();
            Assert.Equal(a + "+" + b, Box("tbFiles").Text);
        }

        [Fact]
        public void SendRefusesWhatIsMissingThenSendsEveryPage()
        {
            Click("mnuDevice");
            // Armed before the click, the timer closes the box from inside its modal loop and
            // records its caption and text.
            System.Collections.Generic.List<string> box = CloseMessageBox();
            Click("cbSend");
            Assert.Equal(new[] { "No Fax File!", "Please select a file to fax or assign a Coverpage." }, box);
            Box("tbFiles").Text = MakeFile("letter.txt", "page one\fpage two\n") + "+" + MakeFile("chart.tif");
            box = CloseMessageBox();
            Click("cbSend");
            Assert.Equal(new[] { "No Fax Number!", "Please enter a fax number." }, box);
            // Neither refusal dialed, so the line has no folder for the number yet.
            Assert.False(Directory.Exists(Path.Combine(Line, "5550100")));

            Box("tbFaxNum").Text = "5550100";
            Click("cbSend");
            Until(() => Fmjr.Status == _DEVICE_STAT.DEV_READY, "the fax");
            string fax = Fax("5550100");
            // Two pages come from the text split at its form feed and one from the TIFF, whose
            // page names the file; each of the three carries the banner with its date and time
            // filled in.
            Assert.Equal(3, Pages(fax));
            Assert.Contains("page one", fax);
            Assert.Contains("page two", fax);
            Assert.Contains("chart.tif", fax);
            Assert.Equal(3, fax.Split('\f').Count(p => p.Contains("Date: ") && p.Contains("Time: ")));
            Assert.StartsWith("Status: ", Get<Label>(form, "lbStatus").Text);
            Assert.Contains("5550100", Get<Label>(form, "lbStatus").Text);
            Assert.Contains("Dialing 5550100\r\n", Box("tbMsg").Text);
        }

        [Fact]
        public void CancelStopsTheFax()
        {
            Click("mnuDevice");
            Box("tbFiles").Text = MakeFile("long.txt", string.Join("\f", Enumerable.Range(1, 10).Select(i => "page " + i)));
            Box("tbFaxNum").Text = "5550100";
            Click("cbSend");
            // Waiting for exactly one page on the line lets the cancel land mid-send; the status
            // must read ready at once, and half a second later no second page may have arrived.
            Until(() => Pages(Fax("5550100")) == 1, "the first page");
            Click("button2");
            Assert.Equal(_DEVICE_STAT.DEV_READY, Fmjr.Status);
            Wait(500);
            Assert.Equal(1, Pages(Fax("5550100")));
        }

        [Fact]
        public void ListenReceivesIntoTheProgramsFolder()
        {
            Click("mnuDevice");
            // menuItem1 starts listening; a file dropped into the line's incoming folder is taken
            // as a call, which the control consumes before writing its pages into ReceiveDir.
            Menu("menuItem1").PerformClick();
            Assert.Equal(_DEVICE_STAT.DEV_LISTENING, Fmjr.Status);
            string call = Path.Combine(Line, "incoming", "call.txt");
            File.WriteAllText(call, "hello\fworld");
            Until(() => Box("tbMsg").Text.Contains(".fmf"), "the received file's name");
            // The received path is read back from the message box's lines; it lies outside the
            // test folder, so the test deletes it itself.
            string received = Box("tbMsg").Text.Split('\r', '\n').First(l => l.EndsWith(".fmf"));
            Assert.Equal(Application.StartupPath, Path.GetDirectoryName(received));
            string document = File.ReadAllText(received);
            File.Delete(received);
            Assert.Equal(2, Pages(document));
            Assert.Contains("world", document);
            Assert.False(File.Exists(call));
            Until(() => Fmjr.Status == _DEVICE_STAT.DEV_LISTENING, "listening again");
        }

        [Fact]
        public void ImportConvertsIntoNewFmfFiles()
        {
            // Each import converts the chosen file into a new .fmf and adds it to the file list:
            // the text gives three pages, the PDF a page naming it.
            ChooseFile(Get<OpenFileDialog>(form, "FO"), MakeFile("notes.txt", "one\ftwo\fthree"));
            Menu("mnuImport").PerformClick();
            ChooseFile(Get<OpenFileDialog>(form, "FO"), MakeFile("scan.pdf"));
            Menu("mnuImport").PerformClick();
            string[] files = Box("tbFiles").Text.Split('+');
            Assert.Equal(2, files.Length);
            Assert.All(files, f => Assert.EndsWith(".fmf", f));
            Assert.Equal(3, Pages(File.ReadAllText(files[0])));
            Assert.Contains("scan.pdf", File.ReadAllText(files[1]));
        }

        [Fact]
        public void PrintedDocumentsAreAddedAsNewFmfFiles()
        {
            // A file in the spool is taken as a printed document; the second is written only after
            // the first shows up, so the order in the list is fixed.
            File.WriteAllText(Path.Combine(Spool, "letter.txt"), "one\ftwo");
            Until(() => Box("tbFiles").Text != "", "the first printed file");
            File.WriteAllText(Path.Combine(Spool, "photo.bmp"), "");
            Until(() => Box("tbFiles").Text.Contains("+"), "the second printed file");
            string[] files = Box("tbFiles").Text.Split('+');
            // Printed documents become .fmf files in the temp folder; GetTempPath may end in a
            // slash that GetDirectoryName drops, hence the trim. The spool is emptied as each job
            // is handled.
            Assert.All(files, f => Assert.Equal(Path.GetTempPath().TrimEnd('/'), Path.GetDirectoryName(f)));
            Assert.All(files, f => Assert.EndsWith(".fmf", f));
            Assert.Equal(2, Pages(File.ReadAllText(files[0])));
            Assert.Contains("photo.bmp", File.ReadAllText(files[1]));
            Assert.Empty(Directory.GetFiles(Spool));
        }

        [Fact]
        public void NewNameIsAnFmfNameThatNoFileHolds()
        {
            // Two calls must give different names, and neither the name nor the same name with
            // .tmp may exist yet.
            fmjr.genFile gf = new fmjr.genFile();
            string a = gf.NewName(), b = gf.NewName();
            Assert.EndsWith(".fmf", a);
            Assert.NotEqual(a, b);
            Assert.False(File.Exists(a));
            Assert.False(File.Exists(Path.ChangeExtension(a, ".tmp")));
        }
    }
}
