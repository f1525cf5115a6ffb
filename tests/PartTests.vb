Imports System.Reflection
Imports Xunit
Imports 인자받아실행하기

' 001's jobs through Form1 as the program builds it; this test process's own arguments 1 to 6 are those
' that its Load lists, and the tests then point the six arguments at the stand-in's site database.
Public Class PartTests
    ''' <summary>
    ''' Show raises Load, so the returned form has already listed its arguments and started its
    ''' timer.
    ''' </summary>
    Private Shared Function LoadedForm() As Form1
        Dim form As New Form1
        form.Show()
        Return form
    End Function

    ' A user of the test's own in the site database, named by the six arguments as MideRa names it.
    Private Shared Sub UseSiteUser(ByVal loginPC As String)
        tArg1 = "127.0.0.1"
        tArg2 = "J_ERP_SITE"
        tArg3 = "jsa"
        tArg4 = "jsa1234"
        ' A fresh user ID ("p" plus eight hex characters) makes this test's rows in A_USER_INFO
        ' and A_USER_LOGIN_HISTORY its own, so the row counts start at zero.
        tArg5 = "p" & Guid.NewGuid().ToString("N").Substring(0, 8)
        ' The second value fills LoginPC. The double-login check compares it with this computer's
        ' name.
        Sql("J_ERP_SITE", "insert into A_USER_INFO values (@p0, 'pw', @p1)", tArg5, loginPC)
    End Sub

    Private Shared Sub TickDoubleCheck(ByVal form As Form1)
        ' The tick handler is private. Invoking it directly runs one double-login check now,
        ' instead of waiting out the 60000 ms interval.
        GetType(Form1).GetMethod("TimerDoubleCheck_Tick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(form, {form.TimerDoubleCheck, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub P2_ListsTheSixArgumentsAndStartsTheDoubleLoginTimer()
        Dim args As String() = Environment.GetCommandLineArgs()
        Using form As Form1 = LoadedForm()
            For i As Integer = 1 To 6
                Assert.Equal("아규먼트 " & i & "  :  " & args(i), form.TextBox1.Lines(i - 1))
            Next
            Assert.True(form.TimerDoubleCheck.Enabled)
            Assert.Equal(60000, form.TimerDoubleCheck.Interval)
        End Using
    End Sub

    <Fact>
    Public Sub P3_ListsEveryProcessSortedByNameAfterClearingTheSheet()
        Using form As Form1 = LoadedForm()
            ' A value planted at row 199, column 2 must be gone after Button2, which shows the
            ' sheet is cleared before it is refilled.
            form.vs1.ActiveSheet.SetText(199, 2, "old")
            form.Button2.PerformClick()
            Dim names As New List(Of String)
            For row As Integer = 0 To form.vs1.ActiveSheet.RowCount - 1
                ' Empty name cells, in rows past the listed processes, are skipped, so names holds
                ' only listed processes.
                If form.vs1.ActiveSheet.GetText(row, 0) <> "" Then names.Add(form.vs1.ActiveSheet.GetText(row, 0))
                ' The row whose ID column holds this process's ID must show this process's name in
                ' column 0.
                If form.vs1.ActiveSheet.GetText(row, 1) = Process.GetCurrentProcess().Id.ToString() Then
                    Assert.Equal(Process.GetCurrentProcess().ProcessName, form.vs1.ActiveSheet.GetText(row, 0))
                End If
            Next
            Assert.Contains(Process.GetCurrentProcess().ProcessName, names)
            ' The list must equal a copy of itself ordered case-insensitively in the current
            ' culture.
            Assert.Equal(names.OrderBy(Function(n) n, StringComparer.CurrentCultureIgnoreCase), names)
            Assert.Equal("", form.vs1.ActiveSheet.GetText(199, 2))
        End Using
    End Sub

    <Fact>
    Public Sub P3_ListsEveryProcessWhenThereAreMoreThanTheSheetsRows()
        Dim sleepers As New List(Of Process)
        ' 201 extra processes, on top of those already running, give more processes than the
        ' sheet's rows. Every one of them must still get a row.
        For i As Integer = 1 To 201
            sleepers.Add(Process.Start("sleep", "600"))
        Next
        Try
            Using form As Form1 = LoadedForm()
                form.Button2.PerformClick()
                Dim ids As New List(Of String)
                For row As Integer = 0 To form.vs1.ActiveSheet.RowCount - 1
                    ids.Add(form.vs1.ActiveSheet.GetText(row, 1))
                Next
                For Each p As Process In sleepers
                    Assert.Contains(p.Id.ToString(), ids)
                Next
            End Using
        Finally
            ' Finally kills the sleepers even when an assertion fails; otherwise each "sleep 600"
            ' would run for ten minutes.
            For Each p As Process In sleepers
                p.Kill()
            Next
        End Try
    End Sub

    <Fact>
    Public Sub P4_AClickedRowPutsTheNameItShowsInLabProcess()
        Using form As Form1 = LoadedForm()
            form.Button2.PerformClick()
            Dim grid As DataGridView = CType(form.vs1.Controls(0), DataGridView)
            ' OnCellClick is protected, so it is invoked through reflection.
            ' DataGridViewCellEventArgs takes the column first, so this is a click on column 1
            ' (the ID) of row 2.
            GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(grid, {New DataGridViewCellEventArgs(1, 2)})
            Assert.NotEqual("", form.labProcess.Text)
            ' labProcess must show the name from column 0 of the clicked row, not the clicked ID
            ' cell.
            Assert.Equal(grid.Rows(2).Cells(0).Value, form.labProcess.Text)
        End Using
    End Sub

    <Fact>
    Public Sub P5_KillsEveryProcessWithTheName()
        ' /bin/sleep is copied under the name p5sleeper, so only these processes carry that name
        ' and the kill reaches no others.
        Dim sleeper As String = IO.Path.Combine(IO.Path.GetTempPath(), "p5sleeper")
        Process.Start("cp", "/bin/sleep " & sleeper).WaitForExit()
        ' Two processes with the same name check that all of them are ended, not just the first.
        Dim started As Process() = {Process.Start(sleeper, "600"), Process.Start(sleeper, "600")}
        Using form As Form1 = LoadedForm()
            form.labProcess.Text = "p5sleeper"
            form.Button3.PerformClick()
        End Using
        For Each p As Process In started
            ' Each process must exit within 10 seconds of Button3.
            Assert.True(p.WaitForExit(10000))
        Next
    End Sub

    <Fact>
    Public Sub P7_ThisComputerIsNormalAndTheTimerGoesOn()
        Using form As Form1 = LoadedForm()
            UseSiteUser(SystemInformation.ComputerName)
            TickDoubleCheck(form)
            ' For a LoginPC equal to this computer's name, the check leaves "정상" in
            ' xDoubleLoginString.
            Assert.Equal("정상", xDoubleLoginString)
            Assert.True(form.TimerDoubleCheck.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub P7_AnotherComputerIsADoubleLogin()
        UseSiteUser("OTHER-PC")
        Dim found As Boolean
        ' When LoginPC names another machine, CheckDoubleLogin returns True. It shows a box
        ' captioned "Double Login error" and puts the other PC's name in brackets into
        ' xDoubleLoginString.
        Assert.Equal("Double Login error", AnswerMessageBox(Sub() found = CheckDoubleLogin()))
        Assert.True(found)
        Assert.Equal("이중로그인[OTHER-PC]", xDoubleLoginString)
    End Sub

    <Fact>
    Public Sub P7_AnUnknownDatabaseLeavesTheTimerOn()
        Using form As Form1 = LoadedForm()
            UseSiteUser(SystemInformation.ComputerName)
            ' A database that does not exist makes the check's query fail, and the timer must
            ' still be enabled afterwards.
            tArg2 = "NO_SUCH_DB"
            TickDoubleCheck(form)
            Assert.True(form.TimerDoubleCheck.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub P8_ClosingTheWindowWritesOneLogoutRow()
        ' There is no Using block here: Close runs the form's closing work, which is what this
        ' test checks.
        Dim form As Form1 = LoadedForm()
        UseSiteUser(SystemInformation.ComputerName)
        ' One tick runs the check first. The logout kind then reads "LogOut " followed by the
        ' check's result, "정상" for this computer.
        TickDoubleCheck(form)
        form.Close()
        Dim rows As DataTable = Sql("J_ERP_SITE", "select * from A_USER_LOGIN_HISTORY where UserID = @p0", tArg5)
        Assert.Equal(1, rows.Rows.Count)
        Assert.Equal("LogOut 정상", rows.Rows(0)("LoginKind"))
        Assert.Equal(SystemInformation.ComputerName, rows.Rows(0)("LoginPC"))
    End Sub

    <Fact>
    Public Sub P8_Button1WritesTheLogoutRowInTheSitesLocaleBeforeItEnds()
        UseSiteUser(SystemInformation.ComputerName)
        ' Join separates with spaces, giving six arguments. LoginDriver therefore takes its Form1
        ' branch and clicks Button1 in a new process with LANG set to ko_KR.UTF-8.
        RunDriver(Join({tArg1, tArg2, tArg3, tArg4, tArg5, "pw"}))
        Dim rows As DataTable = Sql("J_ERP_SITE", "select LoginKind, datetime(LoginTime) from A_USER_LOGIN_HISTORY where UserID = @p0", tArg5)
        Assert.Equal(1, rows.Rows.Count)
        ' Without a tick before Button1, the kind is "LogOut " with nothing after it, unlike the
        ' close in the test above.
        Assert.Equal("LogOut ", rows.Rows(0)(0))
        Assert.NotEqual(DBNull.Value, rows.Rows(0)(1))
    End Sub
End Class
