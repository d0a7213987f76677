<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmReg
    Inherits System.Windows.Forms.Form

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.txtSoftCode = New System.Windows.Forms.TextBox()
        Me.cmdCopy = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.gb_reg = New System.Windows.Forms.GroupBox()
        Me.labDate = New System.Windows.Forms.Label()
        Me.btnCommonReg = New System.Windows.Forms.Button()
        Me.btnReg = New System.Windows.Forms.Button()
        Me.labUser = New System.Windows.Forms.Label()
        Me.labPeriod = New System.Windows.Forms.Label()
        Me.labSid = New System.Windows.Forms.Label()
        Me.labStatus = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnExit = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.gb_reg.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(11, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "软件特征码："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.BottomLeft
        '
        'txtSoftCode
        '
        Me.txtSoftCode.BackColor = System.Drawing.SystemColors.HighlightText
        Me.txtSoftCode.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.txtSoftCode.Location = New System.Drawing.Point(83, 14)
        Me.txtSoftCode.Name = "txtSoftCode"
        Me.txtSoftCode.ReadOnly = True
        Me.txtSoftCode.Size = New System.Drawing.Size(153, 21)
        Me.txtSoftCode.TabIndex = 1
        '
        'cmdCopy
        '
        Me.cmdCopy.Location = New System.Drawing.Point(236, 14)
        Me.cmdCopy.Name = "cmdCopy"
        Me.cmdCopy.Size = New System.Drawing.Size(56, 21)
        Me.cmdCopy.TabIndex = 2
        Me.cmdCopy.Text = "复制(&C)"
        Me.cmdCopy.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.Label2.Location = New System.Drawing.Point(7, 50)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(306, 27)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "说明：软件特征码是获得正式版授权许可文件的信息。"
        '
        'gb_reg
        '
        Me.gb_reg.Controls.Add(Me.labDate)
        Me.gb_reg.Controls.Add(Me.btnCommonReg)
        Me.gb_reg.Controls.Add(Me.btnReg)
        Me.gb_reg.Controls.Add(Me.labUser)
        Me.gb_reg.Controls.Add(Me.labPeriod)
        Me.gb_reg.Controls.Add(Me.labSid)
        Me.gb_reg.Controls.Add(Me.labStatus)
        Me.gb_reg.Controls.Add(Me.Label6)
        Me.gb_reg.Location = New System.Drawing.Point(11, 86)
        Me.gb_reg.Name = "gb_reg"
        Me.gb_reg.Size = New System.Drawing.Size(290, 129)
        Me.gb_reg.TabIndex = 8
        Me.gb_reg.TabStop = False
        Me.gb_reg.Text = "注册信息"
        '
        'labDate
        '
        Me.labDate.Location = New System.Drawing.Point(80, 89)
        Me.labDate.Name = "labDate"
        Me.labDate.Size = New System.Drawing.Size(192, 25)
        Me.labDate.TabIndex = 6
        '
        'btnCommonReg
        '
        Me.btnCommonReg.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnCommonReg.Location = New System.Drawing.Point(164, 55)
        Me.btnCommonReg.Name = "btnCommonReg"
        Me.btnCommonReg.Size = New System.Drawing.Size(90, 60)
        Me.btnCommonReg.TabIndex = 10
        Me.btnCommonReg.Text = "离线注册"
        '
        'btnReg
        '
        Me.btnReg.Font = New System.Drawing.Font("宋体", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.btnReg.Location = New System.Drawing.Point(36, 55)
        Me.btnReg.Name = "btnReg"
        Me.btnReg.Size = New System.Drawing.Size(90, 60)
        Me.btnReg.TabIndex = 9
        Me.btnReg.Text = "在线注册"
        '
        'labUser
        '
        Me.labUser.Location = New System.Drawing.Point(80, 56)
        Me.labUser.Name = "labUser"
        Me.labUser.Size = New System.Drawing.Size(192, 16)
        Me.labUser.TabIndex = 5
        '
        'labPeriod
        '
        Me.labPeriod.Location = New System.Drawing.Point(8, 89)
        Me.labPeriod.Name = "labPeriod"
        Me.labPeriod.Size = New System.Drawing.Size(66, 16)
        Me.labPeriod.TabIndex = 3
        Me.labPeriod.Text = "授权期间："
        Me.labPeriod.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labSid
        '
        Me.labSid.Location = New System.Drawing.Point(8, 56)
        Me.labSid.Name = "labSid"
        Me.labSid.Size = New System.Drawing.Size(66, 16)
        Me.labSid.TabIndex = 2
        Me.labSid.Text = "授 权 给："
        Me.labSid.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'labStatus
        '
        Me.labStatus.Location = New System.Drawing.Point(79, 22)
        Me.labStatus.Name = "labStatus"
        Me.labStatus.Size = New System.Drawing.Size(202, 16)
        Me.labStatus.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(66, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "软件状态："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(211, 226)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(90, 27)
        Me.btnExit.TabIndex = 11
        Me.btnExit.Text = "关闭"
        '
        'Label3
        '
        Me.Label3.ForeColor = System.Drawing.Color.Red
        Me.Label3.Location = New System.Drawing.Point(11, 226)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(194, 18)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "建议使用在线注册，简单快捷。"
        '
        'frmReg
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(313, 264)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.gb_reg)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cmdCopy)
        Me.Controls.Add(Me.txtSoftCode)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmReg"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "软件注册"
        Me.gb_reg.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub

    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtSoftCode As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents gb_reg As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents labSid As System.Windows.Forms.Label
    Friend WithEvents labPeriod As System.Windows.Forms.Label
    Friend WithEvents cmdCopy As System.Windows.Forms.Button
    Friend WithEvents labStatus As System.Windows.Forms.Label
    Friend WithEvents labUser As System.Windows.Forms.Label
    Friend WithEvents labDate As System.Windows.Forms.Label
    Friend WithEvents btnCommonReg As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnReg As System.Windows.Forms.Button
End Class
