<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPayPassword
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

    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents ckbAudit As System.Windows.Forms.CheckBox
    Friend WithEvents ckbGrant As System.Windows.Forms.CheckBox
    Friend WithEvents updPrepare As System.Windows.Forms.NumericUpDown
    Friend WithEvents pswPrepare As System.Windows.Forms.TextBox
    Friend WithEvents updAudit As System.Windows.Forms.NumericUpDown
    Friend WithEvents pswAudit As System.Windows.Forms.TextBox
    Friend WithEvents pswGrant As System.Windows.Forms.TextBox
    Friend WithEvents updGrant As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents cobMachine As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbxNO As System.Windows.Forms.ComboBox
    Friend WithEvents grbCheckUser As System.Windows.Forms.GroupBox
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmPayPassword))
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.updPrepare = New System.Windows.Forms.NumericUpDown
        Me.Label9 = New System.Windows.Forms.Label
        Me.pswPrepare = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.updAudit = New System.Windows.Forms.NumericUpDown
        Me.pswAudit = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.pswGrant = New System.Windows.Forms.TextBox
        Me.updGrant = New System.Windows.Forms.NumericUpDown
        Me.Label13 = New System.Windows.Forms.Label
        Me.ckbAudit = New System.Windows.Forms.CheckBox
        Me.ckbGrant = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.Label14 = New System.Windows.Forms.Label
        Me.cobMachine = New System.Windows.Forms.ComboBox
        Me.grbCheckUser = New System.Windows.Forms.GroupBox
        Me.cbxNO = New System.Windows.Forms.ComboBox
        CType(Me.updPrepare, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updAudit, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.updGrant, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grbCheckUser.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(17, 36)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(75, 20)
        Me.Label7.TabIndex = 1
        Me.Label7.Text = "联机接口："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(5, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 15)
        Me.Label8.TabIndex = 1
        Me.Label8.Text = "签发人代号："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'updPrepare
        '
        Me.updPrepare.Location = New System.Drawing.Point(95, 20)
        Me.updPrepare.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.updPrepare.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updPrepare.Name = "updPrepare"
        Me.updPrepare.Size = New System.Drawing.Size(50, 21)
        Me.updPrepare.TabIndex = 3
        Me.updPrepare.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(150, 25)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(85, 15)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "签发人口令："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pswPrepare
        '
        Me.pswPrepare.Location = New System.Drawing.Point(240, 20)
        Me.pswPrepare.MaxLength = 8
        Me.pswPrepare.Name = "pswPrepare"
        Me.pswPrepare.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pswPrepare.Size = New System.Drawing.Size(60, 21)
        Me.pswPrepare.TabIndex = 4
        '
        'Label10
        '
        Me.Label10.Enabled = False
        Me.Label10.Location = New System.Drawing.Point(5, 75)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 15)
        Me.Label10.TabIndex = 1
        Me.Label10.Text = "审核人代号："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'updAudit
        '
        Me.updAudit.Enabled = False
        Me.updAudit.Location = New System.Drawing.Point(95, 70)
        Me.updAudit.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.updAudit.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updAudit.Name = "updAudit"
        Me.updAudit.Size = New System.Drawing.Size(50, 21)
        Me.updAudit.TabIndex = 6
        Me.updAudit.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'pswAudit
        '
        Me.pswAudit.Enabled = False
        Me.pswAudit.Location = New System.Drawing.Point(240, 70)
        Me.pswAudit.MaxLength = 8
        Me.pswAudit.Name = "pswAudit"
        Me.pswAudit.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pswAudit.Size = New System.Drawing.Size(60, 21)
        Me.pswAudit.TabIndex = 7
        '
        'Label11
        '
        Me.Label11.Enabled = False
        Me.Label11.Location = New System.Drawing.Point(150, 75)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(85, 15)
        Me.Label11.TabIndex = 1
        Me.Label11.Text = "审核人口令："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label12
        '
        Me.Label12.Enabled = False
        Me.Label12.Location = New System.Drawing.Point(150, 125)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(85, 15)
        Me.Label12.TabIndex = 1
        Me.Label12.Text = "授权人口令："
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'pswGrant
        '
        Me.pswGrant.Enabled = False
        Me.pswGrant.Location = New System.Drawing.Point(240, 125)
        Me.pswGrant.MaxLength = 8
        Me.pswGrant.Name = "pswGrant"
        Me.pswGrant.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.pswGrant.Size = New System.Drawing.Size(60, 21)
        Me.pswGrant.TabIndex = 10
        '
        'updGrant
        '
        Me.updGrant.Enabled = False
        Me.updGrant.Location = New System.Drawing.Point(95, 125)
        Me.updGrant.Maximum = New Decimal(New Integer() {16, 0, 0, 0})
        Me.updGrant.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.updGrant.Name = "updGrant"
        Me.updGrant.Size = New System.Drawing.Size(50, 21)
        Me.updGrant.TabIndex = 9
        Me.updGrant.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'Label13
        '
        Me.Label13.Enabled = False
        Me.Label13.Location = New System.Drawing.Point(5, 125)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(80, 15)
        Me.Label13.TabIndex = 1
        Me.Label13.Text = "授权人代号："
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'ckbAudit
        '
        Me.ckbAudit.Location = New System.Drawing.Point(10, 45)
        Me.ckbAudit.Name = "ckbAudit"
        Me.ckbAudit.Size = New System.Drawing.Size(80, 20)
        Me.ckbAudit.TabIndex = 5
        Me.ckbAudit.Text = "需要审核"
        '
        'ckbGrant
        '
        Me.ckbGrant.Location = New System.Drawing.Point(10, 95)
        Me.ckbGrant.Name = "ckbGrant"
        Me.ckbGrant.Size = New System.Drawing.Size(80, 20)
        Me.ckbGrant.TabIndex = 8
        Me.ckbGrant.Text = "需要授权"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(127, 226)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(77, 25)
        Me.btnOK.TabIndex = 11
        Me.btnOK.Text = "确定(&O)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(240, 226)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(77, 25)
        Me.btnCancel.TabIndex = 12
        Me.btnCancel.Text = "取消(&C)"
        '
        'Label14
        '
        Me.Label14.Location = New System.Drawing.Point(12, 9)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(80, 20)
        Me.Label14.TabIndex = 9
        Me.Label14.Text = "支付密码器："
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cobMachine
        '
        Me.cobMachine.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cobMachine.Location = New System.Drawing.Point(97, 9)
        Me.cobMachine.Name = "cobMachine"
        Me.cobMachine.Size = New System.Drawing.Size(220, 20)
        Me.cobMachine.TabIndex = 1
        '
        'grbCheckUser
        '
        Me.grbCheckUser.Controls.Add(Me.Label8)
        Me.grbCheckUser.Controls.Add(Me.updPrepare)
        Me.grbCheckUser.Controls.Add(Me.Label9)
        Me.grbCheckUser.Controls.Add(Me.pswPrepare)
        Me.grbCheckUser.Controls.Add(Me.Label10)
        Me.grbCheckUser.Controls.Add(Me.updAudit)
        Me.grbCheckUser.Controls.Add(Me.pswAudit)
        Me.grbCheckUser.Controls.Add(Me.Label11)
        Me.grbCheckUser.Controls.Add(Me.Label12)
        Me.grbCheckUser.Controls.Add(Me.pswGrant)
        Me.grbCheckUser.Controls.Add(Me.updGrant)
        Me.grbCheckUser.Controls.Add(Me.Label13)
        Me.grbCheckUser.Controls.Add(Me.ckbAudit)
        Me.grbCheckUser.Controls.Add(Me.ckbGrant)
        Me.grbCheckUser.Location = New System.Drawing.Point(7, 64)
        Me.grbCheckUser.Name = "grbCheckUser"
        Me.grbCheckUser.Size = New System.Drawing.Size(310, 155)
        Me.grbCheckUser.TabIndex = 3
        Me.grbCheckUser.TabStop = False
        Me.grbCheckUser.Text = "用户口令验证"
        '
        'cbxNO
        '
        Me.cbxNO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxNO.Location = New System.Drawing.Point(97, 36)
        Me.cbxNO.Name = "cbxNO"
        Me.cbxNO.Size = New System.Drawing.Size(220, 20)
        Me.cbxNO.TabIndex = 2
        '
        'frmPayPassword
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(328, 263)
        Me.Controls.Add(Me.grbCheckUser)
        Me.Controls.Add(Me.cobMachine)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbxNO)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPayPassword"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "设置支付密码"
        CType(Me.updPrepare, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updAudit, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.updGrant, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grbCheckUser.ResumeLayout(False)
        Me.grbCheckUser.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
