<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNBankInfo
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
        Me.tsAdd = New System.Windows.Forms.ToolStripButton
        Me.tsMod = New System.Windows.Forms.ToolStripButton
        Me.tsDel = New System.Windows.Forms.ToolStripButton
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        Me.dgvBankInfo = New System.Windows.Forms.DataGridView
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvBankInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsMod, Me.tsDel, Me.tsClose})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(629, 36)
        Me.ToolStrip1.TabIndex = 0
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsAdd
        '
        Me.tsAdd.Image = My.Resources.Resources.note
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(35, 33)
        Me.tsAdd.Text = "添加"
        Me.tsAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsMod
        '
        Me.tsMod.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsMod.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsMod.Name = "tsMod"
        Me.tsMod.Size = New System.Drawing.Size(35, 33)
        Me.tsMod.Text = "修改"
        Me.tsMod.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsDel
        '
        Me.tsDel.Image = My.Resources.Resources.delete
        Me.tsDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDel.Name = "tsDel"
        Me.tsDel.Size = New System.Drawing.Size(35, 33)
        Me.tsDel.Text = "删除"
        Me.tsDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsClose
        '
        Me.tsClose.Image = My.Resources.Resources._exit
        Me.tsClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsClose.Name = "tsClose"
        Me.tsClose.Size = New System.Drawing.Size(35, 33)
        Me.tsClose.Text = "关闭"
        Me.tsClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgvBankInfo
        '
        Me.dgvBankInfo.AllowUserToAddRows = False
        Me.dgvBankInfo.AllowUserToDeleteRows = False
        Me.dgvBankInfo.AllowUserToResizeRows = False
        Me.dgvBankInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBankInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvBankInfo.Location = New System.Drawing.Point(0, 36)
        Me.dgvBankInfo.MultiSelect = False
        Me.dgvBankInfo.Name = "dgvBankInfo"
        Me.dgvBankInfo.ReadOnly = True
        Me.dgvBankInfo.RowHeadersVisible = False
        Me.dgvBankInfo.RowTemplate.Height = 23
        Me.dgvBankInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankInfo.ShowCellErrors = False
        Me.dgvBankInfo.ShowCellToolTips = False
        Me.dgvBankInfo.ShowEditingIcon = False
        Me.dgvBankInfo.ShowRowErrors = False
        Me.dgvBankInfo.Size = New System.Drawing.Size(629, 282)
        Me.dgvBankInfo.TabIndex = 1
        '
        'FrmCNBankInfo
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(629, 318)
        Me.Controls.Add(Me.dgvBankInfo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNBankInfo"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "银行资料"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvBankInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsMod As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvBankInfo As System.Windows.Forms.DataGridView
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
End Class
