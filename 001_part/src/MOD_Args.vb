''' <summary>
''' Stops at startup if this program already runs, then publishes the command-line arguments
''' module-wide: tArg1 to tArg4 form the connection string and tArg5 is the user id.
''' </summary>
Module MOD_Args
    Public tArg1 As String
    Public tArg2 As String
    Public tArg3 As String
    Public tArg4 As String
    Public tArg5 As String
    Public tArg6 As String

    Public Args() As String

    Public Function FirstArgsCheck() As Boolean

        ' UBound above 0 means at least two processes share this name, the current one included.
        If UBound(Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName)) > 0 Then
            MsgBox("프로그램이 이미 실행 중입니다. (종료합니다.)", MsgBoxStyle.Critical, "VelviZa Start error")
            End
        End If

        '인자 전역변수 사용
        Args = System.Environment.GetCommandLineArgs()

        If Args.Length = 1 Then
            Exit Function
        End If

        tArg1 = Args(1)
        tArg2 = Args(2)
        tArg3 = Args(3)
        tArg4 = Args(4)
        tArg5 = Args(5)
        tArg6 = Args(6)

    End Function
End Module
