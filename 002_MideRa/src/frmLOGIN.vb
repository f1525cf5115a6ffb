Imports System.Data.OleDb
Imports System.Data.SqlClient


Public Class frmLOGIN
    ''' <summary>
    ''' Counts login attempts that reach the attempt check, for as long as the form lives. Clicks 1
    ''' to 3 each run Readinfo. On the fourth click the program ends before credentials are checked,
    ''' so at most three checks happen.
    ''' </summary>
    Dim xcnt As Int16

    Private Sub frmLOGIN_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' Calls the shared Delay helper each time the form is activated.
        Call Delay(0.5)

    End Sub

    Private Sub frmLOGIN_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub

    ''' <summary>
    ''' Ctrl+F12 opens the server dialog modally. After it closes, the saved first-login info is
    ''' read again and the site, user and connection fields are refilled from it.
    ''' </summary>
    Private Sub frmLOGIN_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.Control = True Then
            If e.KeyCode = Keys.F12 Then

                frmSERVER.ShowDialog()

                Call Read1stInfoXML()
                txtSiteID.Text = x1stCompanyID
                txtUserID.Text = x1stUSERID
                ComboBox1.Text = x1stCONTYPE
                txtUserID.SelectAll()
                txtUserID.Focus()
            End If

        End If
    End Sub


    Private Sub frmLOGIN_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Me.KeyPress

    End Sub

    ''' <summary>
    ''' Shows logo.jpg as the background only when it exists in the startup folder, then fills the
    ''' fields from the saved first-login info.
    ''' </summary>
    Private Sub frmLOGIN_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' XML file 에서 id를 read하여 form 에 표시


        If System.IO.File.Exists(Application.StartupPath & "\logo.jpg") = True Then
            Me.BackgroundImage = Image.FromFile(IO.Path.Combine(Application.StartupPath, "logo.jpg"))
        End If

        ' Kept in a shared variable because the login click writes it into LOGINPC and the history
        ' row.
        xMyPCName = SystemInformation.ComputerName

        Call Read1stInfoXML()
        txtSiteID.Text = x1stCompanyID
        txtUserID.Text = x1stUSERID
        ComboBox1.Text = x1stCONTYPE

    End Sub
    ''' <summary>
    ''' Looks up the site row, then the user row, and copies their columns into shared variables for
    ''' Button1_Click. It returns True only when both lookups find a row. Each Exit Function leaves
    ''' the default False.
    ''' </summary>
    Private Function Readinfo() As Boolean


        xUserSite = txtSiteID.Text
        xUserID = txtUserID.Text
        xUserPW = txtPW.Text

        ' Single quotes are doubled, so a site ID like O'Neil becomes O''Neil inside the SQL
        ' literal.
        DT00 = CustomSelectQuery("select * from a_1st_info where siteid = '" & Replace(xUserSite, "'", "''") & "' ")

        If DT00.Rows.Count = 0 Then
            MsgBox("해당 코드가 없습니다. 등록후 사용하세요. ", MsgBoxStyle.OkOnly, "JoinTrade Login")
            DT00.Dispose()
            DT00 = Nothing

            Exit Function

        End If

        ' Only the first matching row is used, even if the site ID appears more than once.
        xSiteServer = DT00.Rows(0).Item("dbSERVER").ToString
        xSiteDB = DT00.Rows(0).Item("dbNAME").ToString
        xSiteID = DT00.Rows(0).Item("dbID").ToString
        xSitePW = DT00.Rows(0).Item("dbPW").ToString
        xRunPg = DT00.Rows(0).Item("runpg").ToString
        xRunFolder = DT00.Rows(0).Item("RunFolder").ToString
        ' 프로그램 버전 and file 명
        xPgVer = DT00.Rows(0).Item("pgver").ToString
        xLoginEXE = DT00.Rows(0).Item("loginexe").ToString

        ' 사용자 정보 read

        DT00 = CustomSelectQuery2("select * from A_USER_INFO where userid = '" & Replace(xUserID, "'", "''") & "' and userpw = '" & Replace(xUserPW, "'", "''") & "' ")

        ' Both the user ID and the password must match the same row.
        If DT00.Rows.Count = 0 Then
            MsgBox("일치하는 사용자정보가 없습니다. (아이디 암호를 확인하세요!) ", MsgBoxStyle.OkOnly, "JoinTrade Login")
            DT00.Dispose()
            DT00 = Nothing
            Exit Function

        End If
        xLoginPC = DT00.Rows(0).Item("LOGINPC").ToString

        ' 사용중이면

        If Trim(xLoginPC) = "" Then
        ElseIf Trim(xLoginPC) = Trim(xMyPCName) Then
        End If


        Return True

    End Function

    ''' <summary>
    ''' Order matters here. First the fields are saved into shared variables and the server is
    ''' chosen. Then the attempt is counted and the credentials are verified. Only after that are
    ''' settings saved, a shortcut made, the version checked and the program launched. Finally the
    ''' login is recorded and the application ends.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click
        Dim oShellReturnValue As Double
        Dim brs As Boolean
        Dim LINKNAME As String
        Dim FOLDERNAME As String
        Dim CURRENTDIR As String
        Dim TARGETDIR As String



        x1stCompanyID = txtSiteID.Text

        x1stUSERID = txtUserID.Text

        x1stCONTYPE = ComboBox1.Text

        ' For the external connection, the current server is stored in x1stServerOLD only if
        ' nothing is stored there yet. The server is then replaced with the remoteip found for
        ' x1stCompanyIDout. Any other choice puts the stored server back.
        If x1stCONTYPE = "외부연결" Then
            If x1stServerOLD = "" Then x1stServerOLD = x1stServer

            DT00 = CustomSelectQueryJoinServer("select * from CompanyInfo where cid = '" & x1stCompanyIDout & "' ")
            If DT00.Rows.Count = 0 Then
                MsgBox("외부연결을 위한 조인피아서버로 연결 할 수 없습니다. 관리자에게 문의하세요. ", MsgBoxStyle.OkOnly, "JoinTrade Login")
                DT00.Dispose()
                DT00 = Nothing
                Exit Sub
            End If

            x1stServer = DT00.Rows(0).Item("remoteip").ToString


        Else
            x1stServer = x1stServerOLD

        End If


        xcnt = xcnt + 1

        If xcnt = 4 Then
            MsgBox("사용자 인증이 3번 실패하였습니다.  프로그램을 종료합니다.", MsgBoxStyle.OkOnly, "JoinTrade Login")
            End
        End If

        brs = Readinfo()


        If brs = True Then
        Else
            Exit Sub

        End If

        ' Settings are written only after a successful check, so a failed login leaves the saved
        ' file unchanged.
        Call CreateXml1stInfo(xRunFolder)


        ' The desktop shortcut is named with a fixed prefix plus the company ID and points at this
        ' executable.
        LINKNAME = "VelviZa_" & x1stCompanyID
        TARGETDIR = System.Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        FOLDERNAME = Application.StartupPath
        CURRENTDIR = Application.ExecutablePath

        brs = CreateShortCut(LINKNAME, TARGETDIR, CURRENTDIR, FOLDERNAME, CURRENTDIR, 0)

        Me.Hide()

        ' ReadOldVerXML supplies oldPgVer. When it differs from the pgver column, the download
        ' dialog runs modally before the launch.
        Call ReadOldVerXML()

        Me.Hide()

        If oldPgVer = xPgVer Then

        Else
            A_ReportDownload.ShowDialog()
        End If


        Call Delay(0.2)
        ' shell start

        Dim ShellCommand As String
        ' The program path and each of the six values are wrapped in quotes, so spaces stay inside
        ' one argument. For example, folder C:\App, program Run.exe and values s,d,i,p,u,w give
        ' "C:\App\Run.exe" "s" "d" "i" "p" "u" "w".
        ShellCommand = """" & IO.Path.Combine(xRunFolder, xRunPg) & """ """ & Join({xSiteServer, xSiteDB, xSiteID, xSitePW, xUserID, xUserPW}, """ """) & """"
        ' Wait is False, so Shell returns right after starting the process without waiting for it.
        oShellReturnValue = Shell(ShellCommand, AppWinStyle.NormalFocus, False, -1)


        Call Delay(0.2)

        ' update loginpc field
        SQL = " Update [A_USER_INFO]  SET [LOGINPC] = '" & xMyPCName & "'  where  [UserID] = '" & Replace(xUserID, "'", "''") & "' "
        ' Records this computer as the user's LOGINPC. The next statement adds a LOGIN history row
        ' whose time uses format "s" (yyyy-MM-ddTHH:mm:ss). End then stops the whole application.
        CustomNonQuery2(SQL)
        SQL = " insert into [A_USER_LOGIN_HISTORY]  "
        SQL = SQL & "            ([UserID]           ,[LoginKind]           ,[LoginPC]           ,[LoginTime])         VALUES ("
        SQL = SQL & " '" & Replace(xUserID, "'", "''") & "'  ,  "
        SQL = SQL & " 'LOGIN'  ,  "
        SQL = SQL & " '" & xMyPCName & "'  ,  "
        SQL = SQL & " '" & Now.ToString("s") & "'  )  "

        CustomNonQuery2(SQL)

        End

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub


    ''' <summary>
    ''' Close alone would only close the form; End also terminates the process.
    ''' </summary>
    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Me.Close()
        End
    End Sub


    ''' <summary>
    ''' Selecting the user ID text lets typing replace it at once.
    ''' </summary>
    Private Sub frmLOGIN_Shown(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Shown
        txtUserID.SelectAll()
        txtUserID.Focus()
    End Sub

    Private Sub LabelControl2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LabelControl2.Click

    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Shows the current time, converted to a string, on each tick.
        labTime.Text = Now

    End Sub
End Class
