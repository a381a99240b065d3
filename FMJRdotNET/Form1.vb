' A Windows Forms front end for a fax control. It finds fax devices, sends a fax built from the
' form's fields, listens for incoming calls and shows the control's messages. It can also log
' messages and status lines to text files. The Send and Listen buttons each flip their caption
' between two states, and the caption decides what the next click does. The log writers are opened
' and closed by their check boxes and then used by CheckLogs and the event handlers. A print
' control's output file can become the file to fax.
Imports System.String
Imports System.IO

Partial Public Class Form1

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        Stubs.ActiveXHost.Attach(Me)

    End Sub

#Region "Start Form"
    ''' <summary>
    ''' Index of the next device to describe, shared across clicks so each click moves on to the
    ''' next device. With DeviceCount 3, Found runs 0, 1, 2; on the fourth click it is 3, which is
    ''' above 2, so it wraps back to 0.
    ''' </summary>
    Dim Found As Integer
    ''' <summary>
    ''' Appends a description of one device to txtDevice and points the fax control's Port at that
    ''' device. SelectedText inserts at the caret, so repeated clicks accumulate text instead of
    ''' replacing it.
    ''' </summary>
    Private Sub cbDevice_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDevice.Click
        Dim device As FaxmanJr.DeviceDesc

        If AxFaxFinder1.DeviceCount = 0 Then
            txtDevice.Text = "No Devices Detected."
            Exit Sub
        End If

        If Found > AxFaxFinder1.DeviceCount - 1 Then
            Found = 0
        End If

        device = AxFaxFinder1(Found)
        Found = Found + 1
        ' Str puts a leading space before a non-negative number, so port 2 shows as "Port  2".
        txtDevice.SelectedText = "Port " + Str(device.Port)

        AxFaxmanJr1.Port = device.Port
        txtDevice.SelectedText = " Supports "
        ' Each supported class is appended with no separator, so a device with Class1 and Class2
        ' shows "Class1Class2".
        If device.bClass1 <> 0 Then
            txtDevice.SelectedText = "Class1"
        End If
        If device.bClass2 <> 0 Then
            txtDevice.SelectedText = "Class2"
        End If
        If device.bClass20 <> 0 Then
            txtDevice.SelectedText = "Class20"
        End If

    End Sub

    Private Sub cbFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbFile.Click
        FD1.DefaultExt = "fmf"
        FD1.ShowDialog()

        If FD1.FileName <> "" Then
            txtFiles.Text = FD1.FileName
        End If

    End Sub

    Private Sub txtMsg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' One button both sends and cancels, chosen by its caption. GetCustom must run before the
    ''' cover-page check below, because it is what sets FaxCoverPage.
    ''' </summary>
    Private Sub cbSend_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSend.Click
        If Not AxFaxmanJr1.Status = FaxmanJr._DEVICE_STAT.DEV_READY And AxFaxmanJr1.Status = FaxmanJr._DEVICE_STAT.DEV_LISTENING Then
            txtMsg.SelectedText = "** DEVICE CURRENTLY IN USE!! **" + vbCrLf
            Exit Sub
        End If

        GetCustom()

        If txtNumber.Text <> "" Then
            AxFaxmanJr1.FaxNumber = txtNumber.Text
        Else
            MsgBox("You must enter a fax number.", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If

        AxFaxmanJr1.FaxFiles = txtFiles.Text

        ' A fax needs a cover page or a file list. The number was already required above.
        If AxFaxmanJr1.FaxCoverPage = "" And txtFiles.Text = "" Then
            MsgBox("You must choose filename or coverpage.", MsgBoxStyle.Exclamation, Nothing)
            Exit Sub
        End If
        If cbSend.Text = "&Send" Then
            ' Log headers are written before sending, so the events raised by SendFax land under a
            ' fresh timestamp.
            CheckLogs()
            cbSend.Text = "&Cancel"
            AxFaxmanJr1.SendFax()
        Else
            cbSend.Text = "&Send"
            AxFaxmanJr1.CancelFax()
        End If
    End Sub

    Private Sub AxFaxmanJr1_Message(ByVal sender As System.Object, ByVal e As AxFaxmanJr._FaxManJrEvents_MessageEvent) Handles AxFaxmanJr1.Message
        txtMsg.SelectedText = e.bsMsg
        If e.bNewLine <> 0 Then txtMsg.SelectedText = vbCrLf
        ' This writes to msgLog only while "Log Msgs" is checked, which is when msgLog is open.
        If chkMsgs.Checked Then WriteLog(msgLog, e.bsMsg)
    End Sub

    ''' <summary>
    ''' Copies the form's fields into the fax control. Class changes only when one of the three
    ''' listed items is selected. Init, reset and port keep their current values when their boxes
    ''' are empty. Val reads leading digits, so "3x" gives port 3 and non-numeric text gives 0.
    ''' </summary>
    Sub GetCustom()
        AxFaxmanJr1.FaxCoverPage = ComboBox1.SelectedItem
        AxFaxmanJr1.FaxComments = tbComments.Text
        AxFaxmanJr1.FaxName = tbTo.Text
        AxFaxmanJr1.UserName = tbFrom.Text

        If cboClass.SelectedItem = "FAX_1" Then AxFaxmanJr1.Class = FaxmanJr.FAX_DEV_CLASS.FAX_1
        If cboClass.SelectedItem = "FAX_2" Then AxFaxmanJr1.Class = FaxmanJr.FAX_DEV_CLASS.FAX_2
        If cboClass.SelectedItem = "FAX_20" Then AxFaxmanJr1.Class = FaxmanJr.FAX_DEV_CLASS.FAX_20

        If Me.tbInit.Text <> "" Then AxFaxmanJr1.DeviceInit = Me.tbInit.Text
        If Me.tbReset.Text <> "" Then AxFaxmanJr1.DeviceReset = Me.tbReset.Text
        If Me.tbPort.Text <> "" Then AxFaxmanJr1.Port = Val(Me.tbPort.Text)

    End Sub

    Private Sub LinkLabel1_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel1.LinkClicked
        LinkLabel1.LinkVisited = True
        System.Diagnostics.Process.Start("http://www.faxvendor.example")
    End Sub

    ''' <summary>
    ''' Stops itself after the first tick that sees DEV_READY, so the caption is restored once per
    ''' completion.
    ''' </summary>
    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        If AxFaxmanJr1.Status = FaxmanJr._DEVICE_STAT.DEV_READY Then
            cbSend.Text = "&Send"
            Timer1.Enabled = False
        End If
    End Sub
    Private Sub AxFaxmanJr1_CompletionStatus(ByVal sender As System.Object, ByVal e As AxFaxmanJr._FaxManJrEvents_CompletionStatusEvent) Handles AxFaxmanJr1.CompletionStatus
        ' Completion only starts the timer. Timer1_Tick then checks Status every 500 ms and
        ' restores the Send caption once Status is DEV_READY.
        Timer1.Enabled = True
    End Sub

    ''' <summary>
    ''' Set after the first directory scan so that repeated Paint events don't add the cover pages
    ''' again.
    ''' </summary>
    Dim bCPSearch As Boolean
    ''' <summary>
    ''' Paint fires often, so this handler only fills the cover-page and class lists when they are
    ''' still empty. On first fill the class list defaults to FAX_1.
    ''' </summary>
    Private Sub TabPage2_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TabPage2.Paint
        GetCP()

        If cboClass.Items.Count = 0 Then
            With cboClass
                .Items.Add("FAX_1")
                .Items.Add("FAX_2")
                .Items.Add("FAX_20")
                .SelectedIndex = 0
            End With
        End If
        If Not TabPage2.ContainsFocus Then ComboBox1.Focus()
    End Sub

    Private Sub GetCP()
        Dim Fi(1) As System.IO.FileInfo
        ' Only the system directory is searched, or the program's folder where there is none, and
        ' only file names are added, not full paths.
        Dim cp() As String = New String(1) {"*.cpe", "*.pg"}
        Dim sdir As String = System.Environment.SystemDirectory
        If sdir = "" Then sdir = Application.StartupPath
        Dim fread As System.IO.FileInfo
        Dim i As Integer
        Dim di As System.IO.DirectoryInfo

        If Not bCPSearch Then
            For i = 0 To 1
                di = New System.IO.DirectoryInfo(sdir)
                Fi = di.GetFiles(cp(i))
                For Each fread In Fi
                    ComboBox1.Items.Add(fread.Name)
                Next fread
            Next i
            bCPSearch = True
        End If
    End Sub

    Private Sub LinkLabel2_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabel2.LinkClicked
        LinkLabel2.LinkVisited = True
        System.Diagnostics.Process.Start("c:\\progra~1\\faxmanjr\\faxmanjr.chm")
    End Sub
#End Region

#Region "Logs"
    ''' <summary>
    ''' The streams are opened by the check boxes below and wrapped by the writers. The writers are
    ''' the only handles the rest of the form uses.
    ''' </summary>
    Dim statusFile As System.IO.FileStream
    Dim msgFile As System.IO.FileStream
    Dim statusLog As System.IO.StreamWriter
    Dim msgLog As System.IO.StreamWriter

    Private Sub AxFaxmanJr1_StatusEvent(ByVal sender As System.Object, ByVal e As AxFaxmanJr._FaxManJrEvents_StatusEvent) Handles AxFaxmanJr1.StatusEvent
        If chkStatus.Checked Then WriteLog(statusLog, e.pStatObj.CurrentStatusDesc)
    End Sub

    ''' <summary>
    ''' Writes a timestamp header into each log whose box is checked.
    ''' </summary>
    Private Sub CheckLogs()
        If chkMsgs.Checked Then StartLog(msgLog)
        If chkStatus.Checked Then StartLog(statusLog)
    End Sub
    ''' <summary>
    ''' Seeks the base stream to its end and then writes a blank line and the current date and time.
    ''' The text stays buffered until the next WriteLog flushes it.
    ''' </summary>
    Public Sub StartLog(ByVal writer As System.IO.StreamWriter)
        writer.BaseStream.Seek(0, System.IO.SeekOrigin.End)
        writer.Write(vbCrLf & Date.Now & vbCrLf)
    End Sub

    ''' <summary>
    ''' Flushes after every line so the file on disk stays current while the fax runs.
    ''' </summary>
    Public Sub WriteLog(ByVal writer As System.IO.StreamWriter, ByVal strIn As String)
        writer.WriteLine(strIn)
        writer.Flush()
    End Sub

    Private Sub chkStatus_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkStatus.CheckStateChanged
        If chkStatus.Checked Then
            ' Append creates the file if it doesn't exist. The relative name resolves against the
            ' current working directory.
            statusFile = New System.IO.FileStream("FMJR_Status.txt", IO.FileMode.Append, IO.FileAccess.Write)
            statusLog = New System.IO.StreamWriter(statusFile)
        Else
            ' Closing the StreamWriter also closes the FileStream beneath it.
            statusLog.Close()
        End If
    End Sub

    Private Sub chkMsgs_CheckStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkMsgs.CheckStateChanged
        If chkMsgs.Checked Then
            msgFile = New System.IO.FileStream("FMJR_Msgs.txt", IO.FileMode.Append, IO.FileAccess.Write)
            msgLog = New System.IO.StreamWriter(msgFile)
        Else
            msgLog.Close()
        End If
    End Sub

#End Region

#Region "Printing"
    ''' <summary>
    ''' Makes the print control write its output to a fixed file in the program folder.
    ''' </summary>
    Private Sub AxFmPrint1_PrintStart(ByVal sender As System.Object, ByVal e As AxPRINTCTRLLib.IFmPrintEvents_PrintStartEvent) Handles AxFmPrint1.PrintStart

        e.printFileName = Application.StartupPath & "\JRdotNET.fmf"

    End Sub

    Private Sub AxFmPrint1_PrintComplete(ByVal sender As System.Object, ByVal e As AxPRINTCTRLLib.IFmPrintEvents_PrintCompleteEvent) _
    Handles AxFmPrint1.PrintComplete
        ' Puts the printed file into txtFiles, so the printed document becomes the file that the
        ' next Send faxes.
        txtFiles.Text = e.printFileName
    End Sub
#End Region

#Region "Listen"
    ''' <summary>
    ''' Toggles by caption like Send. Stopping uses CancelFax, the same call that aborts a send.
    ''' </summary>
    Private Sub cbListen_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbListen.Click
        If cbListen.Text = "&Listen" Then
            cbListen.Text = "S&top"
            txtMsg.SelectedText = "**** Listening ****" + vbCrLf
            AxFaxmanJr1.Listen()
        Else
            cbListen.Text = "&Listen"
            AxFaxmanJr1.CancelFax()
            txtMsg.SelectedText = "**** Stopped Listening ****" + vbCrLf
        End If
    End Sub

    ''' <summary>
    ''' Sets the same action value on every ring, whatever state the form's buttons are in.
    ''' </summary>
    Private Sub AxFaxmanJr1_Ring(ByVal sender As System.Object, ByVal e As AxFaxmanJr._FaxManJrEvents_RingEvent) Handles AxFaxmanJr1.Ring
        e.pnAction = 2
    End Sub
#End Region

End Class
