''' <summary>
''' Lists running processes in a grid so the user can kill, or bring to the front, every process
''' sharing a chosen name, and, when started with arguments, shows them and polls for a login of the
''' same user from another computer. Load calls FirstArgsCheck first, which fills Args and the tArg
''' fields that the polling check and the closing log both read. A positive check closes the form,
''' which runs FormClosing and so writes the logout row, and then ends the process.
''' </summary>
Public Class Form1

    ''' <summary>
    ''' Every close of the form writes one logout history row, including the closes started by the
    ''' timer, Button1 and Button5.
    ''' </summary>
    Private Sub Form1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        Call LogOUTWrite()


    End Sub

    Private Sub Form1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' FirstArgsCheck ends the process here if another copy of this program is running;
        ' otherwise Args holds the program path at index 0 followed by the arguments.
        Call MOD_Args.FirstArgsCheck()

        ' A length of 1 means only the path was passed, so nothing is listed and polling never
        ' starts.
        If Args.Length = 1 Then
            Exit Sub
        Else
            For i As Int16 = 1 To 6
                TextBox1.Text = TextBox1.Text & "아규먼트 " & i & "  :  " & Args(i) & vbCrLf
            Next

            TimerDoubleCheck.Enabled = True
        End If


    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        Me.Close()
        End

    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click
        Dim iline As Long = 0
        Dim P As System.Diagnostics.Process

        ' Clears every row of the sheet so that names from an earlier, longer listing do not
        ' remain.
        For iline = 0 To vs1.ActiveSheet.RowCount - 1
            vs1.ActiveSheet.SetText(iline, 0, "")
            vs1.ActiveSheet.SetText(iline, 1, "")
            vs1.ActiveSheet.SetText(iline, 2, "")
            vs1.ActiveSheet.SetText(iline, 3, "")

        Next

        ' The sheet only grows to fit the process count and never shrinks, so rows past the
        ' listing stay blank after the clearing loop above.
        Dim pc() As Process = System.Diagnostics.Process.GetProcesses
        If pc.Length > vs1.ActiveSheet.RowCount Then vs1.ActiveSheet.RowCount = pc.Length

        iline = 0

        For Each P In pc
            vs1.ActiveSheet.SetText(iline, 0, P.ProcessName)
            vs1.ActiveSheet.SetText(iline, 1, P.Id.ToString)
            iline = iline + 1

        Next
        vs1.ActiveSheet.AutoSortColumn(0)

    End Sub

    Private Sub vs1_CellClick(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles vs1.CellClick

        ' Only the name is kept, not the id, so Button3 and Button4 act on every process with that
        ' name.
        labProcess.Text = vs1.ActiveSheet.GetText(e.Row, 0)

    End Sub

    Private Sub Button3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button3.Click

        Call ProcessClose(labProcess.Text)

    End Sub

    Private Sub Button4_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button4.Click
        Call ProcessOnTop(labProcess.Text)
    End Sub

    Private Sub TimerDoubleCheck_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerDoubleCheck.Tick

        ' The timer stays off while the query and any message box run, so no second check starts
        ' meanwhile; it is restarted only when no other login was found.
        TimerDoubleCheck.Enabled = False

        ' False also comes back when the user row is missing or the query fails, so polling
        ' continues in those cases.
        If CheckDoubleLogin() Then
            Me.Close()
            End
        Else
            TimerDoubleCheck.Enabled = True
        End If

    End Sub

    Private Sub Button5_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button5.Click
        Me.Close()
        End

    End Sub
End Class
