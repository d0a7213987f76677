<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDesign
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmDesign))
        Me.DocumentSpace1 = New EvnoVan.NControls.DocumentSpace
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.SuspendLayout()
        '
        'DocumentSpace1
        '
        Me.DocumentSpace1.BackColor = System.Drawing.SystemColors.Control
        Me.DocumentSpace1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DocumentSpace1.FilePath = ""
        Me.DocumentSpace1.Location = New System.Drawing.Point(0, 0)
        Me.DocumentSpace1.Name = "DocumentSpace1"
        Me.DocumentSpace1.Size = New System.Drawing.Size(1055, 547)
        Me.DocumentSpace1.TabIndex = 0
        '
        'FrmDesign
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(1055, 547)
        Me.Controls.Add(Me.DocumentSpace1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Menu = Me.MainMenu1
        Me.Name = "FrmDesign"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "票据设计"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DocumentSpace1 As EvnoVan.NControls.DocumentSpace
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
End Class
