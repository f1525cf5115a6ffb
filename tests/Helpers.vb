Imports System.Data.SqlClient
Imports System.Net
Imports Xunit

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' The program side of the tests of what ends its process with End: frmLOGIN's Login (M3, M4), run here
' beside the 1stinfo.xml that they wrote with the test user's password, and, given 001's six arguments,
' 001's Button1 (P8).
Module LoginDriver
    Sub Main(ByVal args As String())
        If args.Length = 6 Then
            Dim form As New 인자받아실행하기.Form1
            form.Show()
            form.Button1.PerformClick()
        Else
            Dim login As New MideRa.frmLOGIN
            login.Show()
            login.txtPW.Text = "123123"
            login.Button1.PerformClick()
        End If
    End Sub
End Module

Friend Module Helpers
    ' Runs SQL, its values as @p0, @p1 ..., on a database of the SQL Server stand-in that .ci/start starts.
    Friend Function Sql(ByVal db As String, ByVal text As String, ByVal ParamArray values() As Object) As DataTable
        Using cnn As New SqlConnection("Server=127.0.0.1;Database=" & db & ";UID=jsa;PWD=jsa1234;")
            cnn.Open()
            Dim cm As New SqlCommand(text, cnn)
            For i As Integer = 0 To values.Length - 1
                cm.Parameters.AddWithValue("@p" & i, values(i))
            Next
            Dim dt As New DataTable
            dt.Load(cm.ExecuteReader())
            Return dt
        End Using
    End Function

    ' Runs LoginDriver (mono Tests.exe) with the arguments, in a process of its own and in the sites' Korean locale.
    Friend Sub RunDriver(ByVal arguments As String)
        Dim start As New ProcessStartInfo("mono", """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Tests.exe") & """ " & arguments) With {.UseShellExecute = False}
        start.EnvironmentVariables("LANG") = "ko_KR.UTF-8"
        Dim driver As Process = Process.Start(start)
        If Not driver.WaitForExit(60000) Then driver.Kill()
        Assert.Equal(0, driver.ExitCode)
    End Sub

    ' Closes the message box that the work shows and gives back its caption; Nothing when none showed.
    Friend Function AnswerMessageBox(ByVal work As Action) As String
        Dim caption As String = Nothing
        Using timer As New Timer With {.Interval = 200}
            AddHandler timer.Tick, Sub()
                                       For Each box As Form In Application.OpenForms
                                           If box.Modal Then
                                               caption = box.Text
                                               box.Close()
                                               Exit For
                                           End If
                                       Next
                                   End Sub
            timer.Start()
            work()
        End Using
        Return caption
    End Function

    ' A web server of the test's own on 127.0.0.1: the given paths and their text, 404 for the rest.
    Friend Class WebServer
        Implements IDisposable

        Private ReadOnly listener As New HttpListener

        Public Sub New(ByVal port As Integer, ByVal files As Dictionary(Of String, String))
            listener.Prefixes.Add("http://127.0.0.1:" & port & "/")
            listener.Start()
            Dim thread As New Threading.Thread(Sub() Serve(files)) With {.IsBackground = True}
            thread.Start()
        End Sub

        Private Sub Serve(ByVal files As Dictionary(Of String, String))
            Try
                Do
                    Dim context As HttpListenerContext = listener.GetContext()
                    Dim text As String = Nothing
                    If files.TryGetValue(context.Request.Url.AbsolutePath, text) Then
                        Dim bytes As Byte() = System.Text.Encoding.UTF8.GetBytes(text)
                        context.Response.ContentLength64 = bytes.Length
                        context.Response.OutputStream.Write(bytes, 0, bytes.Length)
                    Else
                        context.Response.StatusCode = 404
                    End If
                    context.Response.Close()
                Loop
            Catch ex As Exception
            End Try
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            listener.Close()
        End Sub
    End Class
End Module
