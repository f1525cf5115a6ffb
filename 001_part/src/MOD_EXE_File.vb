''' <summary>
''' Acts on every running process whose name equals the given text: ProcessClose kills each, and
''' ProcessOnTop passes each main window handle to SetForegroundWindow. A name matching nothing does
''' nothing.
''' </summary>
Module MOD_EXE_File

    Public Declare Function SetForegroundWindow Lib "user32" (ByVal hwnd As Integer) As Integer

    Public Sub ProcessClose(ByVal tPNAME As String)

        Dim P As System.Diagnostics.Process

        For Each P In Process.GetProcessesByName(tPNAME)
            P.Kill()

        Next

    End Sub

    Public Sub ProcessOnTop(ByVal tPNAME As String)

        Dim P As System.Diagnostics.Process

        For Each P In Process.GetProcessesByName(tPNAME)
            SetForegroundWindow(P.MainWindowHandle.ToInt32)
        Next

    End Sub

End Module
