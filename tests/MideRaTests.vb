Imports System.IO
Imports System.Reflection
Imports MideRa
Imports Xunit

' MideRa's jobs against the stand-in's first (J_ERP_), site (J_ERP_SITE) and join (JOINPIA) databases.
Public Class MideRaTests
    ''' <summary>
    ''' The folder Tests.exe runs from. RunDriver starts LoginDriver from this same base directory,
    ''' so RunLogin writes 1stinfo.xml here for the driver process's Login to read.
    ''' </summary>
    Private Shared ReadOnly DriverFolder As String = AppDomain.CurrentDomain.BaseDirectory

    ''' <summary>
    ''' Points the shared first-server fields at the local SQL Server with the jsa login. These
    ''' fields keep whatever the previous test left in them, so each test that goes through the
    ''' first server calls this first. Tests run one at a time, since parallelization is disabled.
    ''' </summary>
    Private Shared Sub UseFirstServer()
        x1stServer = "127.0.0.1"
        x1stDB = "J_ERP_"
        x1stID = "jsa"
        x1stPW = "jsa1234"
    End Sub

    <Fact>
    Public Sub MakeENC_MakeDEC_ReadBackThe1stInfoIDAndPassword()
        UseFirstServer()
        CreateXml1stInfo(Application.StartupPath)
        Dim file As String = Path.Combine(Application.StartupPath, "1stinfo.xml")
        ' The plain password text must not appear anywhere in the written file.
        Assert.DoesNotContain("jsa1234", IO.File.ReadAllText(file))
        ' Blanking both fields means the values asserted afterwards can only have come from the
        ' file.
        x1stID = ""
        x1stPW = ""
        Read1stInfoXML()
        ' The file is deleted before the asserts, so a failing assert leaves no 1stinfo.xml behind
        ' for later tests that read or write one.
        IO.File.Delete(file)
        Assert.Equal("jsa", x1stID)
        Assert.Equal("jsa1234", x1stPW)
    End Sub

    <Fact>
    Public Sub M1_1stInfoFillsTheFormAndNoPasswordIsBuiltIn()
        UseFirstServer()
        x1stCompanyID = "site1"
        x1stUSERID = "user1"
        CreateXml1stInfo(Application.StartupPath)
        Using login As New frmLOGIN
            ' The form is shown only after the file exists, so its text boxes are filled from this
            ' file's site and user.
            login.Show()
            Assert.Equal("site1", login.txtSiteID.Text)
            Assert.Equal("user1", login.txtUserID.Text)
            Assert.Equal("", login.txtPW.Text)
        End Using
        IO.File.Delete(Path.Combine(Application.StartupPath, "1stinfo.xml"))
    End Sub

    ' Login, run by LoginDriver in a process of its own, for a site and user of the test's own whose
    ' site program is a script that writes down its arguments; gives back the site's run folder.
    Private Shared Function RunLogin(ByVal contype As String, ByVal firstServer As String, ByVal companyOut As String) As String
        ' Eight hex characters from a new GUID form a key. The key names the run folder, the
        ' company row and the user, which keeps each run's folder and rows apart from earlier runs
        ' in the same databases.
        Dim key As String = "login" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Dim runFolder As String = Path.Combine(Path.GetTempPath(), key)
        Directory.CreateDirectory(runFolder)
        ' site.sh writes all of its arguments, space-separated, into args.txt beside itself. This
        ' is how M3 sees what Login passed to the site program.
        File.WriteAllText(Path.Combine(runFolder, "site.sh"), "#!/bin/sh" & vbLf & "echo ""$@"" > ""$(dirname ""$0"")/args.txt""" & vbLf)
        ' Waiting for chmod makes the script executable before Login tries to start it.
        Process.Start("chmod", "+x " & Path.Combine(runFolder, "site.sh")).WaitForExit()
        xRunFolder = runFolder
        xPgVer = "9"
        CreateXmlVer()
        Sql("J_ERP_", "insert into a_1st_info values (@p0, '127.0.0.1', 'J_ERP_SITE', 'jsa', 'jsa1234', 'site.sh', @p1, '9', '')", key, runFolder)
        ' The site user is named by the key and has password 123123, the same text LoginDriver
        ' types into txtPW.
        Sql("J_ERP_SITE", "insert into A_USER_INFO values (@p0, '123123', '')", key)
        UseFirstServer()
        ' firstServer and companyOut let M4 give an unresolvable first server and a company ID to
        ' look up on the join server.
        x1stServer = firstServer
        x1stCompanyIDout = companyOut
        x1stCompanyID = key
        x1stUSERID = key
        x1stCONTYPE = contype
        ' The file is written into DriverFolder rather than Application.StartupPath, because the
        ' driver process is the one that reads it.
        CreateXml1stInfo(DriverFolder)
        ' An empty argument string is fewer than six arguments, so LoginDriver takes its frmLOGIN
        ' branch.
        RunDriver("")
        ' site.sh runs in a process of its own, so this polls for args.txt up to 50 times at 100
        ' ms, about 5 seconds. The folder is returned either way, and the caller's assertions
        ' decide the outcome.
        For i As Integer = 1 To 50
            If File.Exists(Path.Combine(runFolder, "args.txt")) Then Exit For
            Threading.Thread.Sleep(100)
        Next
        Return runFolder
    End Function

    <Fact>
    Public Sub M3_LoginStartsTheSiteProgramAndRecordsTheLogin()
        Dim runFolder As String = RunLogin("내부연결", "127.0.0.1", "")
        Dim key As String = Path.GetFileName(runFolder)
        ' Expected order: server, database, ID and password from the a_1st_info row, then the user
        ' (the key) and the password 123123. Trim drops the newline that echo adds.
        Assert.Equal("127.0.0.1 J_ERP_SITE jsa jsa1234 " & key & " 123123", File.ReadAllText(Path.Combine(runFolder, "args.txt")).Trim())
        Assert.True(File.Exists(Path.Combine(runFolder, "1stinfo.xml")))
        Assert.True(File.Exists(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Desktop), "VelviZa_" & key & ".lnk")))
        Assert.Equal(SystemInformation.ComputerName, Sql("J_ERP_SITE", "select LoginPC from A_USER_INFO where UserID = @p0", key).Rows(0)(0))
        ' Row 0 is read: for a fresh key, the only history rows are the ones this login wrote.
        Dim history As DataRow = Sql("J_ERP_SITE", "select LoginKind, datetime(LoginTime) from A_USER_LOGIN_HISTORY where UserID = @p0", key).Rows(0)
        Assert.Equal("LOGIN", history(0))
        Assert.NotEqual(DBNull.Value, history(1))
    End Sub

    <Fact>
    Public Sub M4_ExternalConnectionTakesTheFirstServerFromTheJoinServer()
        Dim company As String = "c" & Guid.NewGuid().ToString("N").Substring(0, 8)
        Sql("JOINPIA", "insert into CompanyInfo values (@p0, '127.0.0.1')", company)
        Dim runFolder As String = RunLogin("외부연결", "nowhere.invalid", company)
        Dim info As New Xml.XmlDocument
        info.Load(Path.Combine(runFolder, "1stinfo.xml"))
        Assert.Equal("127.0.0.1", info.SelectSingleNode("//FIRSTSERVER").InnerText)
    End Sub

    ' The update list on the first server, and a run folder of the test's own.
    Private Shared Sub UseUpdateList(ByVal upFileName As String)
        UseFirstServer()
        ' Every row is deleted, so the list holds only this test's entry, or nothing when
        ' upFileName is empty.
        Sql("J_ERP_", "delete from A_1st_UpdateList")
        If upFileName <> "" Then Sql("J_ERP_", "insert into A_1st_UpdateList values (@p0, 'TX_', 'TXT', 'http://127.0.0.1:7790', '', 'DOC')", upFileName)
        ' A new folder name is made on each call, so no file from an earlier run is found there.
        xRunFolder = Path.Combine(Path.GetTempPath(), "update" & Guid.NewGuid().ToString("N").Substring(0, 8))
    End Sub

    <Fact>
    Public Sub M5_DownloadsTheUpdateListIntoTheRunFolderAndWritesVerXml()
        UseUpdateList("M5.TX_")
        xPgVer = "2.0"
        Dim window As New A_ReportDownload
        Using web As New WebServer(7790, New Dictionary(Of String, String) From {{"/M5.TX_.ZIP", "update M5"}})
            ' DownStart is not public, so it is invoked on the instance through reflection.
            GetType(A_ReportDownload).GetMethod("DownStart", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(window, Nothing)
        End Using
        Assert.True(window.IsDisposed)
        Assert.Equal("update M5", File.ReadAllText(Path.Combine(xRunFolder, "DOC", "M5.TXT")))
        ' xPgVer was set to "2.0" before the download and must come back from the version file as
        ' oldPgVer.
        ReadOldVerXML()
        Assert.Equal("2.0", oldPgVer)
    End Sub

    <Fact>
    Public Sub M5_FailsOnAnEmptyListAFileMissingOnTheServerOrACopyThatFails()
        ' done starts as True, so the False assertion shows that FileDownLoad really returned
        ' False.
        Dim done As Boolean = True
        ' One window and one server on port 7790 serve all three cases. Only /M5COPY.TX_.ZIP is
        ' served, so MISSING.TX_ gets a 404.
        Using window As New A_ReportDownload, web As New WebServer(7790, New Dictionary(Of String, String) From {{"/M5COPY.TX_.ZIP", "update"}})
            UseUpdateList("")
            ' With an empty list, FileDownLoad shows a message box. A non-null caption proves that
            ' the box showed.
            Assert.NotNull(AnswerMessageBox(Sub() done = window.FileDownLoad()))
            Assert.False(done)
            UseUpdateList("MISSING.TX_")
            Assert.False(window.FileDownLoad())
            ' A folder where the copy into the run folder goes.
            UseUpdateList("M5COPY.TX_")
            ' A directory with the target file's name lets the download succeed but makes the copy
            ' fail.
            Directory.CreateDirectory(Path.Combine(xRunFolder, "DOC", "M5COPY.TXT"))
            Assert.False(window.FileDownLoad())
        End Using
    End Sub

    <Fact>
    Public Sub ASqlErrorReachesTheCaller()
        xSiteServer = "127.0.0.1"
        xSiteDB = "J_ERP_SITE"
        xSiteID = "jsa"
        xSitePW = "jsa1234"
        ' A missing table makes SQL Server raise an error, and the test requires the exception to
        ' reach this caller.
        Assert.Throws(Of SqlClient.SqlException)(Sub() CustomNonQuery2("update NO_SUCH_TABLE set x = 1"))
    End Sub
End Class
