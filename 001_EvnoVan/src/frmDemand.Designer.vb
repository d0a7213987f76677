Partial Class frmDemand
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmDemand))
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip()
        Me.tsSave = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsPrint2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsListPrint = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPreview2 = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsPreview = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsListPreView = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPrintSet = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsChoose = New System.Windows.Forms.ToolStripButton()
        Me.tsUpdate = New System.Windows.Forms.ToolStripButton()
        Me.tsDelete = New System.Windows.Forms.ToolStripButton()
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsRecover = New System.Windows.Forms.ToolStripButton()
        Me.tsCancel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsChooseAll = New System.Windows.Forms.ToolStripButton()
        Me.tsInverse = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsNewNote = New System.Windows.Forms.ToolStripButton()
        Me.tsLook = New System.Windows.Forms.ToolStripButton()
        Me.tsFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsProperty = New System.Windows.Forms.ToolStripButton()
        Me.tsCount = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsCheckExpress = New System.Windows.Forms.ToolStripButton()
        Me.tsCheckInvoices = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsExit = New System.Windows.Forms.ToolStripButton()
        Me.QueryMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.dgHead = New System.Windows.Forms.DataGridView()
        Me.choose = New System.Windows.Forms.DataGridViewCheckBoxColumn()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.toolStrip1.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgHead, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsSave, Me.ToolStripSeparator5, Me.tsPrint2, Me.tsPreview2, Me.tsPrintSet, Me.ToolStripSeparator1, Me.tsChoose, Me.tsUpdate, Me.tsDelete, Me.tsRefresh, Me.ToolStripSeparator2, Me.tsRecover, Me.tsCancel, Me.ToolStripSeparator6, Me.tsChooseAll, Me.tsInverse, Me.ToolStripSeparator3, Me.tsNewNote, Me.tsLook, Me.tsFilter, Me.tsProperty, Me.tsCount, Me.ToolStripSeparator4, Me.tsCheckExpress, Me.tsCheckInvoices, Me.ToolStripSeparator7, Me.tsExit})
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Size = New System.Drawing.Size(834, 35)
        Me.toolStrip1.TabIndex = 20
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
        'tsPrint2
        '
        Me.tsPrint2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPrint, Me.tsListPrint})
        Me.tsPrint2.Image = My.Resources.Resources.print16
        Me.tsPrint2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrint2.Name = "tsPrint2"
        Me.tsPrint2.Size = New System.Drawing.Size(45, 32)
        Me.tsPrint2.Text = "打印"
        Me.tsPrint2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsPrint
        '
        Me.tsPrint.Image = My.Resources.Resources.print16
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(118, 22)
        Me.tsPrint.Text = "打印"
        '
        'tsListPrint
        '
        Me.tsListPrint.Name = "tsListPrint"
        Me.tsListPrint.Size = New System.Drawing.Size(118, 22)
        Me.tsListPrint.Text = "列表打印"
        '
        'tsPreview2
        '
        Me.tsPreview2.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPreview, Me.tsListPreView})
        Me.tsPreview2.Image = My.Resources.Resources.PrintPreview
        Me.tsPreview2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPreview2.Name = "tsPreview2"
        Me.tsPreview2.Size = New System.Drawing.Size(45, 32)
        Me.tsPreview2.Text = "预览"
        Me.tsPreview2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsPreview
        '
        Me.tsPreview.Image = My.Resources.Resources.PrintPreview
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(118, 22)
        Me.tsPreview.Text = "预览"
        '
        'tsListPreView
        '
        Me.tsListPreView.Name = "tsListPreView"
        Me.tsListPreView.Size = New System.Drawing.Size(118, 22)
        Me.tsListPreView.Text = "列表预览"
        '
        'tsPrintSet
        '
        Me.tsPrintSet.Image = My.Resources.Resources.pagesetting
        Me.tsPrintSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrintSet.Name = "tsPrintSet"
        Me.tsPrintSet.Size = New System.Drawing.Size(33, 32)
        Me.tsPrintSet.Text = "设置"
        Me.tsPrintSet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsPrintSet.ToolTipText = "打印设置"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsChoose
        '
        Me.tsChoose.Image = My.Resources.Resources.tbtn_startupserve
        Me.tsChoose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChoose.Name = "tsChoose"
        Me.tsChoose.Size = New System.Drawing.Size(33, 32)
        Me.tsChoose.Text = "选择"
        Me.tsChoose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsChoose.ToolTipText = "选择模板"
        Me.tsChoose.Visible = False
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
        'tsDelete
        '
        Me.tsDelete.Image = My.Resources.Resources.delete
        Me.tsDelete.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDelete.Name = "tsDelete"
        Me.tsDelete.Size = New System.Drawing.Size(33, 32)
        Me.tsDelete.Text = "删除"
        Me.tsDelete.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDelete.ToolTipText = "删除票据"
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
        'tsRecover
        '
        Me.tsRecover.Image = My.Resources.Resources.tbtn_qynoarrive
        Me.tsRecover.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRecover.Name = "tsRecover"
        Me.tsRecover.Size = New System.Drawing.Size(45, 32)
        Me.tsRecover.Text = "反作废"
        Me.tsRecover.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsRecover.Visible = False
        '
        'tsCancel
        '
        Me.tsCancel.Image = My.Resources.Resources.tbtn_billdel
        Me.tsCancel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCancel.Name = "tsCancel"
        Me.tsCancel.Size = New System.Drawing.Size(33, 32)
        Me.tsCancel.Text = "作废"
        Me.tsCancel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 35)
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
        'tsInverse
        '
        Me.tsInverse.Image = My.Resources.Resources.tbtn_deleteall
        Me.tsInverse.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsInverse.Name = "tsInverse"
        Me.tsInverse.Size = New System.Drawing.Size(33, 32)
        Me.tsInverse.Text = "反选"
        Me.tsInverse.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
        '
        'tsNewNote
        '
        Me.tsNewNote.Image = My.Resources.Resources.note
        Me.tsNewNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNewNote.Name = "tsNewNote"
        Me.tsNewNote.Size = New System.Drawing.Size(33, 32)
        Me.tsNewNote.Text = "开单"
        Me.tsNewNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsNewNote.ToolTipText = "开单"
        '
        'tsLook
        '
        Me.tsLook.Image = My.Resources.Resources.tbtn_showlist
        Me.tsLook.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLook.Name = "tsLook"
        Me.tsLook.Size = New System.Drawing.Size(33, 32)
        Me.tsLook.Text = "查看"
        Me.tsLook.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsFilter
        '
        Me.tsFilter.Image = My.Resources.Resources.noteFilter
        Me.tsFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(33, 32)
        Me.tsFilter.Text = "过滤"
        Me.tsFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsFilter.ToolTipText = "票据过滤"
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
        Me.ToolStripSeparator7.Visible = False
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
        'PictureBox1
        '
        Me.PictureBox1.BackColor = System.Drawing.Color.Transparent
        Me.PictureBox1.Dock = System.Windows.Forms.DockStyle.Top
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(0, 35)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(834, 48)
        Me.PictureBox1.TabIndex = 22
        Me.PictureBox1.TabStop = False
        '
        'Panel1
        '
        Me.Panel1.AutoScroll = True
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 711)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(834, 42)
        Me.Panel1.TabIndex = 23
        Me.Panel1.Visible = False
        '
        'dgHead
        '
        Me.dgHead.AllowUserToAddRows = False
        Me.dgHead.AllowUserToDeleteRows = False
        Me.dgHead.AllowUserToOrderColumns = True
        Me.dgHead.AllowUserToResizeRows = False
        Me.dgHead.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgHead.CausesValidation = False
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgHead.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgHead.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgHead.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.choose})
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.LightSteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgHead.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgHead.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgHead.Location = New System.Drawing.Point(0, 83)
        Me.dgHead.Margin = New System.Windows.Forms.Padding(0)
        Me.dgHead.MultiSelect = False
        Me.dgHead.Name = "dgHead"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.White
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgHead.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgHead.RowHeadersWidth = 35
        Me.dgHead.RowTemplate.Height = 23
        Me.dgHead.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgHead.ShowCellErrors = False
        Me.dgHead.ShowCellToolTips = False
        Me.dgHead.ShowEditingIcon = False
        Me.dgHead.ShowRowErrors = False
        Me.dgHead.Size = New System.Drawing.Size(834, 628)
        Me.dgHead.TabIndex = 24
        '
        'choose
        '
        Me.choose.FalseValue = ""
        Me.choose.HeaderText = "选择"
        Me.choose.Name = "choose"
        Me.choose.TrueValue = ""
        Me.choose.Width = 80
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
        'frmDemand
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(834, 753)
        Me.Controls.Add(Me.dgHead)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.toolStrip1)
        Me.DoubleBuffered = True
        Me.Menu = Me.QueryMenu
        Me.Name = "frmDemand"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "票据查询"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgHead, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsChoose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsUpdate As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCancel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStripButton
End Class
