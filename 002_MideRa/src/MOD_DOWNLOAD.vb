''' <summary>
''' Downloads a URL into a local file in 1024-byte chunks until the response stream runs dry or the
''' shared g_IsStopDownload flag is set. VerDownLoad does this without feedback. RptDownLoad first
''' creates the target folder with MakeFolderRPT and removes any old file with DeleteFileDES, then
''' shows the byte count and percentage on the label and progress bar it is given. Both call
''' Application.DoEvents after each chunk, which keeps the UI painting and lets an event handler set
''' the stop flag mid-transfer. On any error neither function assigns a result, so both return
''' False.
''' </summary>
Module MOD_DOWNLOAD
    ''' <summary>
    ''' Both download loops read this flag; once it is True, the next chunk ends the loop and the
    ''' file keeps only what was already written.
    ''' </summary>
    Public g_IsStopDownload As Boolean = False

    Private Const BUFFERSIZE As Integer = 1024
    Private Const OFFSET As Integer = 0

    Public Function VerDownLoad(ByVal tORI_URL As String, ByVal tDES_FILENAME As String) As Boolean
        Try
            Dim totBytes As Long = 0
            Dim hWReq As System.Net.WebRequest
            Dim hWResp As System.Net.WebResponse
            Dim responseStream As System.IO.Stream
            Dim bytes(BUFFERSIZE) As Byte
            Dim readBytes As Int32
            Dim fs As System.IO.FileStream

            Dim tfileLength As Long = 0


            hWReq = System.Net.HttpWebRequest.Create(tORI_URL)
            hWResp = hWReq.GetResponse
            tfileLength = hWResp.ContentLength


            responseStream = hWResp.GetResponseStream()
            fs = New IO.FileStream(tDES_FILENAME, IO.FileMode.Create)

            While True
                readBytes = responseStream.Read(bytes, OFFSET, BUFFERSIZE)

                ' A zero-byte read means the stream is finished; a set stop flag ends the loop the
                ' same way, and in both cases the function returns True.
                If (readBytes > 0) And (g_IsStopDownload = False) Then
                    fs.Write(bytes, OFFSET, readBytes)

                    totBytes = totBytes + readBytes

                    System.Windows.Forms.Application.DoEvents()
                Else
                    fs.Close()
                    responseStream.Close()
                    hWResp.Close()
                    Threading.Thread.Sleep(50)


                    Exit While
                End If
            End While
        
            Return True

        Catch ex As Exception

        End Try


    End Function

    Public Function RptDownLoad(ByRef progBar As DevExpress.XtraEditors.ProgressBarControl, _
                                ByRef lblTitle As DevExpress.XtraEditors.LabelControl, _
                                ByVal tORI_URL As String, _
                                ByVal tDES_FILENAME As String, _
                                ByVal tDesFolder As String) As Boolean
        '=====================
        ' 보고서 다운로드  AA0002
        '=====================

        Dim totBytes As Long = 0
        Dim responseStream As System.IO.Stream
        Dim bytes(BUFFERSIZE) As Byte
        Dim readBytes As Int32

        Dim percent As Integer = 0
        Dim tfileLength As Long = 0

        ' Any failure below jumps to NoFind, which closes whatever was opened; objects not yet
        ' created are still Nothing and are skipped.
        On Error GoTo NoFind
        Call MakeFolderRPT(tDesFolder)

        Dim hWReq As System.Net.WebRequest = System.Net.WebRequest.Create(tORI_URL)
        Dim hWResp As System.Net.WebResponse = hWReq.GetResponse

        tfileLength = hWResp.ContentLength
        responseStream = hWResp.GetResponseStream

        Call DeleteFileDES(tDES_FILENAME)
        Dim fs As New IO.FileStream(tDES_FILENAME, IO.FileMode.Create)


        While True
            readBytes = responseStream.Read(bytes, OFFSET, BUFFERSIZE)

            '=============================
            '' 다운로드 시작
            '=============================
            If (readBytes > 0) And (g_IsStopDownload = False) Then
                fs.Write(bytes, OFFSET, readBytes)

                totBytes = totBytes + readBytes

                ' Example: 512 of 2048 bytes gives 0.25, which formats as ".25", parses back to
                ' 0.25 and scales to 25; a finished file gives "1.00" and so 100.
                percent = CInt(CDbl(Format(totBytes / tfileLength, "#.00")) * 100)

                lblTitle.Text = "[ " + tDES_FILENAME + " ]  " + _
                                totBytes.ToString + " / " + tfileLength.ToString + "    " + _
                                percent.ToString + " %"

                progBar.Text = percent

                System.Windows.Forms.Application.DoEvents()
            Else
                fs.Close()
                responseStream.Close()
                hWResp.Close()

                Threading.Thread.Sleep(50)
                Exit While
            End If
        End While

        RptDownLoad = True
        Exit Function
NoFind:
        If fs IsNot Nothing Then fs.Close()
        If responseStream IsNot Nothing Then responseStream.Close()
        If hWResp IsNot Nothing Then hWResp.Close()

    End Function

    Public Sub MakeFolderRPT(ByVal tf As String)
        On Error GoTo NExit
        ' Backslashes are turned into the platform separator first. CreateDirectory builds every
        ' missing parent and does nothing if the folder already exists, and any error is ignored.
        System.IO.Directory.CreateDirectory(tf.Replace("\"c, IO.Path.DirectorySeparatorChar))
NExit:

    End Sub
    Public Sub DeleteFileDES(ByVal tf As String)
        On Error GoTo NExit
        ' Errors such as a locked file are ignored, so the old file may still be there when the
        ' caller opens it.
        System.IO.File.Delete(tf)
NExit:

    End Sub
End Module
