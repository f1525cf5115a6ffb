<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmSERVER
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
        Me.txt_SERVER = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.txt_DBPORT = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.txt_DBNAME = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txt_DBID = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.txt_DBPWD = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCANCLE = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'txt_SERVER
        '
        Me.txt_SERVER.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_SERVER.Location = New System.Drawing.Point(94, 9)
        Me.txt_SERVER.Name = "txt_SERVER"
        Me.txt_SERVER.Size = New System.Drawing.Size(150, 21)
        Me.txt_SERVER.TabIndex = 5
        Me.txt_SERVER.Text = My.Settings.DBServer
        Me.txt_SERVER.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label2.Location = New System.Drawing.Point(12, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(76, 21)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "SERVER IP"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_DBPORT
        '
        Me.txt_DBPORT.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_DBPORT.Location = New System.Drawing.Point(94, 31)
        Me.txt_DBPORT.Name = "txt_DBPORT"
        Me.txt_DBPORT.Size = New System.Drawing.Size(150, 21)
        Me.txt_DBPORT.TabIndex = 6
        Me.txt_DBPORT.Text = "10540"
        Me.txt_DBPORT.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label1.Location = New System.Drawing.Point(12, 31)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(76, 21)
        Me.Label1.TabIndex = 8
        Me.Label1.Text = "DB PORT"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_DBNAME
        '
        Me.txt_DBNAME.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_DBNAME.Location = New System.Drawing.Point(94, 53)
        Me.txt_DBNAME.Name = "txt_DBNAME"
        Me.txt_DBNAME.Size = New System.Drawing.Size(150, 21)
        Me.txt_DBNAME.TabIndex = 7
        Me.txt_DBNAME.Text = "J_ERP_"
        Me.txt_DBNAME.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Location = New System.Drawing.Point(12, 53)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(76, 21)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "DB NAME"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_DBID
        '
        Me.txt_DBID.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_DBID.Location = New System.Drawing.Point(94, 75)
        Me.txt_DBID.Name = "txt_DBID"
        Me.txt_DBID.Size = New System.Drawing.Size(150, 21)
        Me.txt_DBID.TabIndex = 8
        Me.txt_DBID.Text = "jsa"
        Me.txt_DBID.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label4.Location = New System.Drawing.Point(12, 75)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(76, 21)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "DB ID"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txt_DBPWD
        '
        Me.txt_DBPWD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txt_DBPWD.Location = New System.Drawing.Point(94, 97)
        Me.txt_DBPWD.Name = "txt_DBPWD"
        Me.txt_DBPWD.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txt_DBPWD.Size = New System.Drawing.Size(150, 21)
        Me.txt_DBPWD.TabIndex = 9
        Me.txt_DBPWD.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label5.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label5.Location = New System.Drawing.Point(12, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(76, 21)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "DB PWD"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(12, 121)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(102, 63)
        Me.btnOK.TabIndex = 10
        Me.btnOK.Text = "OK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCANCLE
        '
        Me.btnCANCLE.Location = New System.Drawing.Point(139, 122)
        Me.btnCANCLE.Name = "btnCANCLE"
        Me.btnCANCLE.Size = New System.Drawing.Size(105, 62)
        Me.btnCANCLE.TabIndex = 11
        Me.btnCANCLE.Text = "CANCLE"
        Me.btnCANCLE.UseVisualStyleBackColor = True
        '
        'frmSERVER
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.ClientSize = New System.Drawing.Size(255, 191)
        Me.ControlBox = False
        Me.Controls.Add(Me.btnCANCLE)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txt_DBPWD)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txt_DBID)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txt_DBNAME)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txt_DBPORT)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txt_SERVER)
        Me.Controls.Add(Me.Label2)
        Me.Name = "frmSERVER"
        Me.Text = "SERVER INFORMATION"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txt_SERVER As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txt_DBPORT As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txt_DBNAME As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txt_DBID As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txt_DBPWD As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCANCLE As System.Windows.Forms.Button
End Class
