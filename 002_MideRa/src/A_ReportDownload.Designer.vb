<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class A_ReportDownload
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
    '코드 편집기의 사용하여 수정하지 마십시오.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(A_ReportDownload))
        Me.GroupControl1 = New DevExpress.XtraEditors.GroupControl()
        Me.PbarSingle = New DevExpress.XtraEditors.ProgressBarControl()
        Me.LabelControl1 = New DevExpress.XtraEditors.LabelControl()
        Me.labTOTAL = New DevExpress.XtraEditors.LabelControl()
        Me.labSingle = New DevExpress.XtraEditors.LabelControl()
        Me.PbarTOTAL = New DevExpress.XtraEditors.ProgressBarControl()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupControl1.SuspendLayout()
        CType(Me.PbarSingle.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PbarTOTAL.Properties, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupControl1
        '
        Me.GroupControl1.Controls.Add(Me.PbarSingle)
        Me.GroupControl1.Controls.Add(Me.LabelControl1)
        Me.GroupControl1.Controls.Add(Me.labTOTAL)
        Me.GroupControl1.Controls.Add(Me.labSingle)
        Me.GroupControl1.Controls.Add(Me.PbarTOTAL)
        Me.GroupControl1.Location = New System.Drawing.Point(12, 12)
        Me.GroupControl1.Name = "GroupControl1"
        Me.GroupControl1.Size = New System.Drawing.Size(515, 194)
        Me.GroupControl1.TabIndex = 62
        Me.GroupControl1.Text = "프로그램 구성파일 점검 및 다운로드"
        '
        'PbarSingle
        '
        Me.PbarSingle.Location = New System.Drawing.Point(15, 88)
        Me.PbarSingle.Name = "PbarSingle"
        Me.PbarSingle.Properties.ShowTitle = True
        Me.PbarSingle.Size = New System.Drawing.Size(485, 22)
        Me.PbarSingle.TabIndex = 63
        '
        'LabelControl1
        '
        Me.LabelControl1.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.LabelControl1.Appearance.Options.UseBackColor = True
        Me.LabelControl1.Appearance.Options.UseTextOptions = True
        Me.LabelControl1.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.LabelControl1.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.LabelControl1.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.LabelControl1.Location = New System.Drawing.Point(15, 155)
        Me.LabelControl1.Name = "LabelControl1"
        Me.LabelControl1.Size = New System.Drawing.Size(485, 21)
        Me.LabelControl1.TabIndex = 66
        Me.LabelControl1.Text = "점검작업이 완료되면 이창은 자동으로 닫힙니다."
        '
        'labTOTAL
        '
        Me.labTOTAL.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.labTOTAL.Appearance.Options.UseBackColor = True
        Me.labTOTAL.Appearance.Options.UseTextOptions = True
        Me.labTOTAL.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.labTOTAL.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.labTOTAL.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.HotFlat
        Me.labTOTAL.Location = New System.Drawing.Point(15, 34)
        Me.labTOTAL.Name = "labTOTAL"
        Me.labTOTAL.Size = New System.Drawing.Size(485, 21)
        Me.labTOTAL.TabIndex = 65
        Me.labTOTAL.Text = "다운로드상태"
        '
        'labSingle
        '
        Me.labSingle.Appearance.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.labSingle.Appearance.Options.UseBackColor = True
        Me.labSingle.Appearance.Options.UseTextOptions = True
        Me.labSingle.Appearance.TextOptions.HAlignment = DevExpress.Utils.HorzAlignment.Center
        Me.labSingle.AutoSizeMode = DevExpress.XtraEditors.LabelAutoSizeMode.None
        Me.labSingle.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Simple
        Me.labSingle.Location = New System.Drawing.Point(15, 116)
        Me.labSingle.Name = "labSingle"
        Me.labSingle.Size = New System.Drawing.Size(485, 23)
        Me.labSingle.TabIndex = 64
        Me.labSingle.Text = "다운로드파일"
        '
        'PbarTOTAL
        '
        Me.PbarTOTAL.Location = New System.Drawing.Point(15, 62)
        Me.PbarTOTAL.Name = "PbarTOTAL"
        Me.PbarTOTAL.Size = New System.Drawing.Size(485, 24)
        Me.PbarTOTAL.TabIndex = 62
        '
        'Timer1
        '
        Me.Timer1.Interval = 200
        '
        'A_ReportDownload
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(539, 223)
        Me.Controls.Add(Me.GroupControl1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "A_ReportDownload"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "프로그램에서 사용 할  파일들의 버전을 확인하고 필요시 다운로드합니다."
        CType(Me.GroupControl1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupControl1.ResumeLayout(False)
        CType(Me.PbarSingle.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PbarTOTAL.Properties, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupControl1 As DevExpress.XtraEditors.GroupControl
    Friend WithEvents labTOTAL As DevExpress.XtraEditors.LabelControl
    Friend WithEvents labSingle As DevExpress.XtraEditors.LabelControl
    Friend WithEvents PbarSingle As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents PbarTOTAL As DevExpress.XtraEditors.ProgressBarControl
    Friend WithEvents LabelControl1 As DevExpress.XtraEditors.LabelControl
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
End Class
