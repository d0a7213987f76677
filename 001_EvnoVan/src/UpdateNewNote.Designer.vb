<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class UpdateNewNote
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        DataGridViewCellStyle2 = New System.Windows.Forms.DataGridViewCellStyle
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsChooseAll = New System.Windows.Forms.ToolStripButton
        Me.tsChooseBack = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsDownload = New System.Windows.Forms.ToolStripButton
        Me.dgvInfo = New System.Windows.Forms.DataGridView
        Me.clnChoose = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.showPercent = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lblShowStaus = New System.Windows.Forms.Label
        Me.lblShowPercent = New System.Windows.Forms.Label
        Me.txtName = New System.Windows.Forms.TextBox
        Me.btnSearch = New System.Windows.Forms.Button
        Me.ToolStrip1.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ToolStrip1
        '
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsChooseAll, Me.tsChooseBack, Me.ToolStripSeparator1, Me.tsDownload})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.Size = New System.Drawing.Size(536, 35)
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "ToolStrip1"
        '
        'tsChooseAll
        '
        Me.tsChooseAll.Image = My.Resources.Resources.tbtn_selectall
        Me.tsChooseAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChooseAll.Name = "tsChooseAll"
        Me.tsChooseAll.Size = New System.Drawing.Size(33, 32)
        Me.tsChooseAll.Text = "全选"
        Me.tsChooseAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsChooseBack
        '
        Me.tsChooseBack.Image = My.Resources.Resources.tbtn_deleteall
        Me.tsChooseBack.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChooseBack.Name = "tsChooseBack"
        Me.tsChooseBack.Size = New System.Drawing.Size(33, 32)
        Me.tsChooseBack.Text = "反选"
        Me.tsChooseBack.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsDownload
        '
        Me.tsDownload.Image = My.Resources.Resources.tbtn_dowload
        Me.tsDownload.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDownload.Name = "tsDownload"
        Me.tsDownload.Size = New System.Drawing.Size(33, 32)
        Me.tsDownload.Text = "下载"
        Me.tsDownload.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDownload.ToolTipText = "模板下载"
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvInfo.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.clnChoose, Me.showPercent})
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvInfo.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvInfo.Location = New System.Drawing.Point(7, 39)
        Me.dgvInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.RowTemplate.DefaultCellStyle.ForeColor = System.Drawing.Color.Black
        Me.dgvInfo.RowTemplate.DefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
        Me.dgvInfo.RowTemplate.DefaultCellStyle.SelectionForeColor = System.Drawing.Color.Black
        Me.dgvInfo.RowTemplate.Height = 23
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(522, 286)
        Me.dgvInfo.TabIndex = 7
        '
        'clnChoose
        '
        Me.clnChoose.HeaderText = "选择"
        Me.clnChoose.Name = "clnChoose"
        Me.clnChoose.Resizable = System.Windows.Forms.DataGridViewTriState.[True]
        Me.clnChoose.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.Automatic
        Me.clnChoose.Width = 80
        '
        'showPercent
        '
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        Me.showPercent.DefaultCellStyle = DataGridViewCellStyle2
        Me.showPercent.HeaderText = "进度"
        Me.showPercent.Name = "showPercent"
        Me.showPercent.Width = 80
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(454, 351)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "关闭(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lblShowStaus
        '
        Me.lblShowStaus.AutoSize = True
        Me.lblShowStaus.Location = New System.Drawing.Point(12, 334)
        Me.lblShowStaus.Name = "lblShowStaus"
        Me.lblShowStaus.Size = New System.Drawing.Size(119, 12)
        Me.lblShowStaus.TabIndex = 10
        Me.lblShowStaus.Text = "正在更新配置文件..."
        Me.lblShowStaus.Visible = False
        '
        'lblShowPercent
        '
        Me.lblShowPercent.AutoSize = True
        Me.lblShowPercent.Location = New System.Drawing.Point(135, 334)
        Me.lblShowPercent.Name = "lblShowPercent"
        Me.lblShowPercent.Size = New System.Drawing.Size(29, 12)
        Me.lblShowPercent.TabIndex = 11
        Me.lblShowPercent.Text = "100%"
        '
        'txtName
        '
        Me.txtName.BackColor = System.Drawing.SystemColors.Window
        Me.txtName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtName.Location = New System.Drawing.Point(7, 352)
        Me.txtName.Name = "txtName"
        Me.txtName.Size = New System.Drawing.Size(218, 21)
        Me.txtName.TabIndex = 13
        '
        'btnSearch
        '
        Me.btnSearch.Image = My.Resources.Resources.tbtn_unvoucheredinfo
        Me.btnSearch.ImageAlign = System.Drawing.ContentAlignment.BottomLeft
        Me.btnSearch.Location = New System.Drawing.Point(227, 351)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(58, 23)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "搜索"
        Me.btnSearch.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.btnSearch.UseVisualStyleBackColor = True
        '
        'UpdateNewNote
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(536, 383)
        Me.Controls.Add(Me.txtName)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblShowPercent)
        Me.Controls.Add(Me.lblShowStaus)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.dgvInfo)
        Me.Controls.Add(Me.ToolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "UpdateNewNote"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "模板下载"
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsDownload As System.Windows.Forms.ToolStripButton
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblShowStaus As System.Windows.Forms.Label
    Friend WithEvents clnChoose As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents showPercent As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents tsChooseAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsChooseBack As System.Windows.Forms.ToolStripButton
    Friend WithEvents lblShowPercent As System.Windows.Forms.Label
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents txtName As System.Windows.Forms.TextBox
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
End Class
