Module MOD_ShortCut

    ' 전송센터 1.0.7 IWshRuntimeLibrary.dll 네임스페이스에 추가 후 mianDic KEY 추가 후
    ' Imports IWshRuntimeLibrary 네임스페이스만 잡으면된다.
    Public Function CreateShortCut(ByVal shortcutName As String, _
                     ByVal creationDir As String, _
                     ByVal targetFullpath As String, _
                     ByVal workingDir As String, _
                     ByVal iconFile As String, _
                     ByVal iconNumber As Integer) As Boolean
        '---------------------------------------------------------
        '
        ' (1) Function name : CreateShortcut
        ' (2) Method : Shortcut creation in the MS Windows system
        '
        ' (3) Parameters
        '
        ' 1) Target name (shortcutName)
        ' - Shortcuts that share the same target should have different names.
        '   If a shortcut that is to be created has no isolated folder and has
        '   many targets with the same name in the MS Windows system, it is
        '   advisable to create a shortcut in which the number is put to the
        '   shortcut name.
        '
        ' 2) Directory (creationDir)
        ' - If the directory does not exist, it is created.
        '   'CreateShortCut' returns True when the shortcut is saved and
        '   False when an error occurs.
        '
        ' 3) Target's full path name (targetFullpath)
        '
        ' 4) Working directory (workingDir)
        ' - It should be determined thinking of works of the target file
        '   that activates the shortcut to be created.
        '
        ' 5) Icon file (iconFile)
        ' - EXE (code.exe) or DLL (code.dll) file can have icons. YOu
        '   should designate it.
        '   (Example: 1. c:\MideRa\main.exe
        ' 2. c:\MideRa\Network.dll
        '
        ' 6) Icon number (iconNumber)
        ' - EXE (code.exe) or DLL (code.dll) file consists of icons at 0, 1 and
        '   others, so you can designate a proper number.
        '   (Example: c:\program files\win98\system.dll, 14)
        '
        '---------------------------------------------------------

        Try
            ' check and create the destination folder
            If Not System.IO.Directory.Exists(creationDir) Then
                System.IO.Directory.CreateDirectory(creationDir)
            End If

            Dim smi As IWshRuntimeLibrary.IWshShortcut

            ' create a shell
            Dim shl As IWshRuntimeLibrary.WshShell = New IWshRuntimeLibrary.WshShellClass()

            ' create a shortcut
            smi = CType(shl.CreateShortcut(creationDir + "\" + shortcutName + ".lnk"), IWshRuntimeLibrary.IWshShortcut)
            smi.TargetPath = targetFullpath
            smi.WindowStyle = 1
            smi.Description = shortcutName
            smi.WorkingDirectory = workingDir
            smi.IconLocation = iconFile & ", " & iconNumber
            smi.Save()

            ' release
            shl = Nothing

            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

End Module
