Partial Class frmEditImage
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents pcb As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnRotate As System.Windows.Forms.Button
    Friend WithEvents NoCut As System.Windows.Forms.RadioButton
    Friend WithEvents TopCut As System.Windows.Forms.RadioButton
    Friend WithEvents BottomCut As System.Windows.Forms.RadioButton
    Friend WithEvents LeftCut As System.Windows.Forms.RadioButton
    Friend WithEvents RightCut As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents labSelect As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents labDirection As System.Windows.Forms.Label
    Friend WithEvents btnInit As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnSave As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents sfd As System.Windows.Forms.SaveFileDialog
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents txtDegree As NumericTextBox
    Friend WithEvents lblShowCutImage As System.Windows.Forms.Label

    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmEditImage))
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnInit = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.NoCut = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnRotate = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.TopCut = New System.Windows.Forms.RadioButton
        Me.BottomCut = New System.Windows.Forms.RadioButton
        Me.LeftCut = New System.Windows.Forms.RadioButton
        Me.RightCut = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnSave = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.lblShowCutImage = New System.Windows.Forms.Label
        Me.pcb = New System.Windows.Forms.PictureBox
        Me.labSelect = New System.Windows.Forms.Label
        Me.labDirection = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.sfd = New System.Windows.Forms.SaveFileDialog
        Me.txtDegree = New EvnoVan.NumericTextBox
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.pcb, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pcb.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.txtDegree)
        Me.Panel2.Controls.Add(Me.btnExit)
        Me.Panel2.Controls.Add(Me.btnInit)
        Me.Panel2.Controls.Add(Me.Label4)
        Me.Panel2.Controls.Add(Me.Label5)
        Me.Panel2.Controls.Add(Me.NoCut)
        Me.Panel2.Controls.Add(Me.Label2)
        Me.Panel2.Controls.Add(Me.btnRotate)
        Me.Panel2.Controls.Add(Me.Label1)
        Me.Panel2.Controls.Add(Me.TopCut)
        Me.Panel2.Controls.Add(Me.BottomCut)
        Me.Panel2.Controls.Add(Me.LeftCut)
        Me.Panel2.Controls.Add(Me.RightCut)
        Me.Panel2.Controls.Add(Me.btnCancel)
        Me.Panel2.Controls.Add(Me.btnSave)
        Me.Panel2.Controls.Add(Me.btnOk)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel2.Location = New System.Drawing.Point(0, 0)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(153, 566)
        Me.Panel2.TabIndex = 5
        '
        'btnExit
        '
        Me.btnExit.Location = New System.Drawing.Point(76, 320)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(56, 24)
        Me.btnExit.TabIndex = 9
        Me.btnExit.Text = "关闭(&C)"
        '
        'btnInit
        '
        Me.btnInit.Location = New System.Drawing.Point(20, 256)
        Me.btnInit.Name = "btnInit"
        Me.btnInit.Size = New System.Drawing.Size(56, 24)
        Me.btnInit.TabIndex = 8
        Me.btnInit.Text = "原图(&I)"
        '
        'Label4
        '
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label4.Location = New System.Drawing.Point(0, 358)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(153, 80)
        Me.Label4.TabIndex = 7
        '
        'Label5
        '
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(0, 438)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(153, 128)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "操作提示：" & vbCr & "反方向旋转请输入负数；" & vbCr & "裁剪时，单击以确定位置，双击" & _
        "进行裁剪。"
        '
        'NoCut
        '
        Me.NoCut.Checked = True
        Me.NoCut.Location = New System.Drawing.Point(20, 112)
        Me.NoCut.Name = "NoCut"
        Me.NoCut.Size = New System.Drawing.Size(120, 24)
        Me.NoCut.TabIndex = 4
        Me.NoCut.TabStop = True
        Me.NoCut.Text = "不裁剪(&N)"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(12, 88)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 16)
        Me.Label2.TabIndex = 3
        Me.Label2.Text = "裁剪底图："
        '
        'btnRotate
        '
        Me.btnRotate.Location = New System.Drawing.Point(76, 48)
        Me.btnRotate.Name = "btnRotate"
        Me.btnRotate.Size = New System.Drawing.Size(56, 21)
        Me.btnRotate.TabIndex = 2
        Me.btnRotate.Text = "旋转(&R)"
        Me.btnRotate.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(12, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 16)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "旋转底图："
        '
        'TopCut
        '
        Me.TopCut.Location = New System.Drawing.Point(20, 136)
        Me.TopCut.Name = "TopCut"
        Me.TopCut.Size = New System.Drawing.Size(120, 24)
        Me.TopCut.TabIndex = 4
        Me.TopCut.Text = "从上方裁剪┻"
        '
        'BottomCut
        '
        Me.BottomCut.Location = New System.Drawing.Point(20, 160)
        Me.BottomCut.Name = "BottomCut"
        Me.BottomCut.Size = New System.Drawing.Size(120, 24)
        Me.BottomCut.TabIndex = 4
        Me.BottomCut.Text = "从下方裁剪┳"
        '
        'LeftCut
        '
        Me.LeftCut.Location = New System.Drawing.Point(20, 184)
        Me.LeftCut.Name = "LeftCut"
        Me.LeftCut.Size = New System.Drawing.Size(120, 24)
        Me.LeftCut.TabIndex = 4
        Me.LeftCut.Text = "从左边裁剪┫"
        '
        'RightCut
        '
        Me.RightCut.Location = New System.Drawing.Point(20, 208)
        Me.RightCut.Name = "RightCut"
        Me.RightCut.Size = New System.Drawing.Size(120, 24)
        Me.RightCut.TabIndex = 4
        Me.RightCut.Text = "从右边裁剪┣"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(76, 256)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(56, 24)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "撤消(&U)"
        '
        'btnSave
        '
        Me.btnSave.Location = New System.Drawing.Point(20, 288)
        Me.btnSave.Name = "btnSave"
        Me.btnSave.Size = New System.Drawing.Size(56, 24)
        Me.btnSave.TabIndex = 8
        Me.btnSave.Text = "另存(&A)"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(76, 288)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(56, 24)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Text = "保存(&S)"
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BackColor = System.Drawing.SystemColors.ControlDark
        Me.Panel1.Controls.Add(Me.lblShowCutImage)
        Me.Panel1.Controls.Add(Me.pcb)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel1.Location = New System.Drawing.Point(153, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(639, 566)
        Me.Panel1.TabIndex = 6
        '
        'lblShowCutImage
        '
        Me.lblShowCutImage.BackColor = System.Drawing.Color.Transparent
        Me.lblShowCutImage.Font = New System.Drawing.Font("宋体", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblShowCutImage.Location = New System.Drawing.Point(141, 80)
        Me.lblShowCutImage.Margin = New System.Windows.Forms.Padding(0)
        Me.lblShowCutImage.Name = "lblShowCutImage"
        Me.lblShowCutImage.Size = New System.Drawing.Size(100, 23)
        Me.lblShowCutImage.TabIndex = 4
        Me.lblShowCutImage.Text = "Label6"
        Me.lblShowCutImage.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblShowCutImage.Visible = False
        '
        'pcb
        '
        Me.pcb.Controls.Add(Me.labSelect)
        Me.pcb.Controls.Add(Me.labDirection)
        Me.pcb.Location = New System.Drawing.Point(0, 0)
        Me.pcb.Name = "pcb"
        Me.pcb.Size = New System.Drawing.Size(336, 208)
        Me.pcb.TabIndex = 3
        Me.pcb.TabStop = False
        '
        'labSelect
        '
        Me.labSelect.BackColor = System.Drawing.Color.Red
        Me.labSelect.Location = New System.Drawing.Point(56, 144)
        Me.labSelect.Name = "labSelect"
        Me.labSelect.Size = New System.Drawing.Size(240, 24)
        Me.labSelect.TabIndex = 5
        Me.labSelect.Visible = False
        '
        'labDirection
        '
        Me.labDirection.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labDirection.ForeColor = System.Drawing.Color.Blue
        Me.labDirection.Location = New System.Drawing.Point(40, 64)
        Me.labDirection.Name = "labDirection"
        Me.labDirection.Size = New System.Drawing.Size(104, 16)
        Me.labDirection.TabIndex = 4
        Me.labDirection.Visible = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.SystemColors.Highlight
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Left
        Me.Label3.Location = New System.Drawing.Point(153, 0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(2, 566)
        Me.Label3.TabIndex = 7
        '
        'sfd
        '
        Me.sfd.Filter = "JPG文件(*.jpg)|*.jpg|GIF文件(*.gif)|*.gif|PNG文件(*.png)|*.png|BMP位图(*.bmp)|*.bmp|所有文" & _
        "件(*.*)|*.*"
        Me.sfd.Title = "底图另存为"
        '
        'txtDegree
        '
        Me.txtDegree.Digits = 1
        Me.txtDegree.IsNegative = True
        Me.txtDegree.Location = New System.Drawing.Point(14, 47)
        Me.txtDegree.Name = "txtDegree"
        Me.txtDegree.Size = New System.Drawing.Size(62, 21)
        Me.txtDegree.TabIndex = 10
        Me.txtDegree.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmEditImage
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.AutoSize = True
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.Panel2)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditImage"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "编辑底图"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        CType(Me.pcb, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pcb.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
End Class
