Module MOD_HELP
    Public hReturnStr As String

    ' Waits for tSec seconds while the open windows keep handling their messages.
    Public Sub Delay(ByVal tSec As Double)
        Dim tEnd As Date = Now.AddSeconds(tSec)
        Do While Now < tEnd
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub

    ' 1stinfo.xml keeps its ID and password as Base64 of their UTF-8 bytes.
    Public Function MakeENC(ByVal tStr As String) As String
        Return Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(tStr & ""))
    End Function

    Public Function MakeDEC(ByVal tStr As String) As String
        Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(tStr))
    End Function
End Module
