/*
 * Drives a fax workflow from one window: a device scan picks the fax class and port, a "+"-joined
 * file list is built in tbFiles, and Send copies the list, number and cover page fields into FMJR
 * before sending. Files reach the list in three ways: picked in a dialog, converted by an import,
 * or produced by a print job whose output name genFile supplies. tbFiles and the coverPage form
 * are the shared state that CheckFiles and SetCover read only at send time. The Device button has
 * to succeed before Send becomes enabled. FMJR events feed the status label and the message box,
 * which also logs the names of received files.
 */
namespace fmjr
{
	using System;
	using System.Drawing;
	using FaxmanJr;
	using System.ComponentModel;
	using System.Windows.Forms;

	public class Form1 : System.Windows.Forms.Form
	{
		private AxFaxmanJr.AxFaxmanJr FMJR;
		private AxFaxmanJr.AxFaxFinder FF;
		private System.Windows.Forms.TextBox tbDevice;
		private System.Windows.Forms.Button button2;
		private System.Windows.Forms.TextBox tbMsg;
		private System.Windows.Forms.Button cbSend;
		private System.Windows.Forms.MainMenu mainMenu1;
		private System.Windows.Forms.MenuItem mnuOptions;
		private System.Windows.Forms.MenuItem mnuClass2;
		private System.Windows.Forms.MenuItem mnuClass20;
		private System.Windows.Forms.MenuItem mnuClass1;
        private System.Windows.Forms.MenuItem mnuCover;
        private System.Windows.Forms.MenuItem mnuFaxFile;
		private System.Windows.Forms.OpenFileDialog FO;
		private System.Windows.Forms.TextBox tbFiles;
		private System.Windows.Forms.TextBox tbFaxNum;
		private System.Windows.Forms.Label lbDevice;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label lbStatus;
		private AxPRINTCTRLLib.AxFmPrint FMPrint;
		/// <summary>
		/// One generator serves both print output and imports, so every queued converted file gets
		/// its own fresh .fmf name.
		/// </summary>
		private genFile gf = new genFile();		
		private MenuItem menuItem1;
        private MenuItem mnuImport;
        private MenuItem menuItem2;
        private MenuItem mnuKbase;
        private MenuItem mnuUpdate;
        private MenuItem mnuHelpFile;
        private Button mnuDevice;
		/// <summary>
		/// A single cover page form is kept for the form's lifetime, and its fields are read only
		/// when Send is clicked.
		/// </summary>
		private CoverPage coverPage = new CoverPage();
		/// <summary>
		/// Required designer variable.
		/// </summary>
		private System.ComponentModel.Container components = null;

		public Form1()
		{
			//
			// Required for Windows Form Designer support
			//
			InitializeComponent();
			Stubs.ActiveXHost.Attach(this);
			// The filter is set before any dialog opens, because the import menu later replaces it
			// with its own.
			SetDialog();
			// Incoming faxes are saved in the application's startup folder.
			FMJR.ReceiveDir = System.Windows.Forms.Application.StartupPath;
			SetBanner();
		}

