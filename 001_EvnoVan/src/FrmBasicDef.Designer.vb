<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBasicDef
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsAdd = New System.Windows.Forms.ToolStripButton("增加")
        Me.tsUpdate = New System.Windows.Forms.ToolStripButton("修改")
        Me.tsDelete = New System.Windows.Forms.ToolStripButton("删除")
        Me.tsFilter = New System.Windows.Forms.ToolStripButton("过滤")
        Me.tsOutput = New System.Windows.Forms.ToolStripButton("引出")
        Me.tsType = New System.Windows.Forms.ToolStripButton("项目")
        Me.tsExit = New System.Windows.Forms.ToolStripButton("退出")
        Me.tvType = New System.Windows.Forms.TreeView
        Me.dgvInfo = New System.Windows.Forms.DataGridView
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ToolStrip1.SuspendLayout()
        Me.SuspendLayout()
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsUpdate, Me.tsDelete, Me.tsFilter, Me.tsOutput, Me.tsType, Me.tsExit})
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.tsAdd.Name = "tsAdd"
        Me.tsUpdate.Name = "tsUpdate"
        Me.tsDelete.Name = "tsDelete"
        Me.tsFilter.Name = "tsFilter"
        Me.tsOutput.Name = "tsOutput"
        Me.tsType.Name = "tsType"
        Me.tsExit.Name = "tsExit"
        Me.tvType.Dock = System.Windows.Forms.DockStyle.Left
        Me.tvType.HideSelection = False
        Me.tvType.Name = "tvType"
        Me.tvType.Width = 160
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.ReadOnly = True
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(720, 420)
        Me.Controls.Add(Me.dgvInfo)
        Me.Controls.Add(Me.tvType)
        Me.Controls.Add(Me.ToolStrip1)
        Me.MinimizeBox = False
        Me.Name = "FrmBasicDef"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "辅助资料"
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDelete As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsOutput As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsType As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tvType As System.Windows.Forms.TreeView
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
End Class
