Imports System.IO
Imports System.Reflection
Imports SolveDex
Imports Xunit

' SolveDex's jobs: its program against a web server of the test's own, frmSERVER against the stand-in.
Public Class SolveDexTests
    ' Every file that DownloadList lists, by its path on the server, with its name as its text.
    Private Shared Function EveryListedFile() As Dictionary(Of String, String)
        Using list As New DownloadList
            ' dnList is private, so the queue of URLs is read through reflection. The list itself
            ' is disposed once the queue has been read.
            Dim urls As Queue(Of String) = CType(GetType(DownloadList).GetField("dnList", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(list), Queue(Of String))
            ' Worked example: a URL ending /JOINERP/AFORGE.CONTROLS.DLL.ZIP maps that path to the
            ' text "AFORGE.CONTROLS.DLL.ZIP", its last segment.
            Return urls.ToDictionary(Function(url) New Uri(url).AbsolutePath, Function(url) New Uri(url).Segments.Last())
        End Using
    End Function

    ' A working folder of the test's own; the install folder C:\Ralvatro\PELVIVAN is C:/Ralvatro/PELVIVAN in it.
    Private Shared Function NewWorkFolder() As String
        Dim work As String = Path.Combine(Path.GetTempPath(), "solvedex" & Guid.NewGuid().ToString("N").Substring(0, 8))
        ' Path.Combine with "C:" makes a plain folder literally named "C:" under the work folder.
        Directory.CreateDirectory(Path.Combine(work, "C:", "Ralvatro", "PELVIVAN"))
        Return work
    End Function

    <Fact>
    Public Sub S1_DownloadsEachListedFileIntoTheInstallFolder()
        Dim work As String = NewWorkFolder()
        Dim folder As String = Path.Combine(work, "C:", "Ralvatro", "PELVIVAN")
        Dim served As Dictionary(Of String, String) = EveryListedFile()
        Using web As New WebServer(7788, served)
            ' SolveDex.exe runs under mono in a process of its own, with work as its working
            ' directory.
            Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolveDex.exe") & """") With {
                .UseShellExecute = False, .WorkingDirectory = work})
            ' Polls up to 600 times at 100 ms, about 60 seconds. TABORDER.DLL counts as done once
            ' its length equals that of its served text, "TABORDER.DLL.ZIP", which is 16 bytes.
            Dim last As New FileInfo(Path.Combine(folder, "TABORDER.DLL"))
            For i As Integer = 1 To 600
                last.Refresh()
                If last.Exists AndAlso last.Length = "TABORDER.DLL.ZIP".Length Then Exit For
                Threading.Thread.Sleep(100)
            Next
            ' The program is killed once the wait ends, whether or not the file arrived.
            program.Kill()
        End Using
        For Each name As String In served.Values
            ' Worked example: the text "TABORDER.DLL.ZIP" must be found in the file TABORDER.DLL,
            ' the served name without its last extension.
            Assert.Equal(name, File.ReadAllText(Path.Combine(folder, Path.GetFileNameWithoutExtension(name))))
        Next
    End Sub

    <Fact>
    Public Sub S1_AFailedFileIsReportedAndEndsTheDownloads()
        Dim work As String = NewWorkFolder()
        Dim served As Dictionary(Of String, String) = EveryListedFile()
        ' Dropping one entry makes the server answer 404 for that file.
        served.Remove("/JOINERP/AFORGE.CONTROLS.DLL.ZIP")
        Dim caption As String
        Dim before As String = Environment.CurrentDirectory
        ' DownloadList runs inside this process here, so the working directory is switched to
        ' work. Finally restores it, so later tests keep the original.
        Environment.CurrentDirectory = work
        Try
            Using web As New WebServer(7788, served), list As New DownloadList
                ' Show starts the downloads. Fifty rounds of DoEvents with 100 ms sleeps, about 5
                ' seconds, let them run and let the timer close the error box.
                caption = AnswerMessageBox(Sub()
                                               list.Show()
                                               For i As Integer = 1 To 50
                                                   Application.DoEvents()
                                                   Threading.Thread.Sleep(100)
                                               Next
                                           End Sub)
            End Using
        Finally
            Environment.CurrentDirectory = before
        End Try
        Assert.Equal("Download error", caption)
        ' Once the failure ends the downloads, no AFORGE.DLL may appear in the install folder.
        Assert.False(File.Exists(Path.Combine(work, "C:", "Ralvatro", "PELVIVAN", "AFORGE.DLL")))
    End Sub

    Private Shared Function FilledDialog(ByVal password As String) As frmSERVER
        Dim dialog As New frmSERVER
        dialog.Show()
        ' The server, DB and ID stay as the dialog fills them: the server from the setting DBServer.
        dialog.txt_DBPORT.Text = "1433"
        dialog.txt_DBPWD.Text = password
        Return dialog
    End Function

    <Fact>
    Public Sub S2_OkConnectsAndReturnsOk()
        Dim dialog As frmSERVER = FilledDialog("jsa1234")
        ' A null caption means no message box showed, which is what a successful OK looks like.
        Assert.Null(AnswerMessageBox(Sub() dialog.btnOK.PerformClick()))
        Assert.Equal(DialogResult.OK, dialog.DialogResult)
        Assert.True(dialog.IsDisposed)
        ' The port typed into the dialog ends up in the shared x1stDBPORT.
        Assert.Equal("1433", x1stDBPORT)
    End Sub

    <Fact>
    Public Sub S2_AWrongLoginShowsTheFailureAndStays()
        Using dialog As frmSERVER = FilledDialog("wrong")
            ' A wrong password shows a box, and the dialog stays open and undisposed, with
            ' DialogResult still None.
            Assert.NotNull(AnswerMessageBox(Sub() dialog.btnOK.PerformClick()))
            Assert.False(dialog.IsDisposed)
            Assert.Equal(DialogResult.None, dialog.DialogResult)
        End Using
    End Sub
End Class
