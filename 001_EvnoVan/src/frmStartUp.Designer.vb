<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStartUp
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents rbnNoTips As System.Windows.Forms.RadioButton
    Friend WithEvents rbnTips As System.Windows.Forms.RadioButton
    Friend WithEvents rbnNoAutoUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents rbnAutoUpdate As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnChooseUpdatePath As System.Windows.Forms.Button
    Friend WithEvents txtAutoUpdatePath As System.Windows.Forms.TextBox

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxFunction As System.Windows.Forms.ComboBox
    Friend WithEvents btnDefaultFunction As System.Windows.Forms.RadioButton
    Friend WithEvents btnFunction As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectDoc As System.Windows.Forms.Button
    Friend WithEvents ckbDoc As System.Windows.Forms.CheckBox
    Friend WithEvents btnDefaultType As System.Windows.Forms.RadioButton
    Friend WithEvents btnType As System.Windows.Forms.RadioButton
    Friend WithEvents btnSelectType As System.Windows.Forms.Button
    Friend WithEvents btnDefault As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents labType As System.Windows.Forms.TextBox
    Friend WithEvents labDoc As System.Windows.Forms.TextBox

    'WARNING: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmStartUp))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.cbxFunction = New System.Windows.Forms.ComboBox
        Me.btnDefaultFunction = New System.Windows.Forms.RadioButton
        Me.btnFunction = New System.Windows.Forms.RadioButton
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.labType = New System.Windows.Forms.TextBox
        Me.btnSelectDoc = New System.Windows.Forms.Button
        Me.ckbDoc = New System.Windows.Forms.CheckBox
        Me.btnDefaultType = New System.Windows.Forms.RadioButton
        Me.btnType = New System.Windows.Forms.RadioButton
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnSelectType = New System.Windows.Forms.Button
        Me.labDoc = New System.Windows.Forms.TextBox
        Me.btnDefault = New System.Windows.Forms.Button
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Panel2 = New System.Windows.Forms.Panel
        Me.rbnNoAutoUpdate = New System.Windows.Forms.RadioButton
        Me.rbnAutoUpdate = New System.Windows.Forms.RadioButton
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.rbnNoTips = New System.Windows.Forms.RadioButton
        Me.rbnTips = New System.Windows.Forms.RadioButton
        Me.Label4 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.btnChooseUpdatePath = New System.Windows.Forms.Button
        Me.txtAutoUpdatePath = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.PictureBox1)
        Me.GroupBox1.Controls.Add(Me.cbxFunction)
        Me.GroupBox1.Controls.Add(Me.btnDefaultFunction)
        Me.GroupBox1.Controls.Add(Me.btnFunction)
        Me.GroupBox1.Location = New System.Drawing.Point(9, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(464, 104)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "主功能选项"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(72, 24)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(360, 18)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "可设置启动程序时，将自动指向的主功能选项。"
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(16, 24)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox1.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'cbxFunction
        '
        Me.cbxFunction.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxFunction.Enabled = False
        Me.cbxFunction.Location = New System.Drawing.Point(230, 77)
        Me.cbxFunction.Name = "cbxFunction"
        Me.cbxFunction.Size = New System.Drawing.Size(123, 20)
        Me.cbxFunction.TabIndex = 2
        '
        'btnDefaultFunction
        '
        Me.btnDefaultFunction.Checked = True
        Me.btnDefaultFunction.Location = New System.Drawing.Point(74, 45)
        Me.btnDefaultFunction.Name = "btnDefaultFunction"
        Me.btnDefaultFunction.Size = New System.Drawing.Size(184, 24)
        Me.btnDefaultFunction.TabIndex = 0
        Me.btnDefaultFunction.TabStop = True
        Me.btnDefaultFunction.Text = "最后一次所使用的功能(默认)"
        '
        'btnFunction
        '
        Me.btnFunction.Location = New System.Drawing.Point(74, 73)
        Me.btnFunction.Name = "btnFunction"
        Me.btnFunction.Size = New System.Drawing.Size(152, 24)
        Me.btnFunction.TabIndex = 1
        Me.btnFunction.Text = "指定一个主功能选项："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.labType)
        Me.GroupBox2.Controls.Add(Me.btnSelectDoc)
        Me.GroupBox2.Controls.Add(Me.ckbDoc)
        Me.GroupBox2.Controls.Add(Me.btnDefaultType)
        Me.GroupBox2.Controls.Add(Me.btnType)
        Me.GroupBox2.Controls.Add(Me.PictureBox2)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.btnSelectType)
        Me.GroupBox2.Controls.Add(Me.labDoc)
        Me.GroupBox2.Location = New System.Drawing.Point(9, 113)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(464, 160)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "类型及模板"
        '
        'labType
        '
        Me.labType.BackColor = System.Drawing.Color.White
        Me.labType.Location = New System.Drawing.Point(160, 80)
        Me.labType.Name = "labType"
        Me.labType.ReadOnly = True
        Me.labType.Size = New System.Drawing.Size(232, 21)
        Me.labType.TabIndex = 8
        '
        'btnSelectDoc
        '
        Me.btnSelectDoc.Enabled = False
        Me.btnSelectDoc.Location = New System.Drawing.Point(392, 128)
        Me.btnSelectDoc.Name = "btnSelectDoc"
        Me.btnSelectDoc.Size = New System.Drawing.Size(64, 21)
        Me.btnSelectDoc.TabIndex = 8
        Me.btnSelectDoc.Text = "选择..."
        Me.btnSelectDoc.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'ckbDoc
        '
        Me.ckbDoc.Location = New System.Drawing.Point(24, 104)
        Me.ckbDoc.Name = "ckbDoc"
        Me.ckbDoc.Size = New System.Drawing.Size(160, 24)
        Me.ckbDoc.TabIndex = 6
        Me.ckbDoc.Text = "设置启动文档"
        '
        'btnDefaultType
        '
        Me.btnDefaultType.Checked = True
        Me.btnDefaultType.Location = New System.Drawing.Point(24, 56)
        Me.btnDefaultType.Name = "btnDefaultType"
        Me.btnDefaultType.Size = New System.Drawing.Size(184, 24)
        Me.btnDefaultType.TabIndex = 3
        Me.btnDefaultType.TabStop = True
        Me.btnDefaultType.Text = "最后一次所展开的类型(默认)"
        '
        'btnType
        '
        Me.btnType.Location = New System.Drawing.Point(24, 80)
        Me.btnType.Name = "btnType"
        Me.btnType.Size = New System.Drawing.Size(136, 24)
        Me.btnType.TabIndex = 4
        Me.btnType.Text = "指定一个展开类型："
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(16, 16)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(40, 40)
        Me.PictureBox2.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(72, 24)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(376, 32)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "设置启动程序时，将自动展开的模板类型；以及启动时是否打开指定模板的编辑界面。"
        '
        'btnSelectType
        '
        Me.btnSelectType.Enabled = False
        Me.btnSelectType.Location = New System.Drawing.Point(392, 80)
        Me.btnSelectType.Name = "btnSelectType"
        Me.btnSelectType.Size = New System.Drawing.Size(64, 21)
        Me.btnSelectType.TabIndex = 5
        Me.btnSelectType.Text = "选择..."
        Me.btnSelectType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'labDoc
        '
        Me.labDoc.BackColor = System.Drawing.Color.White
        Me.labDoc.Location = New System.Drawing.Point(24, 128)
        Me.labDoc.Name = "labDoc"
        Me.labDoc.ReadOnly = True
        Me.labDoc.Size = New System.Drawing.Size(368, 21)
        Me.labDoc.TabIndex = 7
        '
        'btnDefault
        '
        Me.btnDefault.Location = New System.Drawing.Point(201, 420)
        Me.btnDefault.Name = "btnDefault"
        Me.btnDefault.Size = New System.Drawing.Size(80, 24)
        Me.btnDefault.TabIndex = 2
        Me.btnDefault.Text = "默认(&D)"
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(297, 420)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(80, 24)
        Me.btnOk.TabIndex = 2
        Me.btnOk.Text = "确定(&O)"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(393, 420)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(80, 24)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取消(&C)"
        '
        'GroupBox3
        '
        Me.GroupBox3.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox3.Controls.Add(Me.Panel2)
        Me.GroupBox3.Controls.Add(Me.Panel1)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.GroupBox5)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.GroupBox4)
        Me.GroupBox3.Location = New System.Drawing.Point(9, 278)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(464, 74)
        Me.GroupBox3.TabIndex = 3
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "提醒设置"
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.rbnNoAutoUpdate)
        Me.Panel2.Controls.Add(Me.rbnAutoUpdate)
        Me.Panel2.Location = New System.Drawing.Point(24, 78)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(424, 33)
        Me.Panel2.TabIndex = 9
        Me.Panel2.Visible = False
        '
        'rbnNoAutoUpdate
        '
        Me.rbnNoAutoUpdate.AutoSize = True
        Me.rbnNoAutoUpdate.Location = New System.Drawing.Point(233, 8)
        Me.rbnNoAutoUpdate.Name = "rbnNoAutoUpdate"
        Me.rbnNoAutoUpdate.Size = New System.Drawing.Size(107, 16)
        Me.rbnNoAutoUpdate.TabIndex = 2
        Me.rbnNoAutoUpdate.Text = "不询问是否升级"
        Me.rbnNoAutoUpdate.UseVisualStyleBackColor = True
        '
        'rbnAutoUpdate
        '
        Me.rbnAutoUpdate.AutoSize = True
        Me.rbnAutoUpdate.Checked = True
        Me.rbnAutoUpdate.Location = New System.Drawing.Point(6, 8)
        Me.rbnAutoUpdate.Name = "rbnAutoUpdate"
        Me.rbnAutoUpdate.Size = New System.Drawing.Size(143, 16)
        Me.rbnAutoUpdate.TabIndex = 1
        Me.rbnAutoUpdate.TabStop = True
        Me.rbnAutoUpdate.Text = "询问是否升级（默认）"
        Me.rbnAutoUpdate.UseVisualStyleBackColor = True
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.rbnNoTips)
        Me.Panel1.Controls.Add(Me.rbnTips)
        Me.Panel1.Location = New System.Drawing.Point(24, 34)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(421, 28)
        Me.Panel1.TabIndex = 8
        '
        'rbnNoTips
        '
        Me.rbnNoTips.AutoSize = True
        Me.rbnNoTips.Location = New System.Drawing.Point(233, 8)
        Me.rbnNoTips.Name = "rbnNoTips"
        Me.rbnNoTips.Size = New System.Drawing.Size(143, 16)
        Me.rbnNoTips.TabIndex = 1
        Me.rbnNoTips.Text = "不提示用户备份数据源"
        Me.rbnNoTips.UseVisualStyleBackColor = True
        '
        'rbnTips
        '
        Me.rbnTips.AutoSize = True
        Me.rbnTips.Checked = True
        Me.rbnTips.Location = New System.Drawing.Point(6, 8)
        Me.rbnTips.Name = "rbnTips"
        Me.rbnTips.Size = New System.Drawing.Size(179, 16)
        Me.rbnTips.TabIndex = 0
        Me.rbnTips.TabStop = True
        Me.rbnTips.Text = "提示用户备份数据源（默认）"
        Me.rbnTips.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(22, 20)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 18)
        Me.Label4.TabIndex = 7
        Me.Label4.Text = "退出软件时"
        '
        'GroupBox5
        '
        Me.GroupBox5.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox5.Location = New System.Drawing.Point(96, 26)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(349, 2)
        Me.GroupBox5.TabIndex = 6
        Me.GroupBox5.TabStop = False
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(22, 65)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(92, 18)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "有新版本文件时"
        Me.Label3.Visible = False
        '
        'GroupBox4
        '
        Me.GroupBox4.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.GroupBox4.Location = New System.Drawing.Point(115, 71)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(330, 2)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Visible = False
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.btnChooseUpdatePath)
        Me.GroupBox6.Controls.Add(Me.txtAutoUpdatePath)
        Me.GroupBox6.Location = New System.Drawing.Point(9, 359)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(464, 52)
        Me.GroupBox6.TabIndex = 4
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "自动备份数据源路径"
        '
        'btnChooseUpdatePath
        '
        Me.btnChooseUpdatePath.Location = New System.Drawing.Point(392, 20)
        Me.btnChooseUpdatePath.Name = "btnChooseUpdatePath"
        Me.btnChooseUpdatePath.Size = New System.Drawing.Size(64, 21)
        Me.btnChooseUpdatePath.TabIndex = 10
        Me.btnChooseUpdatePath.Text = "选择..."
        Me.btnChooseUpdatePath.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtAutoUpdatePath
        '
        Me.txtAutoUpdatePath.BackColor = System.Drawing.Color.White
        Me.txtAutoUpdatePath.Location = New System.Drawing.Point(24, 20)
        Me.txtAutoUpdatePath.Name = "txtAutoUpdatePath"
        Me.txtAutoUpdatePath.ReadOnly = True
        Me.txtAutoUpdatePath.Size = New System.Drawing.Size(368, 21)
        Me.txtAutoUpdatePath.TabIndex = 9
        '
        'frmStartUp
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(478, 451)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.btnDefault)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStartUp"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "启动状态设置"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.Panel2.ResumeLayout(False)
        Me.Panel2.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
