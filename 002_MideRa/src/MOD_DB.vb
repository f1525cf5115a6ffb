Imports System.Data.SqlClient

Module MOD_DB
    Public DT00 As DataTable
    Public SQL As String

    '=========================================================================================================
    ' 처음 서버 (1stinfo.xml 의 서버, DB, ID, PW) 조회
    '=============================
    Public Function CustomSelectQuery(ByVal tSql As String) As DataTable
        ' The connection string is rebuilt from the four x1st globals on every call, so whatever
        ' they hold at that moment picks the server, and a change to them takes effect on the next
        ' query.
        Return SelectQuery(ConnectString(x1stServer, x1stDB, x1stID, x1stPW), tSql)
    End Function

    '=========================================================================================================
    ' 사이트 서버 (a_1st_info 의 dbSERVER, dbNAME, dbID, dbPW) 조회
    '=============================
    Public Function CustomSelectQuery2(ByVal tSql As String) As DataTable
        Return SelectQuery(ConnectString(xSiteServer, xSiteDB, xSiteID, xSitePW), tSql)
    End Function

    '=========================================================================================================
    ' 외부연결 조인서버 조회 : 연결은 설정 JoinServer
    '=============================
    Public Function CustomSelectQueryJoinServer(ByVal tSql As String) As DataTable
        ' Unlike the other two selects, the whole connection string comes from the JoinServer
        ' setting as it stands, so its server and credentials are changed there rather than in
        ' globals.
        Return SelectQuery(My.Settings.JoinServer, tSql)
    End Function

    '=========================================================================================================
    ' 사이트 서버 실행 (update, insert)
    '=============================
    Public Sub CustomNonQuery2(ByVal tSql As String)
        ' Unlike the selects, errors are not caught here: a failed open or statement throws to the
        ' caller. The 600-second timeout lets a long statement run up to ten minutes instead of
        ' SqlCommand's default of 30 seconds.
        Using cnn As New SqlConnection(ConnectString(xSiteServer, xSiteDB, xSiteID, xSitePW))
            cnn.Open()
            Using cm As New SqlCommand(tSql, cnn)
                cm.CommandTimeout = 600
                cm.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' A failed query gives an empty table, so the callers' Rows.Count tells "not found".
    Private Function SelectQuery(ByVal tConn As String, ByVal tSql As String) As DataTable
        Dim dt As New DataTable("CustomSelectQuery")
        Try
            Using da As New SqlDataAdapter(tSql, tConn)
                ' Fill opens and closes the connection itself, and if the SQL returns several
                ' result sets, only the first goes into dt.
                da.Fill(dt)
            End Using
        Catch ex As Exception
        End Try
        Return dt
    End Function

    Private Function ConnectString(ByVal tServer As String, ByVal tDB As String, ByVal tID As String, ByVal tPW As String) As String
        ' The builder escapes values that contain ';' or '='. Integrated Security stays false, so
        ' the user and password are used as a SQL Server login.
        Return (New SqlConnectionStringBuilder With {.DataSource = tServer, .InitialCatalog = tDB, .UserID = tID, .Password = tPW}).ConnectionString
    End Function
End Module
