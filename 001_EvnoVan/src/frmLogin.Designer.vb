<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLogin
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

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLogin))
        Me.plShow = New System.Windows.Forms.Panel
        Me.btnNewAcct = New System.Windows.Forms.Label
        Me.txtDbName = New System.Windows.Forms.TextBox
        Me.labpsw = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Label
        Me.btnOpenDialog = New System.Windows.Forms.Label
        Me.txtDataBasePath = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.cmbUser = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.lblShowInfo = New System.Windows.Forms.Label
        Me.lblShowComputerName = New System.Windows.Forms.Label
        Me.plShow.SuspendLayout()
        Me.SuspendLayout()
        '
        'plShow
        '
        Me.plShow.BackColor = System.Drawing.Color.Transparent
        Me.plShow.Controls.Add(Me.btnNewAcct)
        Me.plShow.Controls.Add(Me.txtDbName)
        Me.plShow.Controls.Add(Me.labpsw)
        Me.plShow.Controls.Add(Me.btnCancel)
        Me.plShow.Controls.Add(Me.btnOK)
        Me.plShow.Controls.Add(Me.btnOpenDialog)
        Me.plShow.Controls.Add(Me.txtDataBasePath)
        Me.plShow.Controls.Add(Me.Label3)
        Me.plShow.Controls.Add(Me.txtPassword)
        Me.plShow.Controls.Add(Me.cmbUser)
        Me.plShow.Controls.Add(Me.Label2)
        Me.plShow.Controls.Add(Me.Label1)
        Me.plShow.Location = New System.Drawing.Point(205, 199)
        Me.plShow.Name = "plShow"
        Me.plShow.Size = New System.Drawing.Size(327, 162)
        Me.plShow.TabIndex = 0
        '
        'btnNewAcct
        '
        Me.btnNewAcct.Image = My.Resources.btnImg1
        Me.btnNewAcct.Location = New System.Drawing.Point(21, 114)
        Me.btnNewAcct.Name = "btnNewAcct"
        Me.btnNewAcct.Size = New System.Drawing.Size(73, 21)
        Me.btnNewAcct.TabIndex = 24
        Me.btnNewAcct.Text = "新建账套"
        Me.btnNewAcct.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDbName
        '
        Me.txtDbName.BackColor = System.Drawing.Color.White
        Me.txtDbName.Enabled = False
        Me.txtDbName.ForeColor = System.Drawing.Color.White
        Me.txtDbName.Location = New System.Drawing.Point(95, 2)
        Me.txtDbName.Name = "txtDbName"
        Me.txtDbName.Size = New System.Drawing.Size(197, 21)
        Me.txtDbName.TabIndex = 22
        '
        'labpsw
        '
        Me.labpsw.BackColor = System.Drawing.Color.Transparent
        Me.labpsw.ForeColor = System.Drawing.SystemColors.GrayText
        Me.labpsw.Location = New System.Drawing.Point(97, 54)
        Me.labpsw.Name = "labpsw"
        Me.labpsw.Size = New System.Drawing.Size(215, 18)
        Me.labpsw.TabIndex = 21
        Me.labpsw.Text = "Admin用户默认密码为空！"
        Me.labpsw.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnCancel
        '
        Me.btnCancel.Image = CType(resources.GetObject("btnCancel.Image"), System.Drawing.Image)
        Me.btnCancel.Location = New System.Drawing.Point(239, 114)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(73, 21)
        Me.btnCancel.TabIndex = 20
        '
        'btnOK
        '
        Me.btnOK.Image = CType(resources.GetObject("btnOK.Image"), System.Drawing.Image)
        Me.btnOK.Location = New System.Drawing.Point(151, 114)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(73, 21)
        Me.btnOK.TabIndex = 19
        '
        'btnOpenDialog
        '
        Me.btnOpenDialog.Image = My.Resources.openFile_
        Me.btnOpenDialog.Location = New System.Drawing.Point(294, 2)
        Me.btnOpenDialog.Name = "btnOpenDialog"
        Me.btnOpenDialog.Size = New System.Drawing.Size(20, 20)
        Me.btnOpenDialog.TabIndex = 18
        '
        'txtDataBasePath
        '
        Me.txtDataBasePath.BackColor = System.Drawing.Color.White
        Me.txtDataBasePath.Enabled = False
        Me.txtDataBasePath.ForeColor = System.Drawing.Color.White
        Me.txtDataBasePath.Location = New System.Drawing.Point(95, 3)
        Me.txtDataBasePath.Name = "txtDataBasePath"
        Me.txtDataBasePath.Size = New System.Drawing.Size(197, 21)
        Me.txtDataBasePath.TabIndex = 16
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(17, 6)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(66, 16)
        Me.Label3.TabIndex = 15
        Me.Label3.Text = "数据名称："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPassword
        '
        Me.txtPassword.BackColor = System.Drawing.Color.White
        Me.txtPassword.Location = New System.Drawing.Point(95, 52)
        Me.txtPassword.Margin = New System.Windows.Forms.Padding(0)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = "*"c
        Me.txtPassword.Size = New System.Drawing.Size(219, 21)
        Me.txtPassword.TabIndex = 12
        '
        'cmbUser
        '
        Me.cmbUser.BackColor = System.Drawing.Color.White
        Me.cmbUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbUser.Location = New System.Drawing.Point(95, 27)
        Me.cmbUser.Margin = New System.Windows.Forms.Padding(0)
        Me.cmbUser.Name = "cmbUser"
        Me.cmbUser.Size = New System.Drawing.Size(219, 20)
        Me.cmbUser.TabIndex = 13
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(17, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(66, 16)
        Me.Label2.TabIndex = 10
        Me.Label2.Text = "密    码："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Transparent
        Me.Label1.Font = New System.Drawing.Font("新宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.Label1.Location = New System.Drawing.Point(17, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(66, 16)
        Me.Label1.TabIndex = 9
        Me.Label1.Text = "用 户 名："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblShowInfo
        '
        Me.lblShowInfo.AutoSize = True
        Me.lblShowInfo.BackColor = System.Drawing.Color.Black
        Me.lblShowInfo.Location = New System.Drawing.Point(212, 199)
        Me.lblShowInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.lblShowInfo.Name = "lblShowInfo"
        Me.lblShowInfo.Size = New System.Drawing.Size(0, 12)
        Me.lblShowInfo.TabIndex = 1
        Me.lblShowInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblShowInfo.Visible = False
        '
        'lblShowComputerName
        '
        Me.lblShowComputerName.AutoSize = True
        Me.lblShowComputerName.Location = New System.Drawing.Point(12, 335)
        Me.lblShowComputerName.Name = "lblShowComputerName"
        Me.lblShowComputerName.Size = New System.Drawing.Size(0, 12)
        Me.lblShowComputerName.TabIndex = 2
        '
        'frmLogin
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.BackColor = System.Drawing.Color.Snow
        Me.BackgroundImage = My.Resources.StartUp
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.ClientSize = New System.Drawing.Size(538, 368)
        Me.Controls.Add(Me.lblShowComputerName)
        Me.Controls.Add(Me.lblShowInfo)
        Me.Controls.Add(Me.plShow)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmLogin"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "金蝶万能票据旗舰版登录"
        Me.plShow.ResumeLayout(False)
        Me.plShow.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Public WithEvents plShow As System.Windows.Forms.Panel
    Public WithEvents txtDataBasePath As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents cmbUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents lblShowInfo As System.Windows.Forms.Label
    Friend WithEvents lblShowComputerName As System.Windows.Forms.Label
    Friend WithEvents btnOpenDialog As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Label
    Friend WithEvents labpsw As System.Windows.Forms.Label
    Public WithEvents txtDbName As System.Windows.Forms.TextBox
    Friend WithEvents btnNewAcct As System.Windows.Forms.Label
End Class
