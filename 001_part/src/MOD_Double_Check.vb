' Queries and logs the session of the user in tArg5, each function opening its own SqlConnection
' built from tArg1 to tArg4. CheckDoubleLogin compares the user's stored loginpc with this
' computer's name and keeps a status text in xDoubleLoginString; LogOUTWrite appends that text to
' "LogOut " in the history row, so the recorded kind reflects the last check, or is just "LogOut "
' if none ran. Any error jumps to Err_, and both functions then return False.
Imports System.Data.SqlClient

Module MOD_Double_Check
    Public xDoubleLoginString As String

    Public Function CheckDoubleLogin() As Boolean

        On Error GoTo Err_

        Dim dt As DataTable
        dt = New DataTable("CostomSelectQuery")

        Dim cnn As New SqlConnection
        Dim cm As New SqlCommand

        Dim sqlcon As String

        sqlcon = "Server=" & tArg1 & ";"
        sqlcon = sqlcon & "Database=" & tArg2 & ";"
        sqlcon = sqlcon & "UID=" & tArg3 & ";"
        sqlcon = sqlcon & "PWD=" & tArg4 & ";"

        cnn.ConnectionString = sqlcon
        cnn.Open()

        cm.CommandTimeout = 600
        cm.Connection = cnn
        cm.CommandText = "select * from a_user_info where userid = @userid "
        cm.Parameters.AddWithValue("@userid", If(tArg5, ""))
        ' With CloseConnection, closing the reader also closes cnn.
        dt.Load(cm.ExecuteReader(CommandBehavior.CloseConnection))

        ' No row for the user returns False and leaves xDoubleLoginString unchanged.
        If dt.Rows.Count = 0 Then
            dt.Dispose()
            dt = Nothing
            Exit Function
        End If

        Dim xLogin As String

        ' Only the first row is read; a database null becomes an empty string, which never equals
        ' a computer name. Example: loginpc "PC-A" on machine "PC-B" sets "이중로그인[PC-A]", shows the
        ' message and returns True.
        xLogin = dt.Rows(0).Item("loginpc").ToString

        If SystemInformation.ComputerName = xLogin Then
            xDoubleLoginString = "정상"
        Else
            xDoubleLoginString = "이중로그인[" & xLogin & "]"
            MsgBox("다른컴퓨터[" & xLogin & "] 에서 아이디 [" & tArg5 & "] 으로 로그인되어 프로그램을 종료합니다.", MsgBoxStyle.Critical, "Double Login error")
            CheckDoubleLogin = True
            Exit Function
        End If

        cm = Nothing
        cnn = Nothing

        Exit Function
Err_:
        cnn.Close()

    End Function

    Public Function LogOUTWrite() As Boolean

        On Error GoTo Err_

        Dim cnn As New SqlConnection
        Dim cm As New SqlCommand

        Dim sqlcon As String

        If cnn.State = ConnectionState.Open Then cnn.Close()

        sqlcon = "Server=" & tArg1 & ";"
        sqlcon = sqlcon & "Database=" & tArg2 & ";"
        sqlcon = sqlcon & "UID=" & tArg3 & ";"
        sqlcon = sqlcon & "PWD=" & tArg4 & ";"

        cnn.ConnectionString = sqlcon
        cnn.Open()

        cm.CommandTimeout = 600
        cm.Connection = cnn

        Dim strSQL As String

        ' strSQL starts as Nothing, which &= treats as an empty string.
        strSQL &= " insert into [A_USER_LOGIN_HISTORY]  "
        strSQL &= "            ([UserID]" _
                   & "           ,[LoginKind]"
        strSQL &= "           ,[LoginPC]" _
                   & "           ,[LoginTime])" _
                   & "         VALUES (" _
                   & " @UserID  ,  " _
                   & " @LoginKind  ,  " _
                   & " @LoginPC  ,  " _
                   & " @LoginTime  )  "

        cm.CommandText = strSQL
        cm.Parameters.AddWithValue("@UserID", If(tArg5, ""))
        cm.Parameters.AddWithValue("@LoginKind", "LogOut " & xDoubleLoginString)
        cm.Parameters.AddWithValue("@LoginPC", SystemInformation.ComputerName)
        ' LoginTime is sent as text in the sortable form, which reads the same in every culture.
        cm.Parameters.AddWithValue("@LoginTime", Now.ToString("s"))
        cm.ExecuteNonQuery()

        ' 로그오프 임시 입력시

        If cnn.State = ConnectionState.Open Then cnn.Close()

Err_:
        cnn.Close()
        cm = Nothing
        cnn = Nothing


    End Function

End Module
