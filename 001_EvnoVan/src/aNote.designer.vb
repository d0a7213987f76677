Partial Class aNote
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
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(aNote))
        Me.NoteImg = New System.Windows.Forms.PictureBox
        Me.NoteName = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'NoteImg
        '
        Me.NoteImg.Image = CType(resources.GetObject("NoteImg.Image"), System.Drawing.Image)
        Me.NoteImg.Location = New System.Drawing.Point(16, 3)
        Me.NoteImg.Name = "NoteImg"
        Me.NoteImg.Size = New System.Drawing.Size(40, 40)
        Me.NoteImg.SizeMode = System.Windows.Forms.PictureBoxSizeMode.StretchImage
        Me.NoteImg.TabIndex = 0
        Me.NoteImg.TabStop = False
        '
        'NoteName
        '
        Me.NoteName.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.NoteName.Location = New System.Drawing.Point(72, 6)
        Me.NoteName.Name = "NoteName"
        Me.NoteName.Size = New System.Drawing.Size(200, 34)
        Me.NoteName.TabIndex = 1
        Me.NoteName.Text = "Label1"
        Me.NoteName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'aNote
        '
        Me.Controls.Add(Me.NoteName)
        Me.Controls.Add(Me.NoteImg)
        Me.Name = "aNote"
        Me.Size = New System.Drawing.Size(300, 48)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents NoteImg As System.Windows.Forms.PictureBox
    Friend WithEvents NoteName As System.Windows.Forms.Label

End Class
