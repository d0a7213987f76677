Partial Class NoteType
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(NoteType))
        Me.pbxCollapse = New System.Windows.Forms.PictureBox
        Me.pbxExpand = New System.Windows.Forms.PictureBox
        Me.labTypeName = New System.Windows.Forms.Label
        CType(Me.pbxCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbxExpand, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pbxCollapse
        '
        Me.pbxCollapse.Image = CType(resources.GetObject("pbxCollapse.Image"), System.Drawing.Image)
        Me.pbxCollapse.Location = New System.Drawing.Point(16, 6)
        Me.pbxCollapse.Name = "pbxCollapse"
        Me.pbxCollapse.Size = New System.Drawing.Size(18, 17)
        Me.pbxCollapse.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxCollapse.TabIndex = 0
        Me.pbxCollapse.TabStop = False
        '
        'pbxExpand
        '
        Me.pbxExpand.Image = CType(resources.GetObject("pbxExpand.Image"), System.Drawing.Image)
        Me.pbxExpand.Location = New System.Drawing.Point(16, 6)
        Me.pbxExpand.Name = "pbxExpand"
        Me.pbxExpand.Size = New System.Drawing.Size(18, 17)
        Me.pbxExpand.SizeMode = System.Windows.Forms.PictureBoxSizeMode.AutoSize
        Me.pbxExpand.TabIndex = 0
        Me.pbxExpand.TabStop = False
        Me.pbxExpand.Visible = False
        '
        'labTypeName
        '
        Me.labTypeName.AutoSize = True
        Me.labTypeName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.labTypeName.Location = New System.Drawing.Point(38, 8)
        Me.labTypeName.Name = "labTypeName"
        Me.labTypeName.Size = New System.Drawing.Size(41, 12)
        Me.labTypeName.TabIndex = 1
        Me.labTypeName.Text = "Label1"
        Me.labTypeName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NoteType
        '
        Me.Controls.Add(Me.labTypeName)
        Me.Controls.Add(Me.pbxCollapse)
        Me.Controls.Add(Me.pbxExpand)
        Me.DoubleBuffered = True
        Me.Name = "NoteType"
        Me.Size = New System.Drawing.Size(368, 28)
        CType(Me.pbxCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbxExpand, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents pbxCollapse As System.Windows.Forms.PictureBox
    Friend WithEvents pbxExpand As System.Windows.Forms.PictureBox
    Friend WithEvents labTypeName As System.Windows.Forms.Label

End Class
