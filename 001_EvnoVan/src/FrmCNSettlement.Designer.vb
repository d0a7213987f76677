<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNSettlement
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
        Me.tsInsert = New System.Windows.Forms.ToolStripButton
        Me.dgvInfo = New System.Windows.Forms.DataGridView
        Me.tsDel = New System.Windows.Forms.ToolStripButton
        Me.tsOutput = New System.Windows.Forms.ToolStripButton
        Me.tsTools = New System.Windows.Forms.ToolStrip
        Me.tsAdd = New System.Windows.Forms.ToolStripButton
        Me.tsUpdate = New System.Windows.Forms.ToolStripButton
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'tsInsert
        '
        Me.tsInsert.Image = My.Resources.Resources.tbtn_reset
        Me.tsInsert.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsInsert.Name = "tsInsert"
        Me.tsInsert.Size = New System.Drawing.Size(33, 32)
        Me.tsInsert.Text = "引入"
        Me.tsInsert.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeColumns = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvInfo.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.dgvInfo.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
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
        Me.dgvInfo.Size = New System.Drawing.Size(302, 295)
        Me.dgvInfo.TabIndex = 3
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
        'tsOutput
        '
        Me.tsOutput.Image = My.Resources.Resources.tbtn_importexcel
        Me.tsOutput.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOutput.Name = "tsOutput"
        Me.tsOutput.Size = New System.Drawing.Size(33, 32)
        Me.tsOutput.Text = "引出"
        Me.tsOutput.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsTools
        '
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsUpdate, Me.tsDel, Me.tsInsert, Me.tsOutput, Me.tsClose})
        Me.tsTools.Location = New System.Drawing.Point(0, 0)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(302, 35)
        Me.tsTools.TabIndex = 2
        Me.tsTools.Text = "ToolStrip1"
        '
        'tsAdd
        '
        Me.tsAdd.Image = My.Resources.Resources.note
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(33, 32)
        Me.tsAdd.Text = "增加"
        Me.tsAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsUpdate
        '
        Me.tsUpdate.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsUpdate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsUpdate.Name = "tsUpdate"
        Me.tsUpdate.Size = New System.Drawing.Size(33, 32)
        Me.tsUpdate.Text = "修改"
        Me.tsUpdate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'FrmCNSettlement
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(302, 330)
        Me.Controls.Add(Me.dgvInfo)
        Me.Controls.Add(Me.tsTools)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNSettlement"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "结算方式"
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsInsert As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents tsDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
End Class
