/*
 * Lets the user pick a cover page file found on disk and fill in four text fields; the list is
 * built once in the constructor, OK copies the choice and the boxes into public fields, and a user
 * close is cancelled into a hide.
 */
namespace fmjr
{
	using System;
	using System.Drawing;
	using System.Windows.Forms;

	/// <summary>
	/// The cover page dialog. OK stores the chosen cover page and its fields into the public
	/// strings, which Form1 copies into the control when it sends; closing only hides the dialog,
	/// so Form1 can show the same instance again.
	/// </summary>
	public class CoverPage : System.Windows.Forms.Form
	{
		/// <summary>
		/// The chosen cover page's file name; null until one is chosen.
		/// </summary>
		public string cpname;
		/// <summary>
		/// Set from the text boxes on each OK, empty text included; null until OK is first pressed.
		/// </summary>
		public string cpto;
		public string cpfrom;
		public string subj;
		public string comments;
		private System.Windows.Forms.ListBox lbCover;
		private System.Windows.Forms.TextBox tbTo;
		private System.Windows.Forms.TextBox tbFrom;
		private System.Windows.Forms.TextBox tbSubject;
		private System.Windows.Forms.TextBox tbComments;
		private System.Windows.Forms.Label label1;
		private System.Windows.Forms.Label label2;
		private System.Windows.Forms.Label label3;
		private System.Windows.Forms.Label label4;
		private System.Windows.Forms.Label label5;
		private System.Windows.Forms.Button cbOK;

		public CoverPage()
		{
			InitializeComponent();
			// Runs once, so files added later are not listed while this instance lives.
			GetCP();
		}

