<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Each test gets two modems (port 1: classes 1 and 2; port 3: class 2.0), its own line and print
''' queue, and a folder of its own as the current folder, where the program writes its logs.
''' </summary>
Public MustInherit Class FaxTest
    Implements IDisposable

    Protected ReadOnly Root, Line, Spool As String
    Private ReadOnly forms As New List(Of Form)

    Protected Sub New()
        Root = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "faxtest-" & Guid.NewGuid().ToString("N"))).FullName
        Line = Directory.CreateDirectory(Path.Combine(Root, "line", "incoming")).Parent.FullName
        Spool = Directory.CreateDirectory(Path.Combine(Root, "spool")).FullName
        Environment.SetEnvironmentVariable("FAXMODEMS", "1:1,2 3:2.0")
        Environment.SetEnvironmentVariable("FAXLINE", Line)
        Environment.SetEnvironmentVariable("FAXSPOOL", Spool)
        Directory.SetCurrentDirectory(Root)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        For Each f As Form In forms
            f.Dispose()
        Next
        Directory.SetCurrentDirectory(Path.GetTempPath())
        Directory.Delete(Root, True)
    End Sub

    Protected Function Show(Of T As Form)(f As T) As T
        forms.Add(f)
        f.Show()
        Application.DoEvents()
        Return f
    End Function

    ''' <summary>
    ''' A file of the test's folder; text pages are split by form feeds.
    ''' </summary>
    Protected Function MakeFile(name As String, Optional text As String = "") As String
        Dim filePath As String = Path.Combine(Root, name)
        File.WriteAllText(filePath, text)
        Return filePath
    End Function

    ''' <summary>
    ''' The one fax that went out to number, as the line holds it.
    ''' </summary>
    Protected Function Fax(number As String) As String
        Dim folder As String = Path.Combine(Line, number)
        If Not Directory.Exists(folder) Then Return ""
        Return File.ReadAllText(Directory.GetFiles(folder).Single())
    End Function

    Protected Shared Function Pages(document As String) As Integer
        Return document.Count(Function(c) c = vbFormFeed)
    End Function

    ''' <summary>
    ''' Pumps the form's messages until done holds; the stand-ins work on the UI thread.
    ''' </summary>
    Public Shared Sub Until(done As Func(Of Boolean), what As String)
        Dim finish As Date = Date.Now.AddSeconds(20)
        While Not done()
            Assert.True(Date.Now < finish, "timed out waiting for " & what)
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Shared Sub Wait(ms As Integer)
        Dim finish As Date = Date.Now.AddMilliseconds(ms)
        While Date.Now < finish
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        End While
    End Sub

    Public Shared Function GetField(Of T)(o As Object, name As String) As T
        Dim type As Type = o.GetType()
        Do
            Dim field = type.GetField(name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
            If field IsNot Nothing Then Return CType(field.GetValue(o), T)
            type = type.BaseType
        Loop
    End Function

    ''' <summary>
    ''' Hands each modal dialog to act, from a timer that runs inside its modal loop, until act
    ''' says it was the one.
    ''' </summary>
    Public Shared Sub OnModal(act As Func(Of Form, Boolean))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick, Sub()
                                   Dim modal As Form = Application.OpenForms.Cast(Of Form)().Where(Function(f) f.Visible AndAlso f.Modal).LastOrDefault()
                                   If modal IsNot Nothing AndAlso act(modal) Then timer.Dispose()
                               End Sub
        timer.Start()
    End Sub

    ''' <summary>
    ''' Answers the next message box; its text comes back in the list.
    ''' </summary>
    Public Shared Function CloseMessageBox() As List(Of String)
        Dim box As New List(Of String)
        OnModal(Function(f)
                    box.Add(GetField(Of String)(f, "msgbox_text"))
                    f.Close()
                    Return True
                End Function)
        Return box
    End Function

    ''' <summary>
    ''' Types path into the file dialog's name box when it shows, and opens it from its folder.
    ''' </summary>
    Public Shared Sub ChooseFile(dialog As FileDialog, filePath As String)
        dialog.InitialDirectory = Path.GetDirectoryName(filePath)
        OnModal(Function(f)
                    GetField(Of ComboBox)(dialog, "fileNameComboBox").Text = filePath
                    GetField(Of Button)(dialog, "openSaveButton").PerformClick()
                    Return True
                End Function)
    End Sub
End Class
