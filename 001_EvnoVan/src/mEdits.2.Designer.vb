<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mEdits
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.rbMyTextBox = New System.Windows.Forms.RichTextBox()
        Me.lblmyHideLabel = New System.Windows.Forms.Label()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.redo = New System.Windows.Forms.ToolStripMenuItem()
        Me.undo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator()
        Me.clip = New System.Windows.Forms.ToolStripMenuItem()
        Me.copy = New System.Windows.Forms.ToolStripMenuItem()
        Me.paste = New System.Windows.Forms.ToolStripMenuItem()
        Me.delete = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator()
        Me.selectall = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbMyTextBox
        '
        Me.rbMyTextBox.BackColor = System.Drawing.Color.White
        Me.rbMyTextBox.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rbMyTextBox.DetectUrls = False
        Me.rbMyTextBox.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rbMyTextBox.Location = New System.Drawing.Point(0, 0)
        Me.rbMyTextBox.Margin = New System.Windows.Forms.Padding(0)
        Me.rbMyTextBox.Name = "rbMyTextBox"
        Me.rbMyTextBox.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.rbMyTextBox.Size = New System.Drawing.Size(136, 89)
        Me.rbMyTextBox.TabIndex = 0
        Me.rbMyTextBox.Text = ""
        '
        'lblmyHideLabel
        '
        Me.lblmyHideLabel.BackColor = System.Drawing.Color.Transparent
        Me.lblmyHideLabel.Location = New System.Drawing.Point(23, 31)
        Me.lblmyHideLabel.Name = "lblmyHideLabel"
        Me.lblmyHideLabel.Size = New System.Drawing.Size(100, 23)
        Me.lblmyHideLabel.TabIndex = 1
        Me.lblmyHideLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblmyHideLabel.Visible = False
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.redo, Me.undo, Me.ToolStripMenuItem1, Me.clip, Me.copy, Me.paste, Me.delete, Me.ToolStripMenuItem2, Me.selectall})
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.ShowImageMargin = False
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(128, 192)
        '
        'redo
        '
        Me.redo.Name = "redo"
        Me.redo.Size = New System.Drawing.Size(127, 22)
        Me.redo.Text = "重做(&R)"
        '
        'undo
        '
        Me.undo.Name = "undo"
        Me.undo.Size = New System.Drawing.Size(127, 22)
        Me.undo.Text = "取消(&U)"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(124, 6)
        '
        'clip
        '
        Me.clip.Name = "clip"
        Me.clip.Size = New System.Drawing.Size(127, 22)
        Me.clip.Text = "剪切(&T)"
        '
        'copy
        '
        Me.copy.Name = "copy"
        Me.copy.Size = New System.Drawing.Size(127, 22)
        Me.copy.Text = "复制(&C)"
        '
        'paste
        '
        Me.paste.Name = "paste"
        Me.paste.Size = New System.Drawing.Size(127, 22)
        Me.paste.Text = "粘贴(&P)"
        '
        'delete
        '
        Me.delete.Name = "delete"
        Me.delete.Size = New System.Drawing.Size(127, 22)
        Me.delete.Text = "清除(&D)"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(124, 6)
        '
        'selectall
        '
        Me.selectall.Name = "selectall"
        Me.selectall.Size = New System.Drawing.Size(127, 22)
        Me.selectall.Text = "全选(&A)"
        '
        'mEdits
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.White
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblmyHideLabel)
        Me.Controls.Add(Me.rbMyTextBox)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "mEdits"
        Me.Size = New System.Drawing.Size(136, 89)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
