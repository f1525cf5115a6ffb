Imports System.ComponentModel
Imports System.Net

Public Class DownloadList
    ''' <summary>
    ''' The three delegate types and their fields wrap the CrossSafe methods below. Control.Invoke
    ''' can then call those methods back on the thread that owns the form when a download event
    ''' arrives on another thread.
    ''' </summary>
    Private Delegate Sub CSafeSetText(ByVal text As String)
    Dim csst As CSafeSetText
    Private Delegate Sub CSafeSetMaximum(ByVal value As Integer)
    Dim cssm As CSafeSetMaximum
    Private Delegate Sub CSafeSetValue(ByVal value As Integer)
    Dim cssv As CSafeSetValue
    ''' <summary>
    ''' This is True once the progress bar's Maximum has been set from the current file's total
    ''' size. DownloadFiles clears it before each file, so every file sets its own scale exactly
    ''' once.
    ''' </summary>
    Dim setBaseSize As Boolean
    Dim nowDownloading As Boolean
    ''' <summary>
    ''' Source URLs are taken from the front, one per download. The queue is paired by position with
    ''' svList: the n-th URL is saved to the n-th path. Both queues must therefore be filled in the
    ''' same order and with the same count (51 each here). DownloadFiles checks only this queue's
    ''' count before taking one entry from each.
    ''' </summary>
    Dim dnList As New Queue(Of String)
    ''' <summary>
    ''' Local destination paths, the other half of each pair. DownloadFileAsync writes the response
    ''' bytes to the path unchanged, so each saved file holds exactly what its URL served, under a
    ''' name without the .ZIP suffix.
    ''' </summary>
    Dim svList As New Queue(Of String)
    ''' <summary>
    ''' The server address is read from settings once, at construction, so a changed setting takes
    ''' effect only for a new instance of the form. Every URL is built from it with the fixed port
    ''' 7788 and the same folder, and the queue order set here is the download order.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        '-----서버 IP : 설정 ServerIP ------------
        Dim ServerIP As String = My.Settings.ServerIP

        '-----파일 다운로드 -------------
        ' aforge
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.CONTROLS.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.IMAGING.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.MATH.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.VIDEO.DIRECTSHOW.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/AFORGE.VIDEO.DLL.ZIP")

        '  devexpresss
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.BONUSSKINS.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.DATA.V10.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.DATA.V11.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.DATA.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.IMAGES.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.OFFICE.V17.2.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.PDF.V17.2.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.PRINTING.V11.1.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.PRINTING.V17.2.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.RICHEDIT.V17.2.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.SPARKLINE.V17.2.CORE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.UTILS.V10.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.UTILS.V11.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.UTILS.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRABARS.V11.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRABARS.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRAEDITORS.V10.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRAEDITORS.V11.1.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRAEDITORS.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRAGRID.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRALAYOUT.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRANAVBAR.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRAPRINTING.V17.2.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/DEVEXPRESS.XTRATREELIST.V17.2.DLL.ZIP")

        ' farpoint
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.CALCENGINE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.EXCEL.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.LOCALIZATION.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.PDF.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.PLUGINCALENDAR.WINFORMS.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.WIN.CHART.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.WIN.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.WIN.SPREAD.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FARPOINT.WIN.TEXTRENDERER.DLL.ZIP")

        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/FTPLIB.DLL.ZIP")

        ' grapecity
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/GRAPECITY.CALCENGINE.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/GRAPECITY.SPREADSHEET.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/GRAPECITY.SPREADSHEET.WIN.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/GRAPECITY.WIN.PLUGININPUTMAN.DLL.ZIP")

        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/INTEROP.IWSHRUNTIMELIBRARY.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/IONIC.ZIP.DLL.ZIP")

        ' executeable
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/JOINERP_PELVIVAN.EXE.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/MIDERA.EXE.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/VELVIZAUPDATE.EXE.ZIP")

        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/NEWTONSOFT.JSON.DLL.ZIP")
        dnList.Enqueue("HTTP://" + ServerIP + ":7788/JOINERP/TABORDER.DLL.ZIP")

        '-----다운로드 파일 복사 --------
        ' aforge
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.CONTROLS.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.IMAGING.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.MATH.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.VIDEO.DIRECTSHOW.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\AFORGE.VIDEO.DLL")

        '  devexpresss
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.BONUSSKINS.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.DATA.V10.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.DATA.V11.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.DATA.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.IMAGES.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.OFFICE.V17.2.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.PDF.V17.2.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.PRINTING.V11.1.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.PRINTING.V17.2.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.RICHEDIT.V17.2.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.SPARKLINE.V17.2.CORE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.UTILS.V10.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.UTILS.V11.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.UTILS.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRABARS.V11.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRABARS.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRAEDITORS.V10.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRAEDITORS.V11.1.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRAEDITORS.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRAGRID.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRALAYOUT.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRANAVBAR.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRAPRINTING.V17.2.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\DEVEXPRESS.XTRATREELIST.V17.2.DLL")

        ' farpoint
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.CALCENGINE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.EXCEL.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.LOCALIZATION.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.PDF.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.PLUGINCALENDAR.WINFORMS.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.WIN.CHART.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.WIN.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.WIN.SPREAD.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\FARPOINT.WIN.TEXTRENDERER.DLL")

        svList.Enqueue("C:\Ralvatro\PELVIVAN\FTPLIB.DLL")

        ' grapecity
        svList.Enqueue("C:\Ralvatro\PELVIVAN\GRAPECITY.CALCENGINE.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\GRAPECITY.SPREADSHEET.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\GRAPECITY.SPREADSHEET.WIN.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\GRAPECITY.WIN.PLUGININPUTMAN.DLL")

        svList.Enqueue("C:\Ralvatro\PELVIVAN\INTEROP.IWSHRUNTIMELIBRARY.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\IONIC.ZIP.DLL")

        ' excutable
        svList.Enqueue("C:\Ralvatro\PELVIVAN\JOINERP_PELVIVAN.EXE")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\MIDERA.EXE")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\VELVIZAUPDATE.EXE")

        svList.Enqueue("C:\Ralvatro\PELVIVAN\NEWTONSOFT.JSON.DLL")
        svList.Enqueue("C:\Ralvatro\PELVIVAN\TABORDER.DLL")

        ' The delegates are bound before InitializeComponent. They are only used once downloads
        ' begin, and those start from the Load event.
        csst = New CSafeSetText(AddressOf CrossSafeSetTextMethod)
        cssm = New CSafeSetMaximum(AddressOf CrossSafeSetMaximumMethod)
        cssv = New CSafeSetValue(AddressOf CrossSafeSetValueMethod)

        InitializeComponent()
    End Sub
    ''' <summary>
    ''' Starts the chain of downloads when the form loads. Only the first DownloadFiles call runs
    ''' inside this Try. An exception from building the first Uri or dequeuing is caught and dropped
    ''' silently. Later files are started from fileDownloadCompleted, outside this handler.
    ''' </summary>
    Private Sub DownloadList_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            DownloadFiles()
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Starts one file and returns at once; fileDownloadCompleted starts the next. Files therefore
    ''' download strictly one at a time, in queue order. Each file gets a fresh WebClient with both
    ''' handlers attached, and that client is disposed in the completed handler. When dnList is
    ''' empty nothing happens, which ends the chain; the form is not closed here.
    ''' </summary>
    Private Sub DownloadFiles()
        If dnList.Count > 0 Then
            Dim client As WebClient = New WebClient
            AddHandler client.DownloadFileCompleted, AddressOf fileDownloadCompleted
            AddHandler client.DownloadProgressChanged, AddressOf fileDownloadProgressChanged

            ' Reset per file so the first progress event rescales the bar to this file's size and
            ' the bar restarts from zero. Touching prgDownload directly works here because this
            ' method runs from Load on the UI thread. It also runs from the completed event, which
            ' WebClient raises through the synchronization context captured when the download
            ' started.
            setBaseSize = False
            prgDownload.Value = 0
            nowDownloading = True
            ' Dequeue removes the pair before the transfer finishes, so a failed file is never
            ' offered again by a later call.
            client.DownloadFileAsync(New Uri(dnList.Dequeue()), svList.Dequeue())
        End If
    End Sub
    ' 파일 다운로드 진행시 상태값
    Private Sub fileDownloadProgressChanged(ByVal sender As Object, ByVal e As DownloadProgressChangedEventArgs)
        ' TotalBytesToReceive is taken only on the first event of each file. CInt requires the
        ' size to fit in an Integer, and the bar's scale depends on the server reporting the file
        ' length.
        If (setBaseSize = False) Then
            CrossSafeSetMaximumMethod(CInt(e.TotalBytesToReceive))
            setBaseSize = True
        End If

        ' BytesReceived grows toward the total set above. It has to stay within 0 and Maximum for
        ' the bar to accept it.
        CrossSafeSetValueMethod(CInt(e.BytesReceived))
        ' The window title shows both byte counts with group separators, followed by the
        ' percentage. ProgressPercentage is an Integer, but VB's / divides as Double, so 37
        ' becomes 0.37. {2:P} then shows it as 37.00 % in the current culture's format, for
        ' example "1,048,576 / 2,834,000 (37.00 %)".
        CrossSafeSetTextMethod(String.Format("{0:N0} / {1:N0} ({2:P})", e.BytesReceived, e.TotalBytesToReceive, e.ProgressPercentage / 100))
    End Sub
    ' 파일 다운로드 완료된후 처리
    Private Sub fileDownloadCompleted(ByVal sender As Object, ByVal e As AsyncCompletedEventArgs)
        ' Runs once per file, whether it succeeded or failed. sender is the WebClient created for
        ' this file in DownloadFiles; it is disposed here because each file uses its own client.
        nowDownloading = False
        DirectCast(sender, WebClient).Dispose()
        ' A failed file is reported and ends the downloads, so no broken install passes for complete.
        If e.Error IsNot Nothing Then MsgBox("파일 다운로드가 실패했습니다." & vbCrLf & e.Error.Message, MsgBoxStyle.Critical, "Download error") : Exit Sub
        ' The chain continues only after a successful file. This call takes the next URL and path
        ' pair, or does nothing once the queues are empty.
        DownloadFiles()
    End Sub

    #Region "GUI에 정보"
    ''' <summary>
    ''' Each setter marshals itself onto the UI thread. From another thread it re-invokes the same
    ''' method through its delegate with Invoke, which waits until the UI thread has run it. That
    ''' second pass finds InvokeRequired False and sets the property directly.
    ''' </summary>
    Private Sub CrossSafeSetMaximumMethod(ByVal value As Integer)
        If (Me.prgDownload.InvokeRequired) Then
            Me.prgDownload.Invoke(cssm, New Object() {value})
        Else
            Me.prgDownload.Maximum = value
        End If
    End Sub
    ''' <summary>
    ''' Same pattern as the Maximum setter, for the current byte count of the file.
    ''' </summary>
    Private Sub CrossSafeSetValueMethod(ByVal value As Integer)
        If (Me.prgDownload.InvokeRequired) Then
            Me.prgDownload.Invoke(cssv, New Object() {value})
        Else
            Me.prgDownload.Value = value
        End If
    End Sub
    ''' <summary>
    ''' Checks the form rather than the progress bar because it sets the form's own Text, the window
    ''' title. Both belong to the same UI thread.
    ''' </summary>
    Private Sub CrossSafeSetTextMethod(ByVal text As String)
        If (Me.InvokeRequired) Then
            Me.Invoke(csst, New Object() {text})
        Else
            Me.Text = text
        End If
    End Sub
    #End Region

End Class
