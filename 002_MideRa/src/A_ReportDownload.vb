''' <summary>
''' Downloads each file listed in the A_1st_UpdateList table, copies it over the matching file in
''' the run folder, then records the version and closes. Load resets the one-shot flag and makes
''' sure xRunFolder exists. The first Activated event waits half a second and enables Timer1. The
''' timer's tick disables it and calls DownStart, so the work starts once and only after the form is
''' showing. FileDownLoad fetches each zip into an UPDATE staging folder under xRunFolder and
''' updates the overall progress. Any failure returns False, which makes DownStart show a message
''' and end the program.
''' </summary>
Public Class A_ReportDownload
    Dim ActCheck As Boolean
    Dim VerCheck As String
    Private Sub Timer1_Tick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Timer1.Tick
        ' Until the form's window exists the tick does nothing, and the timer stays enabled so a
        ' later tick tries again.
        If Me.Created = False Then GoTo L0
        Timer1.Enabled = False
        DownStart()
L0:
    End Sub
 
    Private Sub A_ReportDownload_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' ActCheck stops the download from being scheduled again each time the form regains focus.
        If ActCheck = True Then GoTo L0
        ActCheck = True
        Delay(0.5)
        Timer1.Enabled = True
L0:

    End Sub
    Private Sub DownStart()
        ' On success the version record is written before the form closes; on failure End stops
        ' the whole application after the message.
        If FileDownLoad() = True Then
            CreateXmlVer()
            Me.Close()
        Else
            MsgBox("업데이트가 정상적으로 완료되지 않았습니다.", , "DradaRaUpdate")
            Me.Close()
            End
        End If

    End Sub
    Private Sub A_ReportDownload_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ActCheck = False
        MakeFolderRPT(xRunFolder)
    End Sub

    Public Function FileDownLoad() As Boolean
        On Error GoTo L0
        Dim DownUrl As String, DownFolder As String, DownFileName As String, DownExtFr As String, DownExtTo As String, UpFolder As String
        Dim DownFileUrl As String
        Dim DownDesFile As String
        Dim MainFile As String

        Dim iRow As Short

        DT00 = CustomSelectQuery("select * from A_1st_UpdateList ")
        ' With an empty list the function exits with its default result of False, so DownStart
        ' reports a failed update.
        If DT00.Rows.Count = 0 Then MsgBox("해당 코드가 없습니다. 등록후 사용하세요. ", , "DradaRa Login") : DT00.Dispose() : DT00 = Nothing : Exit Function

        Dim lastRow As Short = DT00.Rows.Count - 1
        Dim FilePercent As Short
        MakeFolderRPT(xRunFolder & "\" & "UPDATE")
        For iRow = 0 To lastRow
            ' Every column is uppercased, so the later extension Replace matches no matter how the
            ' table's values are cased.
            DownFileName = UCase(DT00.Rows(iRow).Item("UPFILENAME").ToString()) 'zip 파일
            DownExtFr = UCase(DT00.Rows(iRow).Item("extfrom").ToString())
            DownExtTo = UCase(DT00.Rows(iRow).Item("extto").ToString())
            DownUrl = UCase(DT00.Rows(iRow).Item("downurl").ToString())
            UpFolder = UCase(DT00.Rows(iRow).Item("upfolder").ToString())  '서버의 폴더
            DownFolder = UCase(DT00.Rows(iRow).Item("downfolder").ToString()) '다운로드 받을 폴더

            ' A blank upfolder or downfolder drops that segment from the URL or from the local
            ' paths.
            If Trim(UpFolder) = "" Then
                DownFileUrl = DownUrl & "/" & DownFileName & ".ZIP" '웹경로 파일명 
            Else
                DownFileUrl = DownUrl & "/" & UpFolder & "/" & DownFileName & ".ZIP" '웹경로 파일명 
            End If
            If Trim(DownFolder) = "" Then
                DownDesFile = xRunFolder & "\" & "UPDATE" & "\" & DownFileName.Replace(DownExtFr, DownExtTo)
                MainFile = xRunFolder & "\" & DownFileName.Replace(DownExtFr, DownExtTo)
            Else
                DownDesFile = xRunFolder & "\" & "UPDATE" & "\" & DownFolder & "\" & DownFileName.Replace(DownExtFr, DownExtTo)
                MainFile = xRunFolder & "\" & DownFolder & "\" & DownFileName.Replace(DownExtFr, DownExtTo)
            End If
        
            ' Each target must resolve inside its expected root; a row whose name or folder climbs
            ' out with .. aborts the run.
            If Not IsUnderFolder(xRunFolder & "\" & "UPDATE", DownDesFile) Then GoTo L0
            If Not IsUnderFolder(xRunFolder & "\" & "UPDATE", xRunFolder & "\" & "UPDATE" & "\" & DownFolder) Then GoTo L0
            If Not IsUnderFolder(xRunFolder, MainFile) Then GoTo L0

            If Not RptDownLoad(PbarSingle, labSingle, DownFileUrl, DownDesFile, xRunFolder & "\" & "UPDATE" & "\" & DownFolder) Then GoTo L0
            If Not FileCopyToMain(DownDesFile, MainFile) Then GoTo L0


            System.Windows.Forms.Application.DoEvents()
            ' Row counts give the percent, e.g. iRow 2 of five rows gives 3/5*100 = 60.
            FilePercent = ((((iRow + 1) / (lastRow + 1)) * 100))
            labTOTAL.Text = "파일점검 전체 진행율 : " & iRow + 1 & "/" & lastRow + 1 & " ( " & FilePercent & "% )"
            PbarTOTAL.Text = FilePercent
            Threading.Thread.Sleep(200)
        Next iRow
        FileDownLoad = True
        Exit Function
L0:
    End Function
    Private Function IsUnderFolder(ByVal tBase As String, ByVal tPath As String) As Boolean
        Dim tSep As Char = System.IO.Path.DirectorySeparatorChar
        ' Adding a trailing separator to both paths keeps a sibling such as UPDATE2 from matching
        ' UPDATE, while a path equal to the base still passes.
        Dim tRoot As String = System.IO.Path.GetFullPath(tBase.Replace("\"c, tSep)).TrimEnd(tSep) & tSep
        Dim tFull As String = System.IO.Path.GetFullPath(tPath.Replace("\"c, tSep)).TrimEnd(tSep) & tSep
        Return tFull.StartsWith(tRoot, StringComparison.OrdinalIgnoreCase)
    End Function
    Private Function FileCopyToMain(ByVal tDownDesFile As String, ByVal tMainFile As String) As Boolean
        ' Any copy error jumps past the assignment and leaves the result False.
        On Error GoTo L0
        My.Computer.FileSystem.CopyFile(tDownDesFile, tMainFile, True)
        FileCopyToMain = True
L0:
    End Function
 
End Class
