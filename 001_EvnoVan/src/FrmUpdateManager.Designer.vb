<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUpdateManager
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.rbnCancel = New System.Windows.Forms.RadioButton
        Me.rbnYes = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtUser = New System.Windows.Forms.TextBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbField = New System.Windows.Forms.ComboBox
        Me.ckbAll = New System.Windows.Forms.CheckBox
        Me.txtNum = New EvnoVan.NumericTextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 10)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "规则状态："
        '
        'rbnCancel
        '
        Me.rbnCancel.AutoSize = True
        Me.rbnCancel.Location = New System.Drawing.Point(147, 7)
        Me.rbnCancel.Name = "rbnCancel"
        Me.rbnCancel.Size = New System.Drawing.Size(59, 16)
        Me.rbnCancel.TabIndex = 2
        Me.rbnCancel.TabStop = True
        Me.rbnCancel.Text = "未启用"
        Me.rbnCancel.UseVisualStyleBackColor = True
        '
        'rbnYes
        '
        Me.rbnYes.AutoSize = True
        Me.rbnYes.Location = New System.Drawing.Point(78, 7)
        Me.rbnYes.Name = "rbnYes"
        Me.rbnYes.Size = New System.Drawing.Size(47, 16)
        Me.rbnYes.TabIndex = 1
        Me.rbnYes.TabStop = True
        Me.rbnYes.Text = "启用"
        Me.rbnYes.UseVisualStyleBackColor = True
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 62)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "票据限额："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(18, 88)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 20
        Me.Label3.Text = "设置人："
        '
        'txtUser
        '
        Me.txtUser.BackColor = System.Drawing.Color.White
        Me.txtUser.Enabled = False
        Me.txtUser.Location = New System.Drawing.Point(78, 83)
        Me.txtUser.Margin = New System.Windows.Forms.Padding(0)
        Me.txtUser.Name = "txtUser"
        Me.txtUser.Size = New System.Drawing.Size(142, 21)
        Me.txtUser.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(131, 123)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(224, 123)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(6, 36)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 24
        Me.Label4.Text = "限额字段："
        '
        'cbField
        '
        Me.cbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField.FormattingEnabled = True
        Me.cbField.Location = New System.Drawing.Point(78, 30)
        Me.cbField.Name = "cbField"
        Me.cbField.Size = New System.Drawing.Size(142, 20)
        Me.cbField.TabIndex = 3
        '
        'ckbAll
        '
        Me.ckbAll.AutoSize = True
        Me.ckbAll.Location = New System.Drawing.Point(227, 32)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(72, 16)
        Me.ckbAll.TabIndex = 4
        Me.ckbAll.Text = "限制全部"
        Me.ckbAll.UseVisualStyleBackColor = True
        '
        'txtNum
        '
        Me.txtNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNum.Digits = 1
        Me.txtNum.IsNegative = False
        Me.txtNum.Location = New System.Drawing.Point(78, 56)
        Me.txtNum.MaxLength = 12
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(142, 21)
        Me.txtNum.TabIndex = 5
        Me.txtNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmUpdateManager
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(305, 155)
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.cbField)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtUser)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtNum)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.rbnYes)
        Me.Controls.Add(Me.rbnCancel)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUpdateManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "修改票据规则"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents rbnCancel As System.Windows.Forms.RadioButton
    Friend WithEvents rbnYes As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtNum As EvnoVan.NumericTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtUser As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbField As System.Windows.Forms.ComboBox
    Friend WithEvents ckbAll As System.Windows.Forms.CheckBox
End Class
