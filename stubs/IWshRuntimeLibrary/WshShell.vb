' Stand-in for the Windows Script Host COM library (there is no COM here): a shortcut is saved as
' a text file at its .lnk path, holding its target, working folder, icon and description.
Namespace IWshRuntimeLibrary

    Public Interface WshShell
        Function CreateShortcut(ByVal PathLink As String) As Object
    End Interface

    Public Interface IWshShortcut
        Property TargetPath As String
        Property WindowStyle As Integer
        Property Description As String
        Property WorkingDirectory As String
        Property IconLocation As String
        Sub Save()
    End Interface

    Public Class WshShellClass
        Implements WshShell

        Public Function CreateShortcut(ByVal PathLink As String) As Object Implements WshShell.CreateShortcut
            Return New WshShortcut(PathLink)
        End Function
    End Class

    Friend Class WshShortcut
        Implements IWshShortcut

        Private ReadOnly pathLink As String

        Public Sub New(ByVal pathLink As String)
            Me.pathLink = pathLink
        End Sub

        Public Property TargetPath As String Implements IWshShortcut.TargetPath
        Public Property WindowStyle As Integer Implements IWshShortcut.WindowStyle
        Public Property Description As String Implements IWshShortcut.Description
        Public Property WorkingDirectory As String Implements IWshShortcut.WorkingDirectory
        Public Property IconLocation As String Implements IWshShortcut.IconLocation

        Public Sub Save() Implements IWshShortcut.Save
            IO.File.WriteAllLines(pathLink, {"Target=" & TargetPath, "WorkingDirectory=" & WorkingDirectory,
                                             "IconLocation=" & IconLocation, "Description=" & Description})
        End Sub
    End Class

End Namespace