		#region Windows Form Designer generated code
		private void InitializeComponent()
		{
			this.lbCover = new System.Windows.Forms.ListBox();
			this.tbTo = new System.Windows.Forms.TextBox();
			this.tbFrom = new System.Windows.Forms.TextBox();
			this.tbSubject = new System.Windows.Forms.TextBox();
			this.tbComments = new System.Windows.Forms.TextBox();
			this.label1 = new System.Windows.Forms.Label();
			this.label2 = new System.Windows.Forms.Label();
			this.label3 = new System.Windows.Forms.Label();
			this.label4 = new System.Windows.Forms.Label();
			this.label5 = new System.Windows.Forms.Label();
			this.cbOK = new System.Windows.Forms.Button();
			this.SuspendLayout();
			// 
			// label1
			// 
			this.label1.Location = new System.Drawing.Point(8, 8);
			this.label1.Name = "label1";
			this.label1.Size = new System.Drawing.Size(64, 24);
			this.label1.Text = "Coverpage";
			this.label1.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// lbCover
			// 
			this.lbCover.Location = new System.Drawing.Point(80, 8);
			this.lbCover.Name = "lbCover";
			this.lbCover.Size = new System.Drawing.Size(184, 56);
			this.lbCover.TabIndex = 0;
			// 
			// label2
			// 
			this.label2.Location = new System.Drawing.Point(8, 72);
			this.label2.Name = "label2";
			this.label2.Size = new System.Drawing.Size(64, 24);
			this.label2.Text = "To";
			this.label2.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// tbTo
			// 
			this.tbTo.Location = new System.Drawing.Point(80, 72);
			this.tbTo.Name = "tbTo";
			this.tbTo.Size = new System.Drawing.Size(184, 20);
			this.tbTo.TabIndex = 1;
			// 
			// label3
			// 
			this.label3.Location = new System.Drawing.Point(8, 104);
			this.label3.Name = "label3";
			this.label3.Size = new System.Drawing.Size(64, 24);
			this.label3.Text = "From";
			this.label3.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// tbFrom
			// 
			this.tbFrom.Location = new System.Drawing.Point(80, 104);
			this.tbFrom.Name = "tbFrom";
			this.tbFrom.Size = new System.Drawing.Size(184, 20);
			this.tbFrom.TabIndex = 2;
			// 
			// label4
			// 
			this.label4.Location = new System.Drawing.Point(8, 136);
			this.label4.Name = "label4";
			this.label4.Size = new System.Drawing.Size(64, 24);
			this.label4.Text = "Subject";
			this.label4.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// tbSubject
			// 
			this.tbSubject.Location = new System.Drawing.Point(80, 136);
			this.tbSubject.Name = "tbSubject";
			this.tbSubject.Size = new System.Drawing.Size(184, 20);
			this.tbSubject.TabIndex = 3;
			// 
			// label5
			// 
			this.label5.Location = new System.Drawing.Point(8, 168);
			this.label5.Name = "label5";
			this.label5.Size = new System.Drawing.Size(64, 24);
			this.label5.Text = "Comments";
			this.label5.TextAlign = System.Drawing.ContentAlignment.MiddleRight;
			// 
			// tbComments
			// 
			this.tbComments.Location = new System.Drawing.Point(80, 168);
			this.tbComments.Multiline = true;
			this.tbComments.Name = "tbComments";
			this.tbComments.Size = new System.Drawing.Size(184, 56);
			this.tbComments.TabIndex = 4;
			// 
			// cbOK
			// 
			this.cbOK.Location = new System.Drawing.Point(216, 232);
			this.cbOK.Name = "cbOK";
			this.cbOK.Size = new System.Drawing.Size(48, 24);
			this.cbOK.TabIndex = 5;
			this.cbOK.Text = "&OK";
			this.cbOK.Click += new System.EventHandler(this.cbOK_Click);
			// 
			// CoverPage
			// 
			this.AcceptButton = this.cbOK;
			this.AutoScaleBaseSize = new System.Drawing.Size(5, 13);
			this.ClientSize = new System.Drawing.Size(280, 265);
			this.Controls.AddRange(new System.Windows.Forms.Control[] {
																		  this.cbOK,
																		  this.tbComments,
																		  this.label5,
																		  this.tbSubject,
																		  this.label4,
																		  this.tbFrom,
																		  this.label3,
																		  this.tbTo,
																		  this.label2,
																		  this.lbCover,
																		  this.label1});
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog;
			this.Name = "CoverPage";
			this.Text = "Coverpage";
			this.FormClosing += new System.Windows.Forms.FormClosingEventHandler(this.CoverPage_FormClosing);
			this.ResumeLayout(false);
		}
		#endregion

		/// <summary>
		/// Lists the *.cpe and *.pg cover pages of the system folder, or of the program's folder
		/// where there is none, by file name.
		/// </summary>
		private void GetCP()
		{
			string sdir = Environment.SystemDirectory;
			if (sdir == "")
				sdir = Application.StartupPath;
			System.IO.DirectoryInfo di = new System.IO.DirectoryInfo(sdir);
			// Every .cpe name is listed before any .pg name.
			foreach (string cp in new string[] {"*.cpe", "*.pg"})
			{
				foreach (System.IO.FileInfo fi in di.GetFiles(cp))
					lbCover.Items.Add(fi.Name);
			}
		}

		private void cbOK_Click(object sender, System.EventArgs e)
		{
			// Without a selection, cpname keeps its earlier choice, or null on first use.
			if (lbCover.SelectedItem != null)
				cpname = (string)lbCover.SelectedItem;
			cpto = tbTo.Text;
			cpfrom = tbFrom.Text;
			subj = tbSubject.Text;
			comments = tbComments.Text;
			this.Hide();
		}

		private void CoverPage_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
		{
			// Closed by the user it is only hidden, so the fields and Form1's one instance stay
			// for the next time.
			if (e.CloseReason == CloseReason.UserClosing)
			{
				// Cancelling keeps the form from being disposed; closes for other reasons, such as
				// the application exiting, still go ahead.
				e.Cancel = true;
				this.Hide();
			}
		}
	}
}
