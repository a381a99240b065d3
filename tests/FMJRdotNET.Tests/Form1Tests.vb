Imports FaxmanJr

''' <summary>
''' The jobs of the Visual Basic program, through its own Form1.
''' </summary>
Public Class Form1Tests
    Inherits FaxTest

    ''' <summary>
    ''' The form under test; DeviceGoesThroughTheDevicesAndSetsPort swaps in a second Form1, and
    ''' Show registers each one so Dispose closes them all.
    ''' </summary>
    Private form As FMJR_dotNET.Form1

    Public Sub New()
        ' Show pumps messages once after showing, so the form's start-up work has run before a
        ' test touches it.
        form = Show(New FMJR_dotNET.Form1())
    End Sub

    ''' <summary>
    ''' Opens the Custom tab, which lists the cover pages and classes when it paints.
    ''' </summary>
    Private Sub OpenCustomTab()
        form.TabControl1.SelectedTab = form.TabPage2
        ' Selecting the tab does not fill its lists, because they are filled when the tab paints;
        ' the wait ends once the class list holds an item.
        Until(Function() form.cboClass.Items.Count > 0, "the Custom tab")
    End Sub

    Private Sub SendAndWait()
        form.cbSend.PerformClick()
        ' While a fax is going out, the Send button acts as Cancel, so the changed caption shows
        ' that the send started.
        Assert.Equal("&Cancel", form.cbSend.Text)
        ' Both conditions are needed because the device status and the caption change separately,
        ' and either may come first.
        Until(Function() form.AxFaxmanJr1.Status = _DEVICE_STAT.DEV_READY AndAlso form.cbSend.Text = "&Send", "the fax")
    End Sub

    ''' <summary>
    ''' Sends a one-page fax to 5550100 on the first device.
    ''' </summary>
    Private Sub SendOneFax()
        ' One click of Device selects port 1, the first modem named in FAXMODEMS.
        form.cbDevice.PerformClick()
        form.txtNumber.Text = "5550100"
        form.txtFiles.Text = MakeFile("a.txt", "a")
        SendAndWait()
    End Sub

    <Fact>
    Public Sub StartsWithGeneralAndCustomTabs()
        Assert.True(form.Visible)
        Assert.Equal("FMJR .NET", form.Text)
        Assert.Equal({"General", "Custom"}, form.TabControl1.TabPages.Cast(Of TabPage)().Select(Function(p) p.Text))
    End Sub

    <Fact>
    Public Sub DeviceGoesThroughTheDevicesAndSetsPort()
        form.cbDevice.PerformClick()
        ' Each click adds the next device's line to txtDevice; the two spaces after "Port" are
        ' part of the expected text.
        Assert.Equal("Port  1 Supports Class1Class2", form.txtDevice.Text)
        Assert.Equal(1S, form.AxFaxmanJr1.Port)
        form.cbDevice.PerformClick()
        Assert.Equal("Port  1 Supports Class1Class2Port  3 Supports Class20", form.txtDevice.Text)
        Assert.Equal(3S, form.AxFaxmanJr1.Port)
        ' After port 3, the last modem, the next click wraps back to port 1.
        form.cbDevice.PerformClick()
        Assert.Equal(1S, form.AxFaxmanJr1.Port)

        ' A fresh Form1 built with FAXMODEMS empty shows the message for a machine without modems.
        Environment.SetEnvironmentVariable("FAXMODEMS", "")
        form = Show(New FMJR_dotNET.Form1())
        form.cbDevice.PerformClick()
        Assert.Equal("No Devices Detected.", form.txtDevice.Text)
    End Sub

    <Fact>
    Public Sub FileIsChosenFromTheOpenDialog()
        Dim chosen As String = MakeFile("doc.tif")
        ' The dialog is modal, so PerformClick only returns once it closes; ChooseFile must
        ' therefore set up its timer before the click.
        ChooseFile(form.FD1, chosen)
        form.cbFile.PerformClick()
        Assert.Equal(chosen, form.txtFiles.Text)
        Assert.Equal("FaxMan Files|*.fmf|Tif Files|*.tif", form.FD1.Filter)
    End Sub

    <Fact>
    Public Sub SendRefusesThenTakesTheCustomSettings()
        ' As with the file dialog, the answer is set up before the click; box is filled from
        ' inside the modal loop and is complete when PerformClick returns.
        Dim box As List(Of String) = CloseMessageBox()
        form.cbSend.PerformClick()
        Assert.Equal({"You must enter a fax number."}, box)
        form.txtNumber.Text = "5550100"
        box = CloseMessageBox()
        form.cbSend.PerformClick()
        Assert.Equal({"You must choose filename or coverpage."}, box)

        form.cbDevice.PerformClick()
        form.cbListen.PerformClick()
        ' While the device listens, Send reports it in use instead of dialing; the next Listen
        ' click stops listening so the later send can go out.
        form.cbSend.PerformClick()
        Assert.Contains("** DEVICE CURRENTLY IN USE!! **", form.txtMsg.Text)
        form.cbListen.PerformClick()

        OpenCustomTab()
        form.ComboBox1.SelectedItem = "Fax.cpe"
        form.tbTo.Text = "Ann"
        form.tbFrom.Text = "Bob"
        form.tbComments.Text = "See you"
        ' FAX_20 on port 3 matches the second modem in FAXMODEMS (class 2.0), which the line
        ' records as "Port: 3" and "Class: 2.0".
        form.cboClass.SelectedItem = "FAX_20"
        form.tbPort.Text = "3"
        form.tbInit.Text = "AT&F"
        form.tbReset.Text = "ATZ"
        form.TabControl1.SelectedTab = form.TabPage1
        ' Files are joined by "+". The cover page, the text file's two pages and the tif's one
        ' page give four pages in all.
        form.txtFiles.Text = MakeFile("letter.txt", "page one" & vbFormFeed & "page two") & "+" & MakeFile("chart.tif")
        SendAndWait()
        Dim sent As String = Fax("5550100")
        Assert.Equal(4, Pages(sent))
        For Each part As String In {"Port: 3", "Class: 2.0", "FAX COVER PAGE", "To: Ann", "From: Bob", "Comments: See you", "page one", "page two", "chart.tif"}
            Assert.Contains(part, sent)
        Next
        Assert.Contains("Dialing 5550100" & vbCrLf, form.txtMsg.Text)
    End Sub

    <Fact>
    Public Sub CancelStopsTheFax()
        form.cbDevice.PerformClick()
        form.txtNumber.Text = "5550100"
        ' Ten text pages make the fax long enough to cancel partway through.
        form.txtFiles.Text = MakeFile("long.txt", String.Join(vbFormFeed, Enumerable.Range(1, 10)))
        form.cbSend.PerformClick()
        Until(Function() Pages(Fax("5550100")) = 1, "the first page")
        ' Cancel is clicked once the first page is on the line, and the status is ready straight
        ' away; after the caption returns, the half-second wait checks that no further page
        ' arrives.
        form.cbSend.PerformClick()
        Assert.Equal(_DEVICE_STAT.DEV_READY, form.AxFaxmanJr1.Status)
        Until(Function() form.cbSend.Text = "&Send", "the Send caption")
        Wait(500)
        Assert.Equal(1, Pages(Fax("5550100")))
    End Sub

    <Fact>
    Public Sub LogMsgsWritesEachMessageUnderADateLine()
        form.chkMsgs.CheckState = CheckState.Checked
        SendOneFax()
        form.chkMsgs.CheckState = CheckState.Unchecked
        ' The relative name resolves to Root, the current folder that FaxTest set.
        Dim log As String() = File.ReadAllLines("FMJR_Msgs.txt")
        Assert.Equal("", log(0))
        Assert.True(IsDate(log(1)))
        ' Under the blank line and the date line, the log holds each line of txtMsg in order, with
        ' blank lines left out of the comparison.
        Assert.Equal(form.txtMsg.Text.Split({vbCrLf}, StringSplitOptions.RemoveEmptyEntries), log.Skip(2))
    End Sub

    <Fact>
    Public Sub LogStatusWritesEachStatusUnderADateLine()
        form.chkStatus.CheckState = CheckState.Checked
        SendOneFax()
        form.chkStatus.CheckState = CheckState.Unchecked
        Dim log As String() = File.ReadAllLines("FMJR_Status.txt")
        Assert.True(IsDate(log(1)))
        Assert.Contains("Dialing 5550100", log)
        Assert.Contains("Connected to 5550100", log)
    End Sub

    <Fact>
    Public Sub CustomTabListsCoverPagesAndClassesOnce()
        ' Memo.pg beside the program gives the cover page list a second entry; Finally deletes it
        ' so that other tests see only Fax.cpe.
        Dim second As String = Path.Combine(Application.StartupPath, "Memo.pg")
        File.WriteAllText(second, "MEMO")
        Try
            OpenCustomTab()
            form.TabControl1.SelectedTab = form.TabPage1
            ' Leaving the tab and coming back paints it again, yet each entry must still appear
            ' just once.
            form.TabControl1.SelectedTab = form.TabPage2
            Wait(200)
        Finally
            File.Delete(second)
        End Try
        Assert.Equal({"Fax.cpe", "Memo.pg"}, form.ComboBox1.Items.Cast(Of String)())
        Assert.Equal({"FAX_1", "FAX_2", "FAX_20"}, form.cboClass.Items.Cast(Of String)())
        Assert.Equal("FAX_1", form.cboClass.SelectedItem)
    End Sub

    <Fact>
    Public Sub PrintedDocumentBecomesTheFaxDocument()
        Dim printed As String = Application.StartupPath & "\JRdotNET.fmf"
        ' A file written to the FAXSPOOL folder is taken as a print job, and the form then points
        ' txtFiles at JRdotNET.fmf beside the program.
        File.WriteAllText(Path.Combine(Spool, "letter.txt"), "printed one" & vbFormFeed & "printed two")
        Try
            Until(Function() form.txtFiles.Text <> "", "the printed file")
            Assert.Equal(printed, form.txtFiles.Text)
            Assert.True(File.Exists(Path.Combine(Application.StartupPath, "JRdotNET.fmf")))
            form.cbDevice.PerformClick()
            form.txtNumber.Text = "5550100"
            SendAndWait()
        Finally
            ' JRdotNET.fmf sits outside Root, so Dispose's folder delete would not remove it.
            File.Delete(Path.Combine(Application.StartupPath, "JRdotNET.fmf"))
        End Try
        Dim sent As String = Fax("5550100")
        Assert.Equal(2, Pages(sent))
        Assert.Contains("printed two", sent)
    End Sub

    <Fact>
    Public Sub ListenReceivesAndStopEndsListening()
        form.cbDevice.PerformClick()
        form.cbListen.PerformClick()
        Assert.Equal("S&top", form.cbListen.Text)
        Assert.Equal(_DEVICE_STAT.DEV_LISTENING, form.AxFaxmanJr1.Status)
        Dim caller As String = Path.Combine(Line, "incoming", "call.txt")
        ' A file placed in the line's incoming folder is an incoming call; it is gone once it has
        ' been taken.
        File.WriteAllText(caller, "hello" & vbFormFeed & "world")
        ' Waiting for DEV_LISTENING as well shows that receiving one fax does not end listening.
        Until(Function() Directory.GetFiles(Root, "*.fmf").Length = 1 AndAlso form.AxFaxmanJr1.Status = _DEVICE_STAT.DEV_LISTENING, "the received fax")
        Assert.Equal(2, Pages(File.ReadAllText(Directory.GetFiles(Root, "*.fmf")(0))))
        Assert.False(File.Exists(caller))
        form.cbListen.PerformClick()
        Assert.Equal("&Listen", form.cbListen.Text)
        Assert.Equal(_DEVICE_STAT.DEV_READY, form.AxFaxmanJr1.Status)
        Assert.StartsWith("**** Listening ****" & vbCrLf, form.txtMsg.Text)
        ' Each listen session writes a banner when it starts and another when it stops.
        Assert.EndsWith("**** Stopped Listening ****" & vbCrLf, form.txtMsg.Text)
    End Sub
End Class
