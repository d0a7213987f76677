<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmStart
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    Friend WithEvents pctStart As System.Windows.Forms.PictureBox

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmStart))
        Me.pctStart = New System.Windows.Forms.PictureBox()
        Me.SuspendLayout()
        '
        'pctStart
        '
        Me.pctStart.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pctStart.Image = CType(resources.GetObject("pctStart.Image"), System.Drawing.Image)
        Me.pctStart.Location = New System.Drawing.Point(0, 0)
        Me.pctStart.Name = "pctStart"
        Me.pctStart.Size = New System.Drawing.Size(452, 285)
        Me.pctStart.TabIndex = 0
        Me.pctStart.TabStop = False
        '
        'frmStart
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(452, 285)
        Me.ControlBox = False
        Me.Controls.Add(Me.pctStart)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmStart"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)

    End Sub

End Class
