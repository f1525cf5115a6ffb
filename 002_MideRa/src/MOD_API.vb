''' <summary>
''' Imports the Win32 SetParent function so one window can be placed inside another.
''' </summary>
Module MOD_API


    Public Declare Function SetParent Lib "user32.dll" (ByVal hWndChild As Integer, ByVal hWndNewParent As Integer) As Integer
End Module
