<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class QRCode
    Inherits System.Windows.Forms.UserControl

    'UserControl1 重写 Dispose，以清理组件列表。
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
        Me.pbQRCode = New System.Windows.Forms.PictureBox
        Me.rtbQRText = New System.Windows.Forms.RichTextBox
        CType(Me.pbQRCode, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbQRCode
        '
        Me.pbQRCode.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbQRCode.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pbQRCode.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbQRCode.Location = New System.Drawing.Point(0, 0)
        Me.pbQRCode.Name = "pbQRCode"
        Me.pbQRCode.Size = New System.Drawing.Size(150, 150)
        Me.pbQRCode.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.pbQRCode.TabIndex = 0
        Me.pbQRCode.TabStop = False
        '
        'rtbQRText
        '
        Me.rtbQRText.Anchor = CType((System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtbQRText.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.rtbQRText.Location = New System.Drawing.Point(27, 61)
        Me.rtbQRText.MaxLength = 200
        Me.rtbQRText.Name = "rtbQRText"
        Me.rtbQRText.Size = New System.Drawing.Size(95, 25)
        Me.rtbQRText.TabIndex = 1
        Me.rtbQRText.Text = ""
        Me.rtbQRText.Visible = False
        '
        'QRCode
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.rtbQRText)
        Me.Controls.Add(Me.pbQRCode)
        Me.DoubleBuffered = True
        Me.Name = "QRCode"
        CType(Me.pbQRCode, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbQRCode As System.Windows.Forms.PictureBox
    Friend WithEvents rtbQRText As System.Windows.Forms.RichTextBox

End Class
