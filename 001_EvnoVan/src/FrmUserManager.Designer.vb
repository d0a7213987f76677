<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmUserManager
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
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.dgvUsers = New System.Windows.Forms.DataGridView
        Me.tsAddUser = New System.Windows.Forms.ToolStripButton
        Me.tsUpdate = New System.Windows.Forms.ToolStripButton
        Me.tsDeleteUser = New System.Windows.Forms.ToolStripButton
        Me.tsRole = New System.Windows.Forms.ToolStripButton
        Me.tsShowNote = New System.Windows.Forms.ToolStripButton
        Me.tsCashier = New System.Windows.Forms.ToolStripButton
        Me.tsExit = New System.Windows.Forms.ToolStripButton
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAddUser, Me.tsUpdate, Me.tsDeleteUser, Me.tsRole, Me.tsShowNote, Me.tsCashier, Me.tsExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(455, 36)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'dgvUsers
        '
        Me.dgvUsers.AllowUserToAddRows = False
        Me.dgvUsers.AllowUserToDeleteRows = False
        Me.dgvUsers.AllowUserToResizeRows = False
        Me.dgvUsers.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvUsers.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvUsers.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvUsers.GridColor = System.Drawing.SystemColors.ActiveBorder
        Me.dgvUsers.Location = New System.Drawing.Point(0, 36)
        Me.dgvUsers.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvUsers.MultiSelect = False
        Me.dgvUsers.Name = "dgvUsers"
        Me.dgvUsers.ReadOnly = True
        Me.dgvUsers.RowHeadersVisible = False
        Me.dgvUsers.RowTemplate.Height = 23
        Me.dgvUsers.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvUsers.ShowCellErrors = False
        Me.dgvUsers.ShowCellToolTips = False
        Me.dgvUsers.ShowEditingIcon = False
        Me.dgvUsers.ShowRowErrors = False
        Me.dgvUsers.Size = New System.Drawing.Size(455, 310)
        Me.dgvUsers.TabIndex = 1
        '
        'tsAddUser
        '
        Me.tsAddUser.Image = My.Resources.Resources.note
        Me.tsAddUser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAddUser.Name = "tsAddUser"
        Me.tsAddUser.Size = New System.Drawing.Size(35, 33)
        Me.tsAddUser.Text = "增加"
        Me.tsAddUser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'tsDeleteUser
        '
        Me.tsDeleteUser.Image = My.Resources.Resources.delete
        Me.tsDeleteUser.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDeleteUser.Name = "tsDeleteUser"
        Me.tsDeleteUser.Size = New System.Drawing.Size(35, 33)
        Me.tsDeleteUser.Text = "删除"
        Me.tsDeleteUser.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsRole
        '
        Me.tsRole.Image = My.Resources.Resources.tbtn_others
        Me.tsRole.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRole.Name = "tsRole"
        Me.tsRole.Size = New System.Drawing.Size(35, 33)
        Me.tsRole.Text = "角色"
        Me.tsRole.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsRole.Visible = False
        '
        'tsShowNote
        '
        Me.tsShowNote.Image = My.Resources.Resources.LegendHS
        Me.tsShowNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsShowNote.Name = "tsShowNote"
        Me.tsShowNote.Size = New System.Drawing.Size(59, 33)
        Me.tsShowNote.Text = "模板分配"
        Me.tsShowNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsCashier
        '
        Me.tsCashier.Image = My.Resources.Resources.tbtn_businesssystem
        Me.tsCashier.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCashier.Name = "tsCashier"
        Me.tsCashier.Size = New System.Drawing.Size(59, 33)
        Me.tsCashier.Text = "出纳权限"
        Me.tsCashier.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'FrmUserManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 346)
        Me.Controls.Add(Me.dgvUsers)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmUserManager"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "用户管理"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvUsers, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAddUser As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDeleteUser As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvUsers As System.Windows.Forms.DataGridView
    Friend WithEvents tsRole As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsShowNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCashier As System.Windows.Forms.ToolStripButton
End Class
