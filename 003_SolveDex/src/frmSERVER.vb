''' <summary>
''' Copies the typed server, database, port, login and password into the shared x1st fields, then
''' checks them by opening and closing a SQL Server connection, returning OK only when that
''' succeeds; cancelling blanks those fields and returns Cancel.
''' </summary>
Public Class frmSERVER
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        x1stServer = Me.txt_SERVER.Text
        x1stDB = Me.txt_DBNAME.Text
        x1stDBPORT = Me.txt_DBPORT.Text
        x1stID = Me.txt_DBID.Text
        x1stPW = Me.txt_DBPWD.Text
        Dim cDbConn As SqlClient.SqlConnection

        ''SQLSERVER CONNECT CHECK

        ' The builder quotes each value, so a ; or = in one stays inside it.
        Dim csb As New SqlClient.SqlConnectionStringBuilder
        ' The comma form names an explicit TCP port, so "db01" and "1433" give "db01,1433".
        csb.DataSource = x1stServer & "," & x1stDBPORT
        csb.InitialCatalog = x1stDB
        csb.UserID = x1stID
        csb.Password = x1stPW
        ' Two seconds bound how long the click blocks on an unreachable server.
        csb.ConnectTimeout = 2

        Try
            cDbConn = New SqlClient.SqlConnection(csb.ConnectionString)
            cDbConn.Open()
            cDbConn.Close()
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
            Me.Dispose()
        Catch ex As Exception
            ' On failure the form stays open and the shared fields keep the typed values, so the
            ' user can correct them and retry.
            MessageBox.Show("서버 수동 연결이 실패했습니다. 가나다소프트로 연락 부탁드립니다.")
        End Try

    End Sub

    Private Sub btnCANCLE_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCANCLE.Click
        ' Clearing the fields keeps no unverified settings after cancel.
        x1stServer = ""
        x1stDB = ""
        x1stDBPORT = ""
        x1stID = ""
        x1stPW = ""
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
        Me.Dispose()
    End Sub
End Class
