<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPatchMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmPatchMain))
        Me.Label1 = New System.Windows.Forms.Label
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.txtPatchPath = New System.Windows.Forms.TextBox
        Me.btnSelect = New System.Windows.Forms.Button
        Me.rtbContext = New System.Windows.Forms.RichTextBox
        Me.btnInstall = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.btnText = New System.Windows.Forms.Button
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.LinkLabshop = New System.Windows.Forms.LinkLabel
        Me.Label2 = New System.Windows.Forms.Label
        Me.linklabeis100 = New System.Windows.Forms.LinkLabel
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 73)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(149, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "请选择万能票据安装目录："
        '
        'txtPatchPath
        '
        Me.txtPatchPath.Location = New System.Drawing.Point(14, 93)
        Me.txtPatchPath.Margin = New System.Windows.Forms.Padding(0)
        Me.txtPatchPath.Name = "txtPatchPath"
        Me.txtPatchPath.Size = New System.Drawing.Size(413, 21)
        Me.txtPatchPath.TabIndex = 3
        '
        'btnSelect
        '
        Me.btnSelect.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSelect.Location = New System.Drawing.Point(430, 91)
        Me.btnSelect.Name = "btnSelect"
        Me.btnSelect.Size = New System.Drawing.Size(75, 23)
        Me.btnSelect.TabIndex = 4
        Me.btnSelect.Text = "浏览..."
        Me.btnSelect.UseVisualStyleBackColor = True
        '
        'rtbContext
        '
        Me.rtbContext.BackColor = System.Drawing.Color.White
        Me.rtbContext.Location = New System.Drawing.Point(14, 120)
        Me.rtbContext.Margin = New System.Windows.Forms.Padding(0)
        Me.rtbContext.Name = "rtbContext"
        Me.rtbContext.ReadOnly = True
        Me.rtbContext.Size = New System.Drawing.Size(490, 133)
        Me.rtbContext.TabIndex = 5
        Me.rtbContext.Text = ""
        '
        'btnInstall
        '
        Me.btnInstall.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInstall.Location = New System.Drawing.Point(232, 259)
        Me.btnInstall.Name = "btnInstall"
        Me.btnInstall.Size = New System.Drawing.Size(75, 24)
        Me.btnInstall.TabIndex = 6
        Me.btnInstall.Text = "安装(&A)"
        Me.btnInstall.UseVisualStyleBackColor = True
        '
        'btnExit
        '
        Me.btnExit.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnExit.Location = New System.Drawing.Point(322, 259)
        Me.btnExit.Margin = New System.Windows.Forms.Padding(0)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 24)
        Me.btnExit.TabIndex = 7
        Me.btnExit.Text = "退出(&E)"
        Me.btnExit.UseVisualStyleBackColor = True
        '
        'btnText
        '
        Me.btnText.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnText.Location = New System.Drawing.Point(412, 259)
        Me.btnText.Name = "btnText"
        Me.btnText.Size = New System.Drawing.Size(92, 24)
        Me.btnText.TabIndex = 8
        Me.btnText.Text = "自述文件(&R)"
        Me.btnText.UseVisualStyleBackColor = True
        '
        'PictureBox2
        '
        Me.PictureBox2.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.PictureBox2.Image = Global.PatchInstall.My.Resources.Resources.kdpt
        Me.PictureBox2.Location = New System.Drawing.Point(14, 259)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(133, 26)
        Me.PictureBox2.TabIndex = 10
        Me.PictureBox2.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackgroundImage = Global.PatchInstall.My.Resources.Resources.QJBlogo
        Me.PictureBox1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Location = New System.Drawing.Point(0, 0)
        Me.PictureBox1.Margin = New System.Windows.Forms.Padding(0)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(517, 66)
        Me.PictureBox1.TabIndex = 1
        Me.PictureBox1.TabStop = False
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.BackColor = System.Drawing.Color.Transparent
        Me.Label3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label3.Location = New System.Drawing.Point(266, 293)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 16
        Me.Label3.Text = "网上商城："
        '
        'LinkLabshop
        '
        Me.LinkLabshop.AutoSize = True
        Me.LinkLabshop.BackColor = System.Drawing.Color.Transparent
        Me.LinkLabshop.LinkColor = System.Drawing.SystemColors.Desktop
        Me.LinkLabshop.Location = New System.Drawing.Point(336, 293)
        Me.LinkLabshop.Name = "LinkLabshop"
        Me.LinkLabshop.Size = New System.Drawing.Size(131, 12)
        Me.LinkLabshop.TabIndex = 15
        Me.LinkLabshop.TabStop = True
        Me.LinkLabshop.Text = "http://shop.vendor.example"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.BackColor = System.Drawing.Color.Transparent
        Me.Label2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label2.Location = New System.Drawing.Point(16, 292)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "官方网站："
        '
        'linklabeis100
        '
        Me.linklabeis100.AutoSize = True
        Me.linklabeis100.BackColor = System.Drawing.Color.Transparent
        Me.linklabeis100.LinkColor = System.Drawing.SystemColors.Desktop
        Me.linklabeis100.Location = New System.Drawing.Point(86, 293)
        Me.linklabeis100.Name = "linklabeis100"
        Me.linklabeis100.Size = New System.Drawing.Size(131, 12)
        Me.linklabeis100.TabIndex = 13
        Me.linklabeis100.TabStop = True
        Me.linklabeis100.Text = "http://www.vendor.example"
        '
        'FrmPatchMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(517, 314)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.LinkLabshop)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.linklabeis100)
        Me.Controls.Add(Me.PictureBox2)
        Me.Controls.Add(Me.btnText)
        Me.Controls.Add(Me.btnExit)
        Me.Controls.Add(Me.btnInstall)
        Me.Controls.Add(Me.rtbContext)
        Me.Controls.Add(Me.btnSelect)
        Me.Controls.Add(Me.txtPatchPath)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.PictureBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPatchMain"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "金蝶万能票据旗舰版补丁"
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents FolderBrowserDialog1 As System.Windows.Forms.FolderBrowserDialog
    Friend WithEvents txtPatchPath As System.Windows.Forms.TextBox
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents rtbContext As System.Windows.Forms.RichTextBox
    Friend WithEvents btnInstall As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
    Friend WithEvents btnText As System.Windows.Forms.Button
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents LinkLabshop As System.Windows.Forms.LinkLabel
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents linklabeis100 As System.Windows.Forms.LinkLabel

End Class
