<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNAcct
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
        Me.tsTools = New System.Windows.Forms.ToolStrip
        Me.tsAdd = New System.Windows.Forms.ToolStripButton
        Me.tsEdit = New System.Windows.Forms.ToolStripButton
        Me.tsDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsEnable = New System.Windows.Forms.ToolStripButton
        Me.tsStop = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsFreeze = New System.Windows.Forms.ToolStripButton
        Me.tsUnFreeze = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsOutAccount = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        Me.dgvInfo = New System.Windows.Forms.DataGridView
        Me.tsTools.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsTools
        '
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsEdit, Me.tsDel, Me.ToolStripSeparator1, Me.tsEnable, Me.tsStop, Me.ToolStripSeparator2, Me.tsFreeze, Me.tsUnFreeze, Me.ToolStripSeparator4, Me.tsOutAccount, Me.ToolStripSeparator3, Me.tsClose})
        Me.tsTools.Location = New System.Drawing.Point(0, 0)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(899, 35)
        Me.tsTools.TabIndex = 0
        Me.tsTools.Text = "ToolStrip1"
        '
        'tsAdd
        '
        Me.tsAdd.Image = My.Resources.Resources.note
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(33, 32)
        Me.tsAdd.Text = "添加"
        Me.tsAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsEdit
        '
        Me.tsEdit.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(33, 32)
        Me.tsEdit.Text = "修改"
        Me.tsEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsDel
        '
        Me.tsDel.Image = My.Resources.Resources.delete
        Me.tsDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDel.Name = "tsDel"
        Me.tsDel.Size = New System.Drawing.Size(33, 32)
        Me.tsDel.Text = "删除"
        Me.tsDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsEnable
        '
        Me.tsEnable.Image = My.Resources.Resources.PlayHS
        Me.tsEnable.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEnable.Name = "tsEnable"
        Me.tsEnable.Size = New System.Drawing.Size(33, 32)
        Me.tsEnable.Text = "启用"
        Me.tsEnable.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsStop
        '
        Me.tsStop.Image = My.Resources.Resources.StopHS
        Me.tsStop.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsStop.Name = "tsStop"
        Me.tsStop.Size = New System.Drawing.Size(33, 32)
        Me.tsStop.Text = "暂停"
        Me.tsStop.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'tsFreeze
        '
        Me.tsFreeze.Image = My.Resources.Resources.tbtn_queerstreet
        Me.tsFreeze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFreeze.Name = "tsFreeze"
        Me.tsFreeze.Size = New System.Drawing.Size(33, 32)
        Me.tsFreeze.Text = "冻结"
        Me.tsFreeze.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsUnFreeze
        '
        Me.tsUnFreeze.Image = My.Resources.Resources.tbtn_reset
        Me.tsUnFreeze.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUnFreeze.Name = "tsUnFreeze"
        Me.tsUnFreeze.Size = New System.Drawing.Size(45, 32)
        Me.tsUnFreeze.Text = "反冻结"
        Me.tsUnFreeze.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 35)
        '
        'tsOutAccount
        '
        Me.tsOutAccount.Image = My.Resources.Resources.tbtn_distributelog
        Me.tsOutAccount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOutAccount.Name = "tsOutAccount"
        Me.tsOutAccount.Size = New System.Drawing.Size(45, 32)
        Me.tsOutAccount.Text = "未达账"
        Me.tsOutAccount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
        '
        'tsClose
        '
        Me.tsClose.Image = My.Resources.Resources._exit
        Me.tsClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsClose.Name = "tsClose"
        Me.tsClose.Size = New System.Drawing.Size(33, 32)
        Me.tsClose.Text = "退出"
        Me.tsClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.Color.White
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInfo.Location = New System.Drawing.Point(0, 35)
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.ReadOnly = True
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.RowTemplate.Height = 23
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(899, 371)
        Me.dgvInfo.TabIndex = 1
        '
        'FrmCNAcct
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 406)
        Me.Controls.Add(Me.dgvInfo)
        Me.Controls.Add(Me.tsTools)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNAcct"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "账户管理"
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsEnable As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsStop As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsFreeze As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUnFreeze As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsOutAccount As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
End Class
