Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents AxFaxmanJr1 As AxFaxmanJr.AxFaxmanJr
    Friend WithEvents AxFaxFinder1 As AxFaxmanJr.AxFaxFinder
    Friend WithEvents AxFmPrint1 As AxPRINTCTRLLib.AxFmPrint
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents cbDevice As System.Windows.Forms.Button
    Friend WithEvents txtDevice As System.Windows.Forms.TextBox
    Friend WithEvents cbFile As System.Windows.Forms.Button
    Friend WithEvents FD1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents txtNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtFiles As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSend As System.Windows.Forms.Button
    Friend WithEvents txtMsg As System.Windows.Forms.TextBox
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents tbInit As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents tbReset As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel2 As System.Windows.Forms.LinkLabel
    Friend WithEvents cbListen As System.Windows.Forms.Button
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBox1 As System.Windows.Forms.ComboBox
    Friend WithEvents tbFrom As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents tbPort As System.Windows.Forms.TextBox
    Friend WithEvents tbTo As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents tbComments As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboClass As System.Windows.Forms.ComboBox
    Friend WithEvents chkMsgs As System.Windows.Forms.CheckBox
    Friend WithEvents chkStatus As System.Windows.Forms.CheckBox

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer. 
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(Form1))
        Me.AxFaxFinder1 = New AxFaxmanJr.AxFaxFinder
        Me.AxFaxmanJr1 = New AxFaxmanJr.AxFaxmanJr
        Me.AxFmPrint1 = New AxPRINTCTRLLib.AxFmPrint
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.chkStatus = New System.Windows.Forms.CheckBox
        Me.chkMsgs = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.cbListen = New System.Windows.Forms.Button
        Me.txtMsg = New System.Windows.Forms.TextBox
        Me.cbSend = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtFiles = New System.Windows.Forms.TextBox
        Me.txtNumber = New System.Windows.Forms.TextBox
        Me.cbFile = New System.Windows.Forms.Button
        Me.txtDevice = New System.Windows.Forms.TextBox
        Me.cbDevice = New System.Windows.Forms.Button
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.ComboBox1 = New System.Windows.Forms.ComboBox
        Me.tbFrom = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.tbTo = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbComments = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tbPort = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.tbReset = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.tbInit = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.cboClass = New System.Windows.Forms.ComboBox
        Me.FD1 = New System.Windows.Forms.OpenFileDialog
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.AxFaxFinder1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFaxmanJr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.AxFmPrint1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'AxFaxFinder1
        '
        Me.AxFaxFinder1.Enabled = True
        Me.AxFaxFinder1.Location = New System.Drawing.Point(8, 368)
        Me.AxFaxFinder1.Name = "AxFaxFinder1"
        Me.AxFaxFinder1.OcxState = CType(resources.GetObject("AxFaxFinder1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFaxFinder1.Size = New System.Drawing.Size(32, 32)
        Me.AxFaxFinder1.TabIndex = 0
        '
        'AxFaxmanJr1
        '
        Me.AxFaxmanJr1.Enabled = True
        Me.AxFaxmanJr1.Location = New System.Drawing.Point(112, 368)
        Me.AxFaxmanJr1.Name = "AxFaxmanJr1"
        Me.AxFaxmanJr1.OcxState = CType(resources.GetObject("AxFaxmanJr1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFaxmanJr1.Size = New System.Drawing.Size(32, 32)
        Me.AxFaxmanJr1.TabIndex = 1
        '
        'AxFmPrint1
        '
        Me.AxFmPrint1.Enabled = True
        Me.AxFmPrint1.Location = New System.Drawing.Point(240, 368)
        Me.AxFmPrint1.Name = "AxFmPrint1"
        Me.AxFmPrint1.OcxState = CType(resources.GetObject("AxFmPrint1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.AxFmPrint1.Size = New System.Drawing.Size(32, 32)
        Me.AxFmPrint1.TabIndex = 2
        '
        'TabControl1
        '
        Me.TabControl1.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabPage1, Me.TabPage2})
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(312, 416)
        Me.TabControl1.TabIndex = 14
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPage1.Controls.AddRange(New System.Windows.Forms.Control() {Me.chkStatus, Me.chkMsgs, Me.Label6, Me.LinkLabel1, Me.cbListen, Me.txtMsg, Me.cbSend, Me.Label1, Me.txtFiles, Me.txtNumber, Me.cbFile, Me.txtDevice, Me.cbDevice})
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(304, 390)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "General"
        '
        'chkStatus
        '
        Me.chkStatus.Location = New System.Drawing.Point(16, 272)
        Me.chkStatus.Name = "chkStatus"
        Me.chkStatus.Size = New System.Drawing.Size(80, 16)
        Me.chkStatus.TabIndex = 7
        Me.chkStatus.Text = "Log Status"
        '
        'chkMsgs
        '
        Me.chkMsgs.Location = New System.Drawing.Point(16, 240)
        Me.chkMsgs.Name = "chkMsgs"
        Me.chkMsgs.Size = New System.Drawing.Size(72, 16)
        Me.chkMsgs.TabIndex = 6
        Me.chkMsgs.Text = "Log Msgs"
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(88, 328)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(200, 24)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "For product information, Kbase, Online Update Ctr, etc, please visit us at"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel1
        '
        Me.LinkLabel1.Location = New System.Drawing.Point(96, 360)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(192, 16)
        Me.LinkLabel1.TabIndex = 8
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "www.faxvendor.example"
        Me.LinkLabel1.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'cbListen
        '
        Me.cbListen.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.cbListen.Location = New System.Drawing.Point(16, 192)
        Me.cbListen.Name = "cbListen"
        Me.cbListen.Size = New System.Drawing.Size(64, 24)
        Me.cbListen.TabIndex = 5
        Me.cbListen.Text = "&Listen"
        '
        'txtMsg
        '
        Me.txtMsg.Location = New System.Drawing.Point(96, 152)
        Me.txtMsg.Multiline = True
        Me.txtMsg.Name = "txtMsg"
        Me.txtMsg.Size = New System.Drawing.Size(192, 160)
        Me.txtMsg.TabIndex = 7
        Me.txtMsg.Text = ""
        '
        'cbSend
        '
        Me.cbSend.Location = New System.Drawing.Point(16, 152)
        Me.cbSend.Name = "cbSend"
        Me.cbSend.Size = New System.Drawing.Size(64, 24)
        Me.cbSend.TabIndex = 4
        Me.cbSend.Text = "&Send"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(16, 96)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(48, 16)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "Number"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtFiles
        '
        Me.txtFiles.Location = New System.Drawing.Point(80, 56)
        Me.txtFiles.Name = "txtFiles"
        Me.txtFiles.Size = New System.Drawing.Size(208, 20)
        Me.txtFiles.TabIndex = 2
        Me.txtFiles.Text = ""
        '
        'txtNumber
        '
        Me.txtNumber.Location = New System.Drawing.Point(80, 96)
        Me.txtNumber.Name = "txtNumber"
        Me.txtNumber.Size = New System.Drawing.Size(208, 20)
        Me.txtNumber.TabIndex = 3
        Me.txtNumber.Text = ""
        '
        'cbFile
        '
        Me.cbFile.Location = New System.Drawing.Point(16, 56)
        Me.cbFile.Name = "cbFile"
        Me.cbFile.Size = New System.Drawing.Size(48, 24)
        Me.cbFile.TabIndex = 1
        Me.cbFile.Text = "&File"
        '
        'txtDevice
        '
        Me.txtDevice.Location = New System.Drawing.Point(80, 16)
        Me.txtDevice.Name = "txtDevice"
        Me.txtDevice.Size = New System.Drawing.Size(208, 20)
        Me.txtDevice.TabIndex = 10
        Me.txtDevice.Text = ""
        '
        'cbDevice
        '
        Me.cbDevice.Location = New System.Drawing.Point(16, 16)
        Me.cbDevice.Name = "cbDevice"
        Me.cbDevice.Size = New System.Drawing.Size(48, 24)
        Me.cbDevice.TabIndex = 0
        Me.cbDevice.Text = "&Device"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.TabPage2.Controls.AddRange(New System.Windows.Forms.Control() {Me.GroupBox2, Me.LinkLabel2, Me.Label10, Me.GroupBox1})
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(304, 390)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "Custom"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.AddRange(New System.Windows.Forms.Control() {Me.ComboBox1, Me.tbFrom, Me.Label5, Me.tbTo, Me.Label4, Me.Label3, Me.tbComments, Me.Label2})
        Me.GroupBox2.Location = New System.Drawing.Point(24, 8)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(248, 144)
        Me.GroupBox2.TabIndex = 9
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "CoverPage"
        '
        'ComboBox1
        '
        Me.ComboBox1.Location = New System.Drawing.Point(108, 24)
        Me.ComboBox1.Name = "ComboBox1"
        Me.ComboBox1.Size = New System.Drawing.Size(116, 21)
        Me.ComboBox1.TabIndex = 0
        '
        'tbFrom
        '
        Me.tbFrom.Location = New System.Drawing.Point(108, 88)
        Me.tbFrom.Name = "tbFrom"
        Me.tbFrom.Size = New System.Drawing.Size(112, 20)
        Me.tbFrom.TabIndex = 2
        Me.tbFrom.Text = ""
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(40, 88)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(64, 16)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "From"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbTo
        '
        Me.tbTo.Location = New System.Drawing.Point(108, 56)
        Me.tbTo.Name = "tbTo"
        Me.tbTo.Size = New System.Drawing.Size(112, 20)
        Me.tbTo.TabIndex = 1
        Me.tbTo.Text = ""
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(40, 56)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(64, 16)
        Me.Label4.TabIndex = 13
        Me.Label4.Text = "To"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(36, 120)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(64, 16)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "Comments"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbComments
        '
        Me.tbComments.Location = New System.Drawing.Point(108, 120)
        Me.tbComments.Name = "tbComments"
        Me.tbComments.Size = New System.Drawing.Size(112, 20)
        Me.tbComments.TabIndex = 3
        Me.tbComments.Text = ""
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(40, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(64, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "CP Name"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LinkLabel2
        '
        Me.LinkLabel2.Location = New System.Drawing.Point(168, 368)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(56, 16)
        Me.LinkLabel2.TabIndex = 8
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Text = "Help File"
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(24, 368)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(152, 16)
        Me.Label10.TabIndex = 11
        Me.Label10.Text = "Click to review the Help File -"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.AddRange(New System.Windows.Forms.Control() {Me.tbPort, Me.Label11, Me.tbReset, Me.Label9, Me.tbInit, Me.Label8, Me.Label7, Me.cboClass})
        Me.GroupBox1.Location = New System.Drawing.Point(24, 160)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(248, 176)
        Me.GroupBox1.TabIndex = 10
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Device"
        '
        'tbPort
        '
        Me.tbPort.Location = New System.Drawing.Point(96, 24)
        Me.tbPort.Name = "tbPort"
        Me.tbPort.Size = New System.Drawing.Size(40, 20)
        Me.tbPort.TabIndex = 4
        Me.tbPort.Text = ""
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(8, 24)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(80, 24)
        Me.Label11.TabIndex = 7
        Me.Label11.Text = "Port"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbReset
        '
        Me.tbReset.Location = New System.Drawing.Point(96, 136)
        Me.tbReset.Name = "tbReset"
        Me.tbReset.Size = New System.Drawing.Size(112, 20)
        Me.tbReset.TabIndex = 7
        Me.tbReset.Text = ""
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(8, 136)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 24)
        Me.Label9.TabIndex = 4
        Me.Label9.Text = "Device Reset"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'tbInit
        '
        Me.tbInit.Location = New System.Drawing.Point(96, 96)
        Me.tbInit.Name = "tbInit"
        Me.tbInit.Size = New System.Drawing.Size(112, 20)
        Me.tbInit.TabIndex = 6
        Me.tbInit.Text = ""
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(8, 96)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 24)
        Me.Label8.TabIndex = 2
        Me.Label8.Text = "Device Init"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 56)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(80, 24)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "Class"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboClass
        '
        Me.cboClass.Location = New System.Drawing.Point(96, 56)
        Me.cboClass.Name = "cboClass"
        Me.cboClass.Size = New System.Drawing.Size(112, 21)
        Me.cboClass.TabIndex = 5
        '
        'FD1
        '
        Me.FD1.Filter = "FaxMan Files|*.fmf|Tif Files|*.tif"
        '
        'Timer1
        '
        Me.Timer1.Interval = 500
        '
        'Form1
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.SystemColors.ActiveBorder
        Me.ClientSize = New System.Drawing.Size(312, 413)
        Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.TabControl1, Me.AxFmPrint1, Me.AxFaxmanJr1, Me.AxFaxFinder1})
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "Form1"
        Me.Text = "FMJR .NET"
        CType(Me.AxFaxFinder1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFaxmanJr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.AxFmPrint1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
