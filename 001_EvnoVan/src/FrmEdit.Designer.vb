Partial Class FrmEdit
    Inherits System.Windows.Forms.Form

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.tsSave = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsPreview = New System.Windows.Forms.ToolStripButton
        Me.tsPrint = New System.Windows.Forms.ToolStripButton
        Me.tsPrintSet = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsNewBill = New System.Windows.Forms.ToolStripButton
        Me.tsCopy = New System.Windows.Forms.ToolStripButton
        Me.tsDelBill = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.tsFirst = New System.Windows.Forms.ToolStripButton
        Me.tsPre = New System.Windows.Forms.ToolStripButton
        Me.tsNext = New System.Windows.Forms.ToolStripButton
        Me.tsLast = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.tsSearch = New System.Windows.Forms.ToolStripButton
        Me.tsDesign = New System.Windows.Forms.ToolStripButton
        Me.tsDataBridge = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.tsConnect = New System.Windows.Forms.ToolStripButton
        Me.tsRelate = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.tsDayInfo = New System.Windows.Forms.ToolStripButton
        Me.tsOptions = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsBillToBase = New System.Windows.Forms.ToolStripMenuItem
        Me.tsTools = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsmWLDBD = New System.Windows.Forms.ToolStripMenuItem
        Me.tsBaseData = New System.Windows.Forms.ToolStripMenuItem
        Me.tsUse = New System.Windows.Forms.ToolStripMenuItem
        Me.tsSummary = New System.Windows.Forms.ToolStripMenuItem
        Me.tsBasicDef = New System.Windows.Forms.ToolStripMenuItem
        Me.tsPwdSeting = New System.Windows.Forms.ToolStripMenuItem
        Me.tscalc = New System.Windows.Forms.ToolStripMenuItem
        Me.tsCheckExpress = New System.Windows.Forms.ToolStripMenuItem
        Me.tsInvoices = New System.Windows.Forms.ToolStripMenuItem
        Me.tsRepeatBill = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        Me.panel3 = New System.Windows.Forms.Panel
        Me.plShowManager = New System.Windows.Forms.Panel
        Me.lblShowStatus = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbxGetUser = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbxBillNum = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.mcMonth = New System.Windows.Forms.MonthCalendar
        Me.btnHide = New System.Windows.Forms.Button
        Me.drawDesigner = New EvnoVan.NControls.Designer
        Me.tsBillDemand = New System.Windows.Forms.ToolStripMenuItem
        Me.toolStrip1.SuspendLayout()
        Me.panel3.SuspendLayout()
        Me.plShowManager.SuspendLayout()
        Me.SuspendLayout()
        '
        'toolStrip1
        '
        Me.toolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.toolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsSave, Me.ToolStripSeparator1, Me.tsPreview, Me.tsPrint, Me.tsPrintSet, Me.ToolStripSeparator2, Me.tsNewBill, Me.tsCopy, Me.tsDelBill, Me.ToolStripSeparator3, Me.tsFirst, Me.tsPre, Me.tsNext, Me.tsLast, Me.ToolStripSeparator6, Me.tsSearch, Me.tsDesign, Me.tsDataBridge, Me.ToolStripSeparator7, Me.tsConnect, Me.tsRelate, Me.ToolStripSeparator5, Me.tsDayInfo, Me.tsOptions, Me.tsTools, Me.ToolStripSeparator4, Me.tsClose})
        Me.toolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.toolStrip1.Size = New System.Drawing.Size(844, 35)
        Me.toolStrip1.TabIndex = 19
        Me.toolStrip1.Text = "ToolStrip1"
        '
        'tsSave
        '
        Me.tsSave.Image = My.Resources.Resources.save16
        Me.tsSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(33, 32)
        Me.tsSave.Text = "保存"
        Me.tsSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsSave.ToolTipText = "保存单据(Ctrl+S)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'tsPreview
        '
        Me.tsPreview.Image = My.Resources.Resources.PrintPreview
        Me.tsPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(33, 32)
        Me.tsPreview.Text = "预览"
        Me.tsPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'tsNewBill
        '
        Me.tsNewBill.Image = My.Resources.Resources.note
        Me.tsNewBill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNewBill.Name = "tsNewBill"
        Me.tsNewBill.Size = New System.Drawing.Size(33, 32)
        Me.tsNewBill.Text = "开单"
        Me.tsNewBill.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsNewBill.ToolTipText = "开单(Ctrl+Q)"
        '
        'tsCopy
        '
        Me.tsCopy.Image = My.Resources.Resources.tbtn_billcopy
        Me.tsCopy.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsCopy.Name = "tsCopy"
        Me.tsCopy.Size = New System.Drawing.Size(33, 32)
        Me.tsCopy.Text = "复制"
        Me.tsCopy.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsDelBill
        '
        Me.tsDelBill.Image = My.Resources.Resources.delete
        Me.tsDelBill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDelBill.Name = "tsDelBill"
        Me.tsDelBill.Size = New System.Drawing.Size(33, 32)
        Me.tsDelBill.Text = "删单"
        Me.tsDelBill.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 35)
        '
        'tsFirst
        '
        Me.tsFirst.Image = My.Resources.Resources.tbtn_first
        Me.tsFirst.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFirst.Name = "tsFirst"
        Me.tsFirst.Size = New System.Drawing.Size(33, 32)
        Me.tsFirst.Text = "第一"
        Me.tsFirst.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsPre
        '
        Me.tsPre.Image = My.Resources.Resources.tbtn_previous
        Me.tsPre.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPre.Name = "tsPre"
        Me.tsPre.Size = New System.Drawing.Size(33, 32)
        Me.tsPre.Text = "前一"
        Me.tsPre.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsNext
        '
        Me.tsNext.Image = My.Resources.Resources.tbtn_next
        Me.tsNext.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNext.Name = "tsNext"
        Me.tsNext.Size = New System.Drawing.Size(33, 32)
        Me.tsNext.Text = "后一"
        Me.tsNext.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsLast
        '
        Me.tsLast.Image = My.Resources.Resources.tbtn_last
        Me.tsLast.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsLast.Name = "tsLast"
        Me.tsLast.Size = New System.Drawing.Size(33, 32)
        Me.tsLast.Text = "最后"
        Me.tsLast.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 35)
        '
        'tsSearch
        '
        Me.tsSearch.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tsSearch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.tsSearch.Image = My.Resources.Resources.noteFilter
        Me.tsSearch.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSearch.Name = "tsSearch"
        Me.tsSearch.Size = New System.Drawing.Size(35, 32)
        Me.tsSearch.Text = "查询"
        Me.tsSearch.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsSearch.ToolTipText = "单据查询"
        '
        'tsDesign
        '
        Me.tsDesign.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tsDesign.Image = My.Resources.Resources.design
        Me.tsDesign.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDesign.Name = "tsDesign"
        Me.tsDesign.Size = New System.Drawing.Size(35, 32)
        Me.tsDesign.Text = "设计"
        Me.tsDesign.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDesign.ToolTipText = "模板设计"
        '
        'tsDataBridge
        '
        Me.tsDataBridge.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.tsDataBridge.Image = My.Resources.Resources.tbtn_syncpurview
        Me.tsDataBridge.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDataBridge.Name = "tsDataBridge"
        Me.tsDataBridge.Size = New System.Drawing.Size(35, 32)
        Me.tsDataBridge.Text = "桥接"
        Me.tsDataBridge.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDataBridge.ToolTipText = "数据桥接"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 35)
        '
        'tsConnect
        '
        Me.tsConnect.Image = My.Resources.Resources.SendToBackHS
        Me.tsConnect.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsConnect.Name = "tsConnect"
        Me.tsConnect.Size = New System.Drawing.Size(33, 32)
        Me.tsConnect.Text = "关联"
        Me.tsConnect.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsRelate
        '
        Me.tsRelate.Image = My.Resources.Resources.NoteHS
        Me.tsRelate.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRelate.Name = "tsRelate"
        Me.tsRelate.Size = New System.Drawing.Size(33, 32)
        Me.tsRelate.Text = "生成"
        Me.tsRelate.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 35)
        '
        'tsDayInfo
        '
        Me.tsDayInfo.Image = My.Resources.Resources.tbtn_budgetadjust
        Me.tsDayInfo.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDayInfo.Name = "tsDayInfo"
        Me.tsDayInfo.Size = New System.Drawing.Size(33, 32)
        Me.tsDayInfo.Text = "方案"
        Me.tsDayInfo.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsOptions
        '
        Me.tsOptions.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsBillToBase})
        Me.tsOptions.Image = My.Resources.Resources.tOptions
        Me.tsOptions.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsOptions.Name = "tsOptions"
        Me.tsOptions.Size = New System.Drawing.Size(42, 32)
        Me.tsOptions.Text = "选项"
        Me.tsOptions.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsBillToBase
        '
        Me.tsBillToBase.Name = "tsBillToBase"
        Me.tsBillToBase.Size = New System.Drawing.Size(196, 22)
        Me.tsBillToBase.Text = "自动更新到基础资料(&U)"
        '
        'tsTools
        '
        Me.tsTools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsmWLDBD, Me.tsBaseData, Me.tsPwdSeting, Me.tsRepeatBill, Me.tsBillDemand, Me.tscalc, Me.tsCheckExpress, Me.tsInvoices})
        Me.tsTools.Image = My.Resources.Resources.tTools
        Me.tsTools.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(42, 32)
        Me.tsTools.Text = "工具"
        Me.tsTools.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsmWLDBD
        '
        Me.tsmWLDBD.Name = "tsmWLDBD"
        Me.tsmWLDBD.Size = New System.Drawing.Size(152, 22)
        Me.tsmWLDBD.Text = "引入调拨单"
        '
        'tsBaseData
        '
        Me.tsBaseData.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsUse, Me.tsSummary, Me.tsBasicDef})
        Me.tsBaseData.Name = "tsBaseData"
        Me.tsBaseData.Size = New System.Drawing.Size(152, 22)
        Me.tsBaseData.Text = "基础资料(&I)"
        '
        'tsUse
        '
        Me.tsUse.Name = "tsUse"
        Me.tsUse.Size = New System.Drawing.Size(118, 22)
        Me.tsUse.Text = "票据用途"
        '
        'tsSummary
        '
        Me.tsSummary.Name = "tsSummary"
        Me.tsSummary.Size = New System.Drawing.Size(118, 22)
        Me.tsSummary.Text = "常用摘要"
        '
        'tsBasicDef
        '
        Me.tsBasicDef.Name = "tsBasicDef"
        Me.tsBasicDef.Size = New System.Drawing.Size(118, 22)
        Me.tsBasicDef.Text = "辅助资料"
        '
        'tsPwdSeting
        '
        Me.tsPwdSeting.Name = "tsPwdSeting"
        Me.tsPwdSeting.Size = New System.Drawing.Size(152, 22)
        Me.tsPwdSeting.Text = "密码器设置(&S)"
        '
        'tscalc
        '
        Me.tscalc.Image = My.Resources.Resources.CalculatorHS
        Me.tscalc.Name = "tscalc"
        Me.tscalc.Size = New System.Drawing.Size(152, 22)
        Me.tscalc.Text = "系统计算器"
        '
        'tsCheckExpress
        '
        Me.tsCheckExpress.Image = My.Resources.Resources.kuaidi
        Me.tsCheckExpress.Name = "tsCheckExpress"
        Me.tsCheckExpress.Size = New System.Drawing.Size(152, 22)
        Me.tsCheckExpress.Text = "快递查询"
        Me.tsCheckExpress.Visible = False
        '
        'tsInvoices
        '
        Me.tsInvoices.Image = My.Resources.Resources.fapiao
        Me.tsInvoices.Name = "tsInvoices"
        Me.tsInvoices.Size = New System.Drawing.Size(152, 22)
        Me.tsInvoices.Text = "发票查询"
        Me.tsInvoices.Visible = False
        '
        'tsRepeatBill
        '
        Me.tsRepeatBill.Name = "tsRepeatBill"
        Me.tsRepeatBill.Size = New System.Drawing.Size(152, 22)
        Me.tsRepeatBill.Text = "重单判断"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 35)
        '
        'tsClose
        '
        Me.tsClose.Image = My.Resources.Resources._exit
        Me.tsClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsClose.Name = "tsClose"
        Me.tsClose.Size = New System.Drawing.Size(33, 32)
        Me.tsClose.Text = "关闭"
        Me.tsClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'panel3
        '
        Me.panel3.AutoScroll = True
        Me.panel3.BackColor = System.Drawing.Color.DimGray
        Me.panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panel3.Controls.Add(Me.plShowManager)
        Me.panel3.Controls.Add(Me.mcMonth)
        Me.panel3.Controls.Add(Me.btnHide)
        Me.panel3.Controls.Add(Me.drawDesigner)
        Me.panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel3.Location = New System.Drawing.Point(0, 35)
        Me.panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(844, 713)
        Me.panel3.TabIndex = 20
        '
        'plShowManager
        '
        Me.plShowManager.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.plShowManager.BackColor = System.Drawing.SystemColors.Control
        Me.plShowManager.Controls.Add(Me.lblShowStatus)
        Me.plShowManager.Controls.Add(Me.Label3)
        Me.plShowManager.Controls.Add(Me.cbxGetUser)
        Me.plShowManager.Controls.Add(Me.Label2)
        Me.plShowManager.Controls.Add(Me.cbxBillNum)
        Me.plShowManager.Controls.Add(Me.Label1)
        Me.plShowManager.Location = New System.Drawing.Point(0, 0)
        Me.plShowManager.Margin = New System.Windows.Forms.Padding(0)
        Me.plShowManager.Name = "plShowManager"
        Me.plShowManager.Size = New System.Drawing.Size(844, 30)
        Me.plShowManager.TabIndex = 21
        Me.plShowManager.Visible = False
        '
        'lblShowStatus
        '
        Me.lblShowStatus.AutoSize = True
        Me.lblShowStatus.Location = New System.Drawing.Point(464, 9)
        Me.lblShowStatus.Name = "lblShowStatus"
        Me.lblShowStatus.Size = New System.Drawing.Size(35, 12)
        Me.lblShowStatus.TabIndex = 5
        Me.lblShowStatus.Text = "label"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(391, 9)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "票据状态："
        '
        'cbxGetUser
        '
        Me.cbxGetUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxGetUser.FormattingEnabled = True
        Me.cbxGetUser.Location = New System.Drawing.Point(263, 6)
        Me.cbxGetUser.Name = "cbxGetUser"
        Me.cbxGetUser.Size = New System.Drawing.Size(121, 20)
        Me.cbxGetUser.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(205, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "领用人："
        '
        'cbxBillNum
        '
        Me.cbxBillNum.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxBillNum.FormattingEnabled = True
        Me.cbxBillNum.Location = New System.Drawing.Point(73, 6)
        Me.cbxBillNum.Name = "cbxBillNum"
        Me.cbxBillNum.Size = New System.Drawing.Size(128, 20)
        Me.cbxBillNum.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(3, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "票据号码："
        '
        'mcMonth
        '
        Me.mcMonth.Location = New System.Drawing.Point(190, 171)
        Me.mcMonth.Margin = New System.Windows.Forms.Padding(0)
        Me.mcMonth.Name = "mcMonth"
        Me.mcMonth.TabIndex = 3
        Me.mcMonth.TitleBackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.mcMonth.TitleForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.mcMonth.TrailingForeColor = System.Drawing.SystemColors.ControlDark
        Me.mcMonth.Visible = False
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(66, 77)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(75, 23)
        Me.btnHide.TabIndex = 2
        Me.btnHide.Text = "btnHide"
        Me.btnHide.UseVisualStyleBackColor = True
        Me.btnHide.Visible = False
        '
        'drawDesigner
        '
        Me.drawDesigner.BackColor = System.Drawing.Color.White
        Me.drawDesigner.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.drawDesigner.CanSelectItem = True
        Me.drawDesigner.GID = Nothing
        Me.drawDesigner.ImagPath = Nothing
        Me.drawDesigner.IsDrawMousePosition = False
        Me.drawDesigner.IsDrawSelectRectangle = False
        Me.drawDesigner.IsPrintBackImg = CType(0, Short)
        Me.drawDesigner.IsSystem = CType(0, Short)
        Me.drawDesigner.Location = New System.Drawing.Point(16, 40)
        Me.drawDesigner.Margin = New System.Windows.Forms.Padding(0)
        Me.drawDesigner.Name = "drawDesigner"
        Me.drawDesigner.RowHeight = 15
        Me.drawDesigner.ShowGrid = False
        Me.drawDesigner.Size = New System.Drawing.Size(780, 330)
        Me.drawDesigner.TabIndex = 1
        Me.drawDesigner.TabStop = False
        Me.drawDesigner.Types = EvnoVan.NControls.DesignTypes.[New]
        '
        'tsBillDemand
        '
        Me.tsBillDemand.Name = "tsBillDemand"
        Me.tsBillDemand.Size = New System.Drawing.Size(152, 22)
        Me.tsBillDemand.Text = "票据联查"
        '
        'FrmEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.ClientSize = New System.Drawing.Size(844, 748)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.toolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmEdit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "编辑单据"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.panel3.ResumeLayout(False)
        Me.plShowManager.ResumeLayout(False)
        Me.plShowManager.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
End Class
