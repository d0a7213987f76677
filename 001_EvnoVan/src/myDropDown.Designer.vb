<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myDropDown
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
        Me.components = New System.ComponentModel.Container()
        Me.lblHideShow = New System.Windows.Forms.Label()
        Me.txtContext = New System.Windows.Forms.RichTextBox()
        Me.btnDrop = New System.Windows.Forms.Label()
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
        'lblHideShow
        '
        Me.lblHideShow.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHideShow.Location = New System.Drawing.Point(4, 17)
        Me.lblHideShow.Margin = New System.Windows.Forms.Padding(0)
        Me.lblHideShow.Name = "lblHideShow"
        Me.lblHideShow.Size = New System.Drawing.Size(100, 23)
        Me.lblHideShow.TabIndex = 3
        Me.lblHideShow.Visible = False
        '
        'txtContext
        '
        Me.txtContext.BackColor = System.Drawing.Color.White
        Me.txtContext.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtContext.DetectUrls = False
        Me.txtContext.Dock = System.Windows.Forms.DockStyle.Fill
        Me.txtContext.Location = New System.Drawing.Point(0, 0)
        Me.txtContext.Margin = New System.Windows.Forms.Padding(0)
        Me.txtContext.Name = "txtContext"
        Me.txtContext.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.None
        Me.txtContext.Size = New System.Drawing.Size(104, 21)
        Me.txtContext.TabIndex = 4
        Me.txtContext.Text = ""
        '
        'btnDrop
        '
        Me.btnDrop.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.btnDrop.Dock = System.Windows.Forms.DockStyle.Right
        Me.btnDrop.Image = My.Resources.Resources.sDown
        Me.btnDrop.Location = New System.Drawing.Point(88, 0)
        Me.btnDrop.Margin = New System.Windows.Forms.Padding(0)
        Me.btnDrop.Name = "btnDrop"
        Me.btnDrop.Size = New System.Drawing.Size(16, 21)
        Me.btnDrop.TabIndex = 5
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
        'myDropDown
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.Controls.Add(Me.btnDrop)
        Me.Controls.Add(Me.txtContext)
        Me.Controls.Add(Me.lblHideShow)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "myDropDown"
        Me.Size = New System.Drawing.Size(104, 21)
        Me.ContextMenuStrip1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblHideShow As System.Windows.Forms.Label
    Friend WithEvents txtContext As System.Windows.Forms.RichTextBox
    Friend WithEvents btnDrop As System.Windows.Forms.Label
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents redo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents undo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents clip As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents copy As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents paste As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents delete As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents selectall As System.Windows.Forms.ToolStripMenuItem

End Class
