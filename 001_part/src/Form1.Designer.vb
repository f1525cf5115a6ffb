<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Form1
    Inherits System.Windows.Forms.Form

    'Form은 Dispose를 재정의하여 구성 요소 목록을 정리합니다.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows Form 디자이너에 필요합니다.
    Private components As System.ComponentModel.IContainer

    '참고: 다음 프로시저는 Windows Form 디자이너에 필요합니다.
    '수정하려면 Windows Form 디자이너를 사용하십시오.  
    '코드 편집기를 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.Button1 = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TextBox1 = New System.Windows.Forms.TextBox
        Me.Button2 = New System.Windows.Forms.Button
        Me.vs1 = New FarPoint.Win.Spread.FpSpread
        Me.vs1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.Button3 = New System.Windows.Forms.Button
        Me.labProcess = New DevExpress.XtraEditors.LabelControl
        Me.Button4 = New System.Windows.Forms.Button
        Me.TimerDoubleCheck = New System.Windows.Forms.Timer(Me.components)
        Me.Button5 = New System.Windows.Forms.Button
        Me.TextEdit1 = New DevExpress.XtraEditors.TextEdit
        CType(Me.vs1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.vs1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Button1
        '
        Me.Button1.Location = New System.Drawing.Point(20, 364)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(375, 71)
        Me.Button1.TabIndex = 0
        Me.Button1.Text = "닫기"
        Me.Button1.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 53)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(253, 12)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "인자를 받아서 실행하는 샘플 프로그램입니다."
        '
        'TextBox1
        '
        Me.TextBox1.Location = New System.Drawing.Point(20, 68)
        Me.TextBox1.Multiline = True
        Me.TextBox1.Name = "TextBox1"
        Me.TextBox1.Size = New System.Drawing.Size(375, 290)
        Me.TextBox1.TabIndex = 2
        Me.TextBox1.WordWrap = False
        '
        'Button2
        '
        Me.Button2.Location = New System.Drawing.Point(451, 364)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(156, 71)
        Me.Button2.TabIndex = 4
        Me.Button2.Text = "현재 컴퓨터에 동작중인 모든 프로세스 가져오기"
        Me.Button2.UseVisualStyleBackColor = True
        '
        'vs1
        '
        Me.vs1.AccessibleDescription = "vs1, Sheet1, Row 0, Column 0, "
        Me.vs1.Location = New System.Drawing.Point(451, 68)
        Me.vs1.Name = "vs1"
        Me.vs1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.vs1_Sheet1})
        Me.vs1.Size = New System.Drawing.Size(549, 290)
        Me.vs1.TabIndex = 6
        '
        'vs1_Sheet1
        '
        Me.vs1_Sheet1.Reset()
        Me.vs1_Sheet1.SheetName = "Sheet1"
        Me.vs1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.vs1_Sheet1.ColumnCount = 4
        Me.vs1_Sheet1.RowCount = 200
        Me.vs1_Sheet1.ColumnHeader.AutoSortIndex = 0
        Me.vs1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "프로세스 이름"
        Me.vs1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "프로세스 아이디"
        Me.vs1_Sheet1.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.vs1_Sheet1.Columns.Get(0).Label = "프로세스 이름"
        Me.vs1_Sheet1.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.vs1_Sheet1.Columns.Get(0).Width = 137.0!
        Me.vs1_Sheet1.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.vs1_Sheet1.Columns.Get(1).Label = "프로세스 아이디"
        Me.vs1_Sheet1.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.vs1_Sheet1.Columns.Get(1).Width = 103.0!
        Me.vs1_Sheet1.Columns.Get(2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.vs1_Sheet1.Columns.Get(2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.vs1_Sheet1.Columns.Get(2).Width = 72.0!
        Me.vs1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.vs1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.vs1_Sheet1.Columns.Get(3).Width = 72.0!
        Me.vs1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.vs1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'Button3
        '
        Me.Button3.Location = New System.Drawing.Point(844, 364)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(156, 36)
        Me.Button3.TabIndex = 7
        Me.Button3.Text = "선택된 프로세스 죽이기"
        Me.Button3.UseVisualStyleBackColor = True
        '
        'labProcess
        '
        Me.labProcess.Location = New System.Drawing.Point(656, 386)
        Me.labProcess.Name = "labProcess"
        Me.labProcess.Size = New System.Drawing.Size(74, 14)
        Me.labProcess.TabIndex = 8
        Me.labProcess.Text = "LabelControl1"
        '
        'Button4
        '
        Me.Button4.Location = New System.Drawing.Point(844, 406)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(156, 41)
        Me.Button4.TabIndex = 9
        Me.Button4.Text = "선택된 프로세스 활성화"
        Me.Button4.UseVisualStyleBackColor = True
        '
        'TimerDoubleCheck
        '
        Me.TimerDoubleCheck.Interval = 60000
        '
        'Button5
        '
        Me.Button5.Location = New System.Drawing.Point(589, 27)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(67, 35)
        Me.Button5.TabIndex = 10
        Me.Button5.Text = "Button5"
        Me.Button5.UseVisualStyleBackColor = True
        '
        'TextEdit1
        '
        Me.TextEdit1.EditValue = "wwww"
        Me.TextEdit1.Location = New System.Drawing.Point(363, 21)
        Me.TextEdit1.Name = "TextEdit1"
        Me.TextEdit1.Properties.Appearance.Options.UseTextOptions = True
        Me.TextEdit1.Properties.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Far
        Me.TextEdit1.Size = New System.Drawing.Size(186, 21)
        Me.TextEdit1.TabIndex = 11
        '
        'Form1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1012, 459)
        Me.Controls.Add(Me.TextEdit1)
        Me.Controls.Add(Me.Button5)
        Me.Controls.Add(Me.Button4)
        Me.Controls.Add(Me.labProcess)
        Me.Controls.Add(Me.Button3)
        Me.Controls.Add(Me.vs1)
        Me.Controls.Add(Me.Button2)
        Me.Controls.Add(Me.TextBox1)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.Button1)
        Me.Name = "Form1"
        Me.Text = "Form1"
        CType(Me.vs1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.vs1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TextEdit1.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Button1 As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TextBox1 As System.Windows.Forms.TextBox
    Friend WithEvents Button2 As System.Windows.Forms.Button
    Friend WithEvents vs1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents vs1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents Button3 As System.Windows.Forms.Button
    Friend WithEvents labProcess As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Button4 As System.Windows.Forms.Button
    Friend WithEvents TimerDoubleCheck As System.Windows.Forms.Timer
    Friend WithEvents Button5 As System.Windows.Forms.Button
    Friend WithEvents TextEdit1 As DevExpress.XtraEditors.TextEdit

End Class
