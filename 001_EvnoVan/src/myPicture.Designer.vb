<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myPicture
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.pbMypictureBox = New System.Windows.Forms.PictureBox
        CType(Me.pbMypictureBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbMypictureBox
        '
        Me.pbMypictureBox.BackColor = System.Drawing.Color.Transparent
        Me.pbMypictureBox.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.pbMypictureBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pbMypictureBox.Location = New System.Drawing.Point(0, 0)
        Me.pbMypictureBox.Name = "pbMypictureBox"
        Me.pbMypictureBox.Size = New System.Drawing.Size(157, 103)
        Me.pbMypictureBox.TabIndex = 0
        Me.pbMypictureBox.TabStop = False
        '
        'myPicture
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.pbMypictureBox)
        Me.DoubleBuffered = True
        Me.Name = "myPicture"
        Me.Size = New System.Drawing.Size(157, 103)
        CType(Me.pbMypictureBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pbMypictureBox As System.Windows.Forms.PictureBox

End Class
