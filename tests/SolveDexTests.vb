Imports System.IO
Imports SolveDex
Imports Xunit

' SolveDex's jobs: its program against a web server of the test's own, frmSERVER against the stand-in.
Public Class SolveDexTests
    <Fact>
    Public Sub S1_DownloadsEachServedFileIntoTheInstallFolder()
        Dim work As String = Path.Combine(Path.GetTempPath(), "solvedex" & Guid.NewGuid().ToString("N").Substring(0, 8))
        Dim folder As String = Path.Combine(work, "C:", "Ralvatro", "PELVIVAN")
        Directory.CreateDirectory(folder)
        Dim served As New Dictionary(Of String, String) From {
            {"/JOINERP/AFORGE.DLL.ZIP", "first"}, {"/JOINERP/MIDERA.EXE.ZIP", "middle"}, {"/JOINERP/TABORDER.DLL.ZIP", "last"}}
        Using web As New WebServer(7788, served)
            Dim program As Process = Process.Start(New ProcessStartInfo("mono", """" & Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SolveDex.exe") & """") With {
                .UseShellExecute = False, .WorkingDirectory = work})
            Dim last As New FileInfo(Path.Combine(folder, "TABORDER.DLL"))
            For i As Integer = 1 To 600
                last.Refresh()
                If last.Exists AndAlso last.Length = 4 Then Exit For
                Threading.Thread.Sleep(100)
            Next
            program.Kill()
        End Using
        Assert.Equal("first", File.ReadAllText(Path.Combine(folder, "AFORGE.DLL")))
        Assert.Equal("middle", File.ReadAllText(Path.Combine(folder, "MIDERA.EXE")))
        Assert.Equal("last", File.ReadAllText(Path.Combine(folder, "TABORDER.DLL")))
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
        Assert.Null(AnswerMessageBox(Sub() dialog.btnOK.PerformClick()))
        Assert.Equal(DialogResult.OK, dialog.DialogResult)
        Assert.True(dialog.IsDisposed)
        Assert.Equal("1433", x1stDBPORT)
    End Sub

    <Fact>
    Public Sub S2_AWrongLoginShowsTheFailureAndStays()
        Using dialog As frmSERVER = FilledDialog("wrong")
            Assert.NotNull(AnswerMessageBox(Sub() dialog.btnOK.PerformClick()))
            Assert.False(dialog.IsDisposed)
            Assert.Equal(DialogResult.None, dialog.DialogResult)
        End Using
    End Sub
End Class
