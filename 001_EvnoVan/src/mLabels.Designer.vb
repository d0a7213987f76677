<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mLabels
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
        Me.lblMylabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblMylabel
        '
        Me.lblMylabel.AutoEllipsis = True
        Me.lblMylabel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblMylabel.Location = New System.Drawing.Point(0, 0)
        Me.lblMylabel.Name = "lblMylabel"
        Me.lblMylabel.Size = New System.Drawing.Size(150, 91)
        Me.lblMylabel.TabIndex = 0
        Me.lblMylabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mLabels
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Transparent
        Me.Controls.Add(Me.lblMylabel)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "mLabels"
        Me.Size = New System.Drawing.Size(150, 91)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblMylabel As System.Windows.Forms.Label

End Class
