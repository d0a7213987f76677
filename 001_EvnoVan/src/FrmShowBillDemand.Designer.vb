<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmShowBillDemand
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmShowBillDemand))
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsPreview = New System.Windows.Forms.ToolStripButton()
        Me.tsPrint = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsChoose = New System.Windows.Forms.ToolStripButton()
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsProperty = New System.Windows.Forms.ToolStripButton()
        Me.tsCount = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCheckExpress = New System.Windows.Forms.ToolStripButton()
        Me.tsCheckInvoices = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsExit = New System.Windows.Forms.ToolStripButton()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.dgvInfo = New System.Windows.Forms.DataGridView()
        Me.QueryMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.toolStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsSave, Me.ToolStripSeparator5, Me.tsPreview, Me.tsPrint, Me.ToolStripSeparator1, Me.tsChoose, Me.tsRefresh, Me.ToolStripSeparator2, Me.tsFilter, Me.tsProperty, Me.tsCount, Me.ToolStripSeparator4, Me.tsCheckExpress, Me.tsCheckInvoices, Me.ToolStripSeparator7, Me.tsExit})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(860, 35)
        Me.toolStrip1.TabIndex = 21
        Me.toolStrip1.Text = "ToolStrip1"
        '
        'tsSave
        '
        Me.tsSave.Image = My.Resources.Resources.tbtn_importexcel
        Me.tsSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(33, 32)
        Me.tsSave.Text = "引出"
        Me.tsSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsSave.ToolTipText = "引出Excel"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 35)
        '
        'tsPreview
        '
        Me.tsPreview.Image = My.Resources.Resources.PrintPreview
        Me.tsPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(33, 32)
        Me.tsPreview.Text = "预览"
        Me.tsPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsPreview.ToolTipText = "打印预览"
        '
        'tsPrint
        '
        Me.tsPrint.Image = My.Resources.Resources.print16
        Me.tsPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(33, 32)
        Me.tsPrint.Text = "打印"
        Me.tsPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsChoose
        '
        Me.tsChoose.Image = My.Resources.Resources.tbtn_budgetadjust
        Me.tsChoose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChoose.Name = "tsChoose"
        Me.tsChoose.Size = New System.Drawing.Size(33, 32)
        Me.tsChoose.Text = "方案"
        Me.tsChoose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsChoose.ToolTipText = "选择方案"
        '
        'tsRefresh
        '
        Me.tsRefresh.Image = My.Resources.Resources.tbtn_refresh
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(33, 32)
        Me.tsRefresh.Text = "刷新"
        Me.tsRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'tsFilter
        '
        Me.tsFilter.Image = My.Resources.Resources.noteFilter
        Me.tsFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(33, 32)
        Me.tsFilter.Text = "过滤"
        Me.tsFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsFilter.ToolTipText = "过滤"
        '
        'tsProperty
        '
        Me.tsProperty.Image = My.Resources.Resources.tbtn_setting
        Me.tsProperty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProperty.Name = "tsProperty"
        Me.tsProperty.Size = New System.Drawing.Size(33, 32)
        Me.tsProperty.Text = "属性"
        Me.tsProperty.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsCount
        '
        Me.tsCount.Image = My.Resources.Resources.tbtn_create
        Me.tsCount.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCount.Name = "tsCount"
        Me.tsCount.Size = New System.Drawing.Size(33, 32)
        Me.tsCount.Text = "求和"
        Me.tsCount.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 35)
        Me.ToolStripSeparator4.Visible = False
        '
        'tsCheckExpress
        '
        Me.tsCheckExpress.Image = My.Resources.Resources.kuaidi
        Me.tsCheckExpress.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCheckExpress.Name = "tsCheckExpress"
        Me.tsCheckExpress.Size = New System.Drawing.Size(45, 32)
        Me.tsCheckExpress.Text = "查快递"
        Me.tsCheckExpress.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsCheckExpress.Visible = False
        '
        'tsCheckInvoices
        '
        Me.tsCheckInvoices.Image = My.Resources.Resources.fapiao
        Me.tsCheckInvoices.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCheckInvoices.Name = "tsCheckInvoices"
        Me.tsCheckInvoices.Size = New System.Drawing.Size(45, 32)
        Me.tsCheckInvoices.Text = "查发票"
        Me.tsCheckInvoices.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsCheckInvoices.Visible = False
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 35)
        '
        'tsExit
        '
        Me.tsExit.Image = My.Resources.Resources._exit
        Me.tsExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExit.Name = "tsExit"
        Me.tsExit.Size = New System.Drawing.Size(33, 32)
        Me.tsExit.Text = "退出"
        Me.tsExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 656)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(860, 42)
        Me.Panel1.TabIndex = 24
        Me.Panel1.Visible = False
        '
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(860, 48)
        Me.PictureBox1.TabIndex = 25
        Me.PictureBox1.TabStop = False
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToOrderColumns = True
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.Color.White
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInfo.Location = New System.Drawing.Point(0, 83)
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.RowTemplate.Height = 23
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(860, 573)
        Me.dgvInfo.TabIndex = 26
        '
        'QueryMenu
        '
        '
        'PrintPreviewDialog1
        '
        Me.PrintPreviewDialog1.AutoScrollMargin = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.AutoScrollMinSize = New System.Drawing.Size(0, 0)
        Me.PrintPreviewDialog1.ClientSize = New System.Drawing.Size(400, 300)
        Me.PrintPreviewDialog1.Enabled = True
        Me.PrintPreviewDialog1.Icon = CType(resources.GetObject("PrintPreviewDialog1.Icon"), System.Drawing.Icon)
        Me.PrintPreviewDialog1.Name = "PrintPreviewDialog1"
        Me.PrintPreviewDialog1.Visible = False
        '
        'FrmShowBillDemand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(860, 698)
        Me.Controls.Add(Me.dgvInfo)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.toolStrip1)
        Me.DoubleBuffered = True
        Me.Menu = Me.QueryMenu
        Me.Name = "FrmShowBillDemand"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "票据联查"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsChoose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsProperty As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCount As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCheckExpress As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsCheckInvoices As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsExit As System.Windows.Forms.ToolStripButton
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents QueryMenu As System.Windows.Forms.MainMenu
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
End Class