		/// <summary>
		/// Clean up any resources being used.
		/// </summary>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Windows Form Designer generated code
		/// <summary>
		/// Required method for Designer support - do not modify
		/// the contents of this method with the code editor.
		/// </summary>
		private void InitializeComponent()
		{
            System.Resources.ResourceManager resources = new System.Resources.ResourceManager(typeof(Form1));
            this.FMJR = new AxFaxmanJr.AxFaxmanJr();
            this.FF = new AxFaxmanJr.AxFaxFinder();
            this.tbDevice = new System.Windows.Forms.TextBox();
            this.button2 = new System.Windows.Forms.Button();
            this.tbMsg = new System.Windows.Forms.TextBox();
            this.cbSend = new System.Windows.Forms.Button();
            this.mainMenu1 = new System.Windows.Forms.MainMenu();
            this.mnuOptions = new System.Windows.Forms.MenuItem();
            this.mnuClass1 = new System.Windows.Forms.MenuItem();
            this.mnuClass2 = new System.Windows.Forms.MenuItem();
            this.mnuClass20 = new System.Windows.Forms.MenuItem();
            this.mnuCover = new System.Windows.Forms.MenuItem();
            this.mnuFaxFile = new System.Windows.Forms.MenuItem();
            this.menuItem1 = new System.Windows.Forms.MenuItem();
            this.mnuImport = new System.Windows.Forms.MenuItem();
            this.menuItem2 = new System.Windows.Forms.MenuItem();
            this.mnuHelpFile = new System.Windows.Forms.MenuItem();
            this.mnuKbase = new System.Windows.Forms.MenuItem();
            this.mnuUpdate = new System.Windows.Forms.MenuItem();
            this.FO = new System.Windows.Forms.OpenFileDialog();
            this.tbFiles = new System.Windows.Forms.TextBox();
            this.tbFaxNum = new System.Windows.Forms.TextBox();
            this.lbDevice = new System.Windows.Forms.Label();
            this.label1 = new System.Windows.Forms.Label();
            this.label2 = new System.Windows.Forms.Label();
            this.lbStatus = new System.Windows.Forms.Label();
            this.FMPrint = new AxPRINTCTRLLib.AxFmPrint();
            this.mnuDevice = new System.Windows.Forms.Button();
            ((System.ComponentModel.ISupportInitialize)(this.FMJR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.FF)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.FMPrint)).BeginInit();
            this.SuspendLayout();
            // 
            // FMJR
            // 
            this.FMJR.Enabled = true;
            this.FMJR.Location = new System.Drawing.Point(264, 296);
            this.FMJR.Name = "FMJR";
            this.FMJR.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("FMJR.OcxState")));
            this.FMJR.Size = new System.Drawing.Size(32, 32);
            this.FMJR.TabIndex = 0;
            this.FMJR.StatusEvent += new AxFaxmanJr._FaxManJrEvents_StatusEventHandler(this.FMJR_StatusEvent);
            this.FMJR.Ring += new AxFaxmanJr._FaxManJrEvents_RingEventHandler(this.FMJR_Ring);
            this.FMJR.ReceiveFileName += new AxFaxmanJr._FaxManJrEvents_ReceiveFileNameEventHandler(this.FMJR_ReceiveFileName);
            this.FMJR.Message += new AxFaxmanJr._FaxManJrEvents_MessageEventHandler(this.FMJR_Message);
            // 
            // FF
            // 
            this.FF.Enabled = true;
            this.FF.Location = new System.Drawing.Point(264, 216);
            this.FF.Name = "FF";
            this.FF.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("FF.OcxState")));
            this.FF.Size = new System.Drawing.Size(32, 32);
            this.FF.TabIndex = 1;
            // 
            // tbDevice
            // 
            this.tbDevice.Location = new System.Drawing.Point(80, 16);
            this.tbDevice.Name = "tbDevice";
            this.tbDevice.Size = new System.Drawing.Size(184, 20);
            this.tbDevice.TabIndex = 3;
            this.tbDevice.Text = "";
            // 
            // button2
            // 
            this.button2.Location = new System.Drawing.Point(16, 256);
            this.button2.Name = "button2";
            this.button2.Size = new System.Drawing.Size(48, 24);
            this.button2.TabIndex = 4;
            this.button2.Text = "&Cancel";
            this.button2.Click += new System.EventHandler(this.button2_Click);
            // 
            // tbMsg
            // 
            this.tbMsg.BackColor = System.Drawing.SystemColors.HighlightText;
            this.tbMsg.Location = new System.Drawing.Point(80, 136);
            this.tbMsg.Multiline = true;
            this.tbMsg.Name = "tbMsg";
            this.tbMsg.ReadOnly = true;
            this.tbMsg.ScrollBars = System.Windows.Forms.ScrollBars.Vertical;
            this.tbMsg.Size = new System.Drawing.Size(184, 144);
            this.tbMsg.TabIndex = 5;
            this.tbMsg.Text = "";
            // 
            // cbSend
            // 
            this.cbSend.Enabled = false;
            this.cbSend.Location = new System.Drawing.Point(16, 200);
            this.cbSend.Name = "cbSend";
            this.cbSend.Size = new System.Drawing.Size(48, 24);
            this.cbSend.TabIndex = 6;
            this.cbSend.Text = "&Send";
            this.cbSend.Click += new System.EventHandler(this.cbSend_Click);
            // 
            // mainMenu1
            // 
            this.mainMenu1.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
                                                                                      this.mnuOptions,
                                                                                      this.menuItem2});
            // 
            // mnuOptions
            // 
            this.mnuOptions.Index = 0;
            this.mnuOptions.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
                                                                                       this.mnuClass1,
                                                                                       this.mnuClass2,
                                                                                       this.mnuClass20,
                                                                                       this.mnuCover,
                                                                                       this.mnuFaxFile,
                                                                                       this.menuItem1,
                                                                                       this.mnuImport});
            this.mnuOptions.Text = "&Options";
            // 
            // mnuClass1
            // 
            this.mnuClass1.Index = 0;
            this.mnuClass1.Text = "Class&1";
            this.mnuClass1.Visible = false;
            this.mnuClass1.Click += new System.EventHandler(this.mnuClass1_Click);
            // 
            // mnuClass2
            // 
            this.mnuClass2.Index = 1;
            this.mnuClass2.Text = "Class&2";
            this.mnuClass2.Visible = false;
            this.mnuClass2.Click += new System.EventHandler(this.mnuClass2_Click);
            // 
            // mnuClass20
            // 
            this.mnuClass20.Index = 2;
            this.mnuClass20.Text = "Class2&0";
            this.mnuClass20.Visible = false;
            this.mnuClass20.Click += new System.EventHandler(this.mnuClass20_Click);
            // 
            // mnuCover
            // 
            this.mnuCover.Index = 3;
            this.mnuCover.Text = "&Coverpage";
            this.mnuCover.Click += new System.EventHandler(this.mnuCover_Click);
            // 
            // mnuFaxFile
            // 
            this.mnuFaxFile.Index = 4;
            this.mnuFaxFile.Text = "&Fax File(s)";
            this.mnuFaxFile.Click += new System.EventHandler(this.mnuFaxFile_Click);
            // 
            // menuItem1
            // 
            this.menuItem1.Index = 5;
            this.menuItem1.Text = "&Listen";
            this.menuItem1.Click += new System.EventHandler(this.menuItem1_Click);
            // 
            // mnuImport
            // 
            this.mnuImport.Index = 6;
            this.mnuImport.Text = "&Import File";
            this.mnuImport.Click += new System.EventHandler(this.mnuImport_Click_1);
            // 
            // menuItem2
            // 
            this.menuItem2.Index = 1;
            this.menuItem2.MenuItems.AddRange(new System.Windows.Forms.MenuItem[] {
                                                                                      this.mnuHelpFile,
                                                                                      this.mnuKbase,
                                                                                      this.mnuUpdate});
            this.menuItem2.Text = "&Help";
            // 
            // mnuHelpFile
            // 
            this.mnuHelpFile.Index = 0;
            this.mnuHelpFile.Text = "&Help File";
            this.mnuHelpFile.Click += new System.EventHandler(this.mnuHelpFile_Click);
            // 
            // mnuKbase
            // 
            this.mnuKbase.Index = 1;
            this.mnuKbase.Text = "&DRARITEC KnowledgeBase";
            this.mnuKbase.Click += new System.EventHandler(this.mnuKbase_Click);
            // 
            // mnuUpdate
            // 
            this.mnuUpdate.Index = 2;
            this.mnuUpdate.Text = "Online &Update Center";
            this.mnuUpdate.Click += new System.EventHandler(this.mnuUpdate_Click);
            // 
            // tbFiles
            // 
            this.tbFiles.Location = new System.Drawing.Point(80, 56);
            this.tbFiles.Name = "tbFiles";
            this.tbFiles.Size = new System.Drawing.Size(184, 20);
            this.tbFiles.TabIndex = 7;
            this.tbFiles.Text = "";
            // 
            // tbFaxNum
            // 
            this.tbFaxNum.Location = new System.Drawing.Point(80, 96);
            this.tbFaxNum.Name = "tbFaxNum";
            this.tbFaxNum.Size = new System.Drawing.Size(184, 20);
            this.tbFaxNum.TabIndex = 8;
            this.tbFaxNum.Text = "";
            // 
            // lbDevice
            // 
            this.lbDevice.Location = new System.Drawing.Point(8, 16);
            this.lbDevice.Name = "lbDevice";
            this.lbDevice.Size = new System.Drawing.Size(64, 24);
            this.lbDevice.TabIndex = 9;
            this.lbDevice.Text = "Device";
            this.lbDevice.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label1
            // 
            this.label1.Location = new System.Drawing.Point(8, 56);
            this.label1.Name = "label1";
            this.label1.Size = new System.Drawing.Size(64, 24);
            this.label1.TabIndex = 10;
            this.label1.Text = "Fax Files";
            this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // label2
            // 
            this.label2.Location = new System.Drawing.Point(8, 96);
            this.label2.Name = "label2";
            this.label2.Size = new System.Drawing.Size(64, 24);
            this.label2.TabIndex = 11;
            this.label2.Text = "Fax Number";
            this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
            // 
            // lbStatus
            // 
            this.lbStatus.Location = new System.Drawing.Point(80, 296);
            this.lbStatus.Name = "lbStatus";
            this.lbStatus.Size = new System.Drawing.Size(184, 16);
            this.lbStatus.TabIndex = 12;
            this.lbStatus.Text = "Status:";
            // 
            // FMPrint
            // 
            this.FMPrint.Enabled = true;
            this.FMPrint.Location = new System.Drawing.Point(272, 256);
            this.FMPrint.Name = "FMPrint";
            this.FMPrint.OcxState = ((System.Windows.Forms.AxHost.State)(resources.GetObject("FMPrint.OcxState")));
            this.FMPrint.Size = new System.Drawing.Size(32, 32);
            this.FMPrint.TabIndex = 13;
            this.FMPrint.PrintStart += new AxPRINTCTRLLib.IFmPrintEvents_PrintStartEventHandler(this.FMPrint_PrintStart);
            this.FMPrint.PrintComplete += new AxPRINTCTRLLib.IFmPrintEvents_PrintCompleteEventHandler(this.FMPrint_PrintComplete);
            // 
            // mnuDevice
            // 
            this.mnuDevice.Location = new System.Drawing.Point(16, 144);
            this.mnuDevice.Name = "mnuDevice";
            this.mnuDevice.Size = new System.Drawing.Size(48, 24);
            this.mnuDevice.TabIndex = 2;
            this.mnuDevice.Text = "&Device";
            this.mnuDevice.Click += new System.EventHandler(this.mnuDevice_Click);
            // 
            // Form1
            // 
            this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
            this.ClientSize = new System.Drawing.Size(296, 337);
            this.Controls.AddRange(new System.Windows.Forms.Control[] {
                                                                          this.FMPrint,
                                                                          this.lbStatus,
                                                                          this.label2,
                                                                          this.label1,
                                                                          this.lbDevice,
                                                                          this.tbFaxNum,
                                                                          this.tbFiles,
                                                                          this.cbSend,
                                                                          this.tbMsg,
                                                                          this.button2,
                                                                          this.tbDevice,
                                                                          this.mnuDevice,
                                                                          this.FF,
                                                                          this.FMJR});
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Menu = this.mainMenu1;
            this.Name = "Form1";
            this.Text = "FMJR CSharp";
            ((System.ComponentModel.ISupportInitialize)(this.FMJR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.FF)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.FMPrint)).EndInit();
            this.ResumeLayout(false);

        }
		#endregion

		/// <summary>
		/// The main entry point for the application.
		/// </summary>
		[STAThread]
		static void Main() 
		{
			Application.Run(new Form1());
		}

		/// <summary>
		/// Each click appends to tbDevice again rather than clearing it. When a device reports
		/// several classes, the last matching test wins. For example, a device with Class1 and
		/// Class2 ends with FAX_2 set and only Class2 ticked.
		/// </summary>
		private void mnuDevice_Click(object sender, System.EventArgs e)
		{
			short deviceCount = 0;
			DeviceDesc dev = null;
	
			// The Send button stays disabled until at least one device is found, because the early
			// return below skips enabling it.
			deviceCount = FF.DeviceCount;
			if(deviceCount == 0)
			{
				tbDevice.Text = "No Device Detected!!";
				return;
			}
			
			/*Reads DeviceCount property and uses the DeviceCount to loop through 
				the FF device indexes. Looks for capabilities to identify Class.
				Sets the appropriate Class and assigns the Port through FaxManJr ActiveX.
			*/
			
			for(short i = 0;i<deviceCount;i++)
			{
				dev = FF[i];
				
				if(dev.bClass1 !=0)
				{
					// SelectedText inserts at the current selection instead of replacing the box,
					// so each detected class is added to the text.
					tbDevice.SelectedText ="Class1 ";
					mnuClass1.Visible = true;
					FMJR.Class  = FAX_DEV_CLASS.FAX_1;
					CheckMenu(1);
				}
				
				if(dev.bClass2 !=0)
				{
					tbDevice.SelectedText ="Class2 ";
					mnuClass2.Visible = true;
					FMJR.Class  = FAX_DEV_CLASS.FAX_2;
					CheckMenu(2);
				}

				if(dev.bClass20 !=0)
				{
					tbDevice.SelectedText ="Class20 ";
					mnuClass20.Visible = true;
					FMJR.Class  = FAX_DEV_CLASS.FAX_20;
					CheckMenu(20);
				}

			}
			// dev holds the last device looped over, so only that device's port is assigned.
			tbDevice.SelectedText = "device found on Port" + dev.Port;
			// If the loop ran, dev is not null here, because the count was already checked to be
			// above zero.
			FMJR.Port = dev.Port;
			cbSend.Enabled = true;
		}

		private void button2_Click(object sender, System.EventArgs e)
		{
			FMJR.CancelFax();
		}

		private void FMJR_StatusEvent(object sender, AxFaxmanJr._FaxManJrEvents_StatusEvent e)
		{
			/*applications can track and display the status of a given fax operation by 
				reading the CurrentStatusDesc property of the status object. */
			lbStatus.Text = "Status: " + e.pStatObj.CurrentStatusDesc;
		}

		private void FMJR_Message(object sender, AxFaxmanJr._FaxManJrEvents_MessageEvent e)
		{
			/* status messages are sent to the bsMsg parameter of the Message event and are optionally terminated by a CRLF */
			tbMsg.SelectedText = e.bsMsg;
			// Text without a newline flag is left open so the next message continues on the same
			// line.
			if(e.bNewLine == 1)
			{
				tbMsg.SelectedText = "\r\n";
			}
		}

		private void cbSend_Click(object sender, System.EventArgs e)
		{ 
			// CheckFiles also writes the files, number and cover settings into FMJR, so SendFax
			// runs only after those are loaded.
			if (CheckFiles())
			{
				FMJR.SendFax();
			}

		}

		private void mnuClass1_Click(object sender, System.EventArgs e)
		{
			// Unchecking only clears the tick. FMJR.Class keeps its last value.
			if(mnuClass1.Checked)
			{
				mnuClass1.Checked = false;
			}
			else
			{
				CheckMenu(1);
				FMJR.Class  = FAX_DEV_CLASS.FAX_1;
			}
		}

		/// <summary>
		/// Same toggle rule as the Class1 item: unticking leaves FMJR.Class unchanged.
		/// </summary>
		private void mnuClass2_Click(object sender, System.EventArgs e)
		{
			if(mnuClass2.Checked)
			{
				mnuClass2.Checked = false;
			}
			else
			{
				CheckMenu(2);
				FMJR.Class  = FAX_DEV_CLASS.FAX_2;
			}
		}

		/// <summary>
		/// Same toggle rule applies: only ticking changes FMJR.Class, to FAX_20.
		/// </summary>
		private void mnuClass20_Click(object sender, System.EventArgs e)
		{
			if(mnuClass20.Checked)
			{
				mnuClass20.Checked = false;
			}
			else
			{
				CheckMenu(20);
				FMJR.Class  = FAX_DEV_CLASS.FAX_20;
			}
		}

		/// <summary>
		/// Nothing waits for the cover page form to close. Its values take effect later, when
		/// CheckFiles calls SetCover.
		/// </summary>
		private void mnuCover_Click(object sender, System.EventArgs e)
		{
			coverPage.Activate();
			coverPage.Visible = true;
		}

		private bool CheckFiles()
		{
			// Either a cover page or at least one file is enough to send, but a fax number is
			// always required.
			if (coverPage.cpname != null || (tbFiles.Text != ""))
			{
				if (tbFaxNum.Text != "")
				{
					// The cover page settings are copied into the control only now, so edits in
					// the cover page form up to this point are included.
					SetCover();
					FMJR.FaxFiles = this.tbFiles.Text;
					FMJR.FaxNumber = tbFaxNum.Text;
					return true;
				}
				else
				{
					MessageBox.Show("Please enter a fax number.","No Fax Number!",MessageBoxButtons.OKCancel);
					return false;
				}
			}
			MessageBox.Show("Please select a file to fax or assign a Coverpage.","No Fax File!",MessageBoxButtons.OKCancel);
			return false;
		}

		private void mnuFaxFile_Click(object sender, System.EventArgs e)
		{
			// SetDialog is called again to restore the fax-file filter in case an import changed
			// it.
			SetDialog();
			if (FO.ShowDialog() != DialogResult.OK)
				return;
            // The "+" is added only when the box already holds text, the same rule AddFile uses.
            if (this.tbFiles.Text == "")
			    tbFiles.SelectedText = FO.FileName;
            else
                tbFiles.SelectedText = "+" + FO.FileName;
			
		}

		private void SetDialog()
		{
			FO.Filter = "FaxMan Files|*.fmf|Tif Files|*.tif";
		}

		private void SetCover()
		{
			// Every cover field is copied on each send, so values left null or empty in the cover
			// page form are passed through as they stand.
			FMJR.FaxCoverPage = coverPage.cpname;
			FMJR.FaxSubject = coverPage.subj;
			FMJR.FaxComments = coverPage.comments;
			FMJR.FaxName = coverPage.cpto;
			FMJR.UserName = coverPage.cpfrom;
		}

		private void FMPrint_PrintStart(object sender, AxPRINTCTRLLib.IFmPrintEvents_PrintStartEvent e)
		{
			// The name set here becomes the output file of the print job. PrintComplete then adds
			// that same name to the file list.
			e.printFileName = gf.NewName();	
		}

		private void FMPrint_PrintComplete(object sender, AxPRINTCTRLLib.IFmPrintEvents_PrintCompleteEvent e)
		{
            // The name comes back in the event, so the file is listed only once printing has
            // completed.
            AddFile(e.printFileName);
		}

		private void menuItem1_Click(object sender, System.EventArgs e)
		{
			FMJR.Listen();
		}

		private void FMJR_Ring(object sender, AxFaxmanJr._FaxManJrEvents_RingEvent e)
		{
			// Every incoming ring gets the same action value, whatever the event carries.
			e.pnAction = 2;
		}

		private void FMJR_ReceiveFileName(object sender, AxFaxmanJr._FaxManJrEvents_ReceiveFileNameEvent e)
		{
			// Received file names go into the same box as the status messages, each on its own
			// line.
			tbMsg.SelectedText = e.pStatObj.ReceiveFileName + "\r\n";  
		}

        /// <summary>
        /// The print-complete handler and the import both queue files through this method, so the
        /// separator rule lives in one place.
        /// </summary>
        private void AddFile(string fname)
        {
            // Files are joined with "+" as the separator, and the first entry gets no leading "+",
            // giving a list like "a.fmf+b.fmf".
            if (this.tbFiles.Text != "")
                tbFiles.SelectedText = "+" + fname;
            else tbFiles.SelectedText = fname;
        }

		private void SetBanner()
		{
			FMJR.FaxBanner = "Date: %d         Time: %t";
		}

        private void mnuImport_Click_1(object sender, System.EventArgs e)
        {
            // The filter is overwritten here and not restored. The next Fax File(s) click resets
            // it through SetDialog.
            FO.Filter = "Importable Files|*.txt;*.tif;*.bmp;*.pcx;*.pdf";
            if (FO.ShowDialog() != DialogResult.OK)
                return;
            // The import is written to a fresh .fmf name, and that converted file is what gets
            // queued, not the source file.
            string fmfName = gf.NewName();
            // The new .fmf name is passed first as the target and the chosen file second as the
            // source.
            FMJR.ImportFiles(fmfName, FO.FileName);
            // Only the converted name is appended, so the list never holds the original .txt, .bmp
            // or other source.
            AddFile(fmfName);
        }

		/// <summary>
		/// At most one class item stays checked. Any value other than 1, 2 or 20 leaves the menu
		/// unchanged.
		/// </summary>
		private void CheckMenu(int i)
		{
			switch (i)
			{
				case 1:
					mnuClass1.Checked = true;
					mnuClass2.Checked = false;
					mnuClass20.Checked = false;
					break;
				case 2:
					mnuClass2.Checked = true;
					mnuClass1.Checked = false;
					mnuClass20.Checked = false;
					break;
				case 20:
					mnuClass20.Checked = true;
					mnuClass1.Checked = false;
					mnuClass2.Checked = false;
					break;
			}
		}

        private void mnuKbase_Click(object sender, System.EventArgs e)
        {
            System.Diagnostics.Process.Start("http://vendor-support.example/content/searchkb.aspx");
        }

        private void mnuUpdate_Click(object sender, System.EventArgs e)
        {
            System.Diagnostics.Process.Start("http://vendor-support.example/scripts/login.aspx?ReturnUrl=%2fsecure%2fupdatefiles.aspx");
        }

        private void mnuHelpFile_Click(object sender, System.EventArgs e)
        {
            // Process.Start opens the path with its associated program. The path is fixed, so a
            // help file in any other folder is not found.
            System.Diagnostics.Process.Start("c:\\program files\\faxmanjr\\faxmanjr.chm");
        }
	}

	/// <summary>
	/// Has no fields, so every call to NewName is independent of earlier ones.
	/// </summary>
	public class genFile
	{
		public genFile()
		{
		
		}

		public string NewName()
		{
			string fmfName;
			// GetTempFileName creates an empty file to reserve a unique name. It is deleted here,
			// and the .fmf path returned is only a name that nothing has created yet.
			string tempName = System.IO.Path.GetTempFileName();
			// Example: a temp path ending in "tmp1A.tmp" becomes the same folder and stem ending
			// in "tmp1A.fmf". Only the extension changes, so the name stays unique within the temp
			// folder.
			fmfName = System.IO.Path.ChangeExtension(tempName, ".fmf");
			System.IO.File.Delete(tempName);
			return fmfName;
		}
	}

}
