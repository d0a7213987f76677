<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBasicDefType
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBasicDefType))
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsAdd = New System.Windows.Forms.ToolStripButton
        Me.tsUpdate = New System.Windows.Forms.ToolStripButton
        Me.tsDelete = New System.Windows.Forms.ToolStripButton
        Me.tsExit = New System.Windows.Forms.ToolStripButton
        Me.ImageList1 = New System.Windows.Forms.ImageList(Me.components)
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.tvType = New System.Windows.Forms.TreeView
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.dgvType = New System.Windows.Forms.DataGridView
        Me.MainKey = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.FiledName = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.FID = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.ToolStrip1.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsUpdate, Me.tsDelete, Me.tsExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(630, 36)
        Me.ToolStrip1.TabIndex = 5
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsAdd
        '
        Me.tsAdd.Image = My.Resources.Resources.note
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(35, 33)
        Me.tsAdd.Text = "增加"
        Me.tsAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsUpdate
        '
        Me.tsUpdate.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUpdate.Name = "tsUpdate"
        Me.tsUpdate.Size = New System.Drawing.Size(35, 33)
        Me.tsUpdate.Text = "修改"
        Me.tsUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsDelete
        '
        Me.tsDelete.Image = My.Resources.Resources.delete
        Me.tsDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDelete.Name = "tsDelete"
        Me.tsDelete.Size = New System.Drawing.Size(35, 33)
        Me.tsDelete.Text = "删除"
        Me.tsDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsExit
        '
        Me.tsExit.Image = My.Resources.Resources._exit
        Me.tsExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExit.Name = "tsExit"
        Me.tsExit.Size = New System.Drawing.Size(35, 33)
        Me.tsExit.Text = "退出"
        Me.tsExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ImageList1
        '
        Me.ImageList1.ImageStream = CType(resources.GetObject("ImageList1.ImageStream"), System.Windows.Forms.ImageListStreamer)
        Me.ImageList1.TransparentColor = System.Drawing.Color.Transparent
        Me.ImageList1.Images.SetKeyName(0, "tbtn_open.gif")
        Me.ImageList1.Images.SetKeyName(1, "tbtn_Newfolder.gif")
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.tvType)
        Me.GroupBox1.Location = New System.Drawing.Point(6, 41)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(169, 404)
        Me.GroupBox1.TabIndex = 6
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "项目名称"
        '
        'tvType
        '
        Me.tvType.BackColor = System.Drawing.Color.White
        Me.tvType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.tvType.ImageIndex = 1
        Me.tvType.ImageList = Me.ImageList1
        Me.tvType.Location = New System.Drawing.Point(3, 17)
        Me.tvType.Name = "tvType"
        Me.tvType.SelectedImageIndex = 0
        Me.tvType.Size = New System.Drawing.Size(163, 384)
        Me.tvType.StateImageList = Me.ImageList1
        Me.tvType.TabIndex = 1
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.dgvType)
        Me.GroupBox2.Location = New System.Drawing.Point(181, 41)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(443, 404)
        Me.GroupBox2.TabIndex = 7
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "属性"
        '
        'dgvType
        '
        Me.dgvType.AllowUserToAddRows = False
        Me.dgvType.AllowUserToDeleteRows = False
        Me.dgvType.AllowUserToResizeColumns = False
        Me.dgvType.AllowUserToResizeRows = False
        Me.dgvType.BackgroundColor = System.Drawing.Color.White
        Me.dgvType.CausesValidation = False
        Me.dgvType.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvType.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.MainKey, Me.FiledName, Me.FID})
        Me.dgvType.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvType.Location = New System.Drawing.Point(3, 17)
        Me.dgvType.MultiSelect = False
        Me.dgvType.Name = "dgvType"
        Me.dgvType.ReadOnly = True
        Me.dgvType.RowHeadersVisible = False
        Me.dgvType.RowTemplate.Height = 23
        Me.dgvType.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvType.ShowCellErrors = False
        Me.dgvType.ShowCellToolTips = False
        Me.dgvType.ShowEditingIcon = False
        Me.dgvType.ShowRowErrors = False
        Me.dgvType.Size = New System.Drawing.Size(437, 384)
        Me.dgvType.TabIndex = 9
        '
        'MainKey
        '
        Me.MainKey.HeaderText = "主键"
        Me.MainKey.Name = "MainKey"
        Me.MainKey.ReadOnly = True
        Me.MainKey.Width = 40
        '
        'FiledName
        '
        Me.FiledName.HeaderText = "名称"
        Me.FiledName.MaxInputLength = 30
        Me.FiledName.Name = "FiledName"
        Me.FiledName.ReadOnly = True
        Me.FiledName.Width = 250
        '
        'FID
        '
        Me.FID.HeaderText = "代码"
        Me.FID.Name = "FID"
        Me.FID.ReadOnly = True
        Me.FID.Visible = False
        '
        'FrmBasicDefType
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(630, 451)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBasicDefType"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自定义项目"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        CType(Me.dgvType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents ImageList1 As System.Windows.Forms.ImageList
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents tvType As System.Windows.Forms.TreeView
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents dgvType As System.Windows.Forms.DataGridView
    Friend WithEvents MainKey As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents FiledName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FID As System.Windows.Forms.DataGridViewTextBoxColumn
End Class
