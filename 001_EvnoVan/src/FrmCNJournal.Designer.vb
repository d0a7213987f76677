Imports System.Drawing.Printing
Imports KCommon.Global.Helper
Imports KCommon.Global.Entry
Imports KCommon.Global

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form

#Region "Member"
    Friend mflt As FrmCNChooseJournalAcct

#End Region

#Region "打印方法和属性"

#Region "Printing Member"

    Dim idgvPrinter As DataGridViewPrinter

#End Region

#End Region

    Private labAcctInfo As Label
    Private _PrintBackImg As Integer
    Private _BackColor As Integer
    Private _ImgWidth As Integer
    Private _ImgHeight As Integer
    Private _BackImg As Drawing.Image
    Public printPage As Integer
    Public printOffSet As Double

#Region "凭证设置"

    Private _sf As Font

#End Region

    Private _offSet As Integer

    '前缀设置 千   百    十    亿    千    百    十    万    千    百    十    元    角   分 
    Private Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"

    Dim mCnADO As ADODB.Connection

    Private mDbType As eDataBaseType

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCNJournal))
        Me.tsTools = New System.Windows.Forms.ToolStrip()
        Me.tsPrint = New System.Windows.Forms.ToolStripButton()
        Me.tsPreview = New System.Windows.Forms.ToolStripButton()
        Me.tsDataIn = New System.Windows.Forms.ToolStripButton()
        Me.tsExeclOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsDownLoadData = New System.Windows.Forms.ToolStripButton()
        Me.tsNote = New System.Windows.Forms.ToolStripButton()
        Me.tsField = New System.Windows.Forms.ToolStripButton()
        Me.tsBuildBill = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsAdd = New System.Windows.Forms.ToolStripButton()
        Me.tsEdit = New System.Windows.Forms.ToolStripButton()
        Me.tsDel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsChooseNote = New System.Windows.Forms.ToolStripButton()
        Me.tsTitleVoucher = New System.Windows.Forms.ToolStripSplitButton()
        Me.tsPreviewVoucher = New System.Windows.Forms.ToolStripMenuItem()
        Me.tsPrintVoucher = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsProperty = New System.Windows.Forms.ToolStripButton()
        Me.tsFilter = New System.Windows.Forms.ToolStripButton()
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.tsClose = New System.Windows.Forms.ToolStripButton()
        Me.plDgv = New System.Windows.Forms.Panel()
        Me.dgvInfo = New System.Windows.Forms.DataGridView()
        Me.pbImage = New System.Windows.Forms.PictureBox()
        Me.PrintPreviewDialog1 = New System.Windows.Forms.PrintPreviewDialog()
        Me.tsTools.SuspendLayout()
        Me.plDgv.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'tsTools
        '
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPrint, Me.tsPreview, Me.tsDataIn, Me.tsExeclOut, Me.ToolStripSeparator6, Me.tsDownLoadData, Me.tsNote, Me.tsField, Me.tsBuildBill, Me.ToolStripSeparator5, Me.tsAdd, Me.tsEdit, Me.tsDel, Me.ToolStripSeparator3, Me.tsChooseNote, Me.tsTitleVoucher, Me.ToolStripSeparator4, Me.tsProperty, Me.tsFilter, Me.tsRefresh, Me.ToolStripSeparator1, Me.tsClose})
        Me.tsTools.Location = New System.Drawing.Point(0, 0)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(873, 40)
        Me.tsTools.TabIndex = 1
        '
        'tsPrint
        '
        Me.tsPrint.Image = Global.EvnoVan.My.Resources.Resources.print16
        Me.tsPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(36, 37)
        Me.tsPrint.Text = "打印"
        Me.tsPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsPrint.ToolTipText = "打印(Ctrl+Q)"
        Me.tsPrint.Visible = False
        '
        'tsPreview
        '
        Me.tsPreview.Image = Global.EvnoVan.My.Resources.Resources.PrintPreview
        Me.tsPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(36, 37)
        Me.tsPreview.Text = "预览"
        Me.tsPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsPreview.ToolTipText = "打印预览"
        '
        'tsDataIn
        '
        Me.tsDataIn.Image = Global.EvnoVan.My.Resources.Resources.tbtn_reset
        Me.tsDataIn.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDataIn.Name = "tsDataIn"
        Me.tsDataIn.Size = New System.Drawing.Size(36, 37)
        Me.tsDataIn.Text = "导入"
        Me.tsDataIn.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsExeclOut
        '
        Me.tsExeclOut.Image = Global.EvnoVan.My.Resources.Resources.tbtn_importexcel
        Me.tsExeclOut.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExeclOut.Name = "tsExeclOut"
        Me.tsExeclOut.Size = New System.Drawing.Size(36, 37)
        Me.tsExeclOut.Text = "导出"
        Me.tsExeclOut.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 40)
        '
        'tsDownLoadData
        '
        Me.tsDownLoadData.Image = Global.EvnoVan.My.Resources.Resources.FillDownHS
        Me.tsDownLoadData.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDownLoadData.Name = "tsDownLoadData"
        Me.tsDownLoadData.Size = New System.Drawing.Size(36, 37)
        Me.tsDownLoadData.Text = "下载"
        Me.tsDownLoadData.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDownLoadData.Visible = False
        '
        'tsNote
        '
        Me.tsNote.Image = Global.EvnoVan.My.Resources.Resources.tbtn_queerstreet
        Me.tsNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNote.Name = "tsNote"
        Me.tsNote.Size = New System.Drawing.Size(36, 37)
        Me.tsNote.Text = "选择"
        Me.tsNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsNote.ToolTipText = "选择模板"
        '
        'tsField
        '
        Me.tsField.Image = Global.EvnoVan.My.Resources.Resources.tbtn_ConAll
        Me.tsField.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsField.Name = "tsField"
        Me.tsField.Size = New System.Drawing.Size(36, 37)
        Me.tsField.Text = "映射"
        Me.tsField.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsField.ToolTipText = "字段映射"
        '
        'tsBuildBill
        '
        Me.tsBuildBill.Image = Global.EvnoVan.My.Resources.Resources.tbtn_budgetadjust
        Me.tsBuildBill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsBuildBill.Name = "tsBuildBill"
        Me.tsBuildBill.Size = New System.Drawing.Size(36, 37)
        Me.tsBuildBill.Text = "查看"
        Me.tsBuildBill.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsBuildBill.ToolTipText = "查看单据"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 40)
        '
        'tsAdd
        '
        Me.tsAdd.Image = Global.EvnoVan.My.Resources.Resources.note
        Me.tsAdd.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsAdd.Name = "tsAdd"
        Me.tsAdd.Size = New System.Drawing.Size(36, 37)
        Me.tsAdd.Text = "添加"
        Me.tsAdd.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsAdd.ToolTipText = "添加(Ctrl+A)"
        '
        'tsEdit
        '
        Me.tsEdit.Image = Global.EvnoVan.My.Resources.Resources.tbtn_ymyjbj
        Me.tsEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(36, 37)
        Me.tsEdit.Text = "修改"
        Me.tsEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsEdit.ToolTipText = "修改(Ctrl+S)"
        '
        'tsDel
        '
        Me.tsDel.Image = Global.EvnoVan.My.Resources.Resources.delete
        Me.tsDel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsDel.Name = "tsDel"
        Me.tsDel.Size = New System.Drawing.Size(36, 37)
        Me.tsDel.Text = "删除"
        Me.tsDel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsDel.ToolTipText = "删除(Ctrl+D)"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 40)
        Me.ToolStripSeparator3.Visible = False
        '
        'tsChooseNote
        '
        Me.tsChooseNote.Image = CType(resources.GetObject("tsChooseNote.Image"), System.Drawing.Image)
        Me.tsChooseNote.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsChooseNote.Name = "tsChooseNote"
        Me.tsChooseNote.Size = New System.Drawing.Size(36, 37)
        Me.tsChooseNote.Text = "选择"
        Me.tsChooseNote.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsChooseNote.Visible = False
        '
        'tsTitleVoucher
        '
        Me.tsTitleVoucher.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsPreviewVoucher, Me.tsPrintVoucher})
        Me.tsTitleVoucher.Image = CType(resources.GetObject("tsTitleVoucher.Image"), System.Drawing.Image)
        Me.tsTitleVoucher.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsTitleVoucher.Name = "tsTitleVoucher"
        Me.tsTitleVoucher.Size = New System.Drawing.Size(48, 37)
        Me.tsTitleVoucher.Text = "凭证"
        Me.tsTitleVoucher.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsTitleVoucher.Visible = False
        '
        'tsPreviewVoucher
        '
        Me.tsPreviewVoucher.Name = "tsPreviewVoucher"
        Me.tsPreviewVoucher.Size = New System.Drawing.Size(124, 22)
        Me.tsPreviewVoucher.Text = "预览凭证"
        '
        'tsPrintVoucher
        '
        Me.tsPrintVoucher.Name = "tsPrintVoucher"
        Me.tsPrintVoucher.Size = New System.Drawing.Size(124, 22)
        Me.tsPrintVoucher.Text = "打印凭证"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 40)
        '
        'tsProperty
        '
        Me.tsProperty.Image = Global.EvnoVan.My.Resources.Resources.tbtn_setting
        Me.tsProperty.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsProperty.Name = "tsProperty"
        Me.tsProperty.Size = New System.Drawing.Size(36, 37)
        Me.tsProperty.Text = "属性"
        Me.tsProperty.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsProperty.ToolTipText = "属性"
        '
        'tsFilter
        '
        Me.tsFilter.Image = Global.EvnoVan.My.Resources.Resources.noteFilter
        Me.tsFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(36, 37)
        Me.tsFilter.Text = "过滤"
        Me.tsFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsFilter.ToolTipText = "过滤(Ctrl+F)"
        '
        'tsRefresh
        '
        Me.tsRefresh.Image = Global.EvnoVan.My.Resources.Resources.tbtn_refresh
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(36, 37)
        Me.tsRefresh.Text = "刷新"
        Me.tsRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsRefresh.ToolTipText = "刷新(F5)"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 40)
        '
        'tsClose
        '
        Me.tsClose.Image = Global.EvnoVan.My.Resources.Resources._exit
        Me.tsClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsClose.Name = "tsClose"
        Me.tsClose.Size = New System.Drawing.Size(36, 37)
        Me.tsClose.Text = "关闭"
        Me.tsClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'plDgv
        '
        Me.plDgv.Controls.Add(Me.dgvInfo)
        Me.plDgv.Controls.Add(Me.pbImage)
        Me.plDgv.Dock = System.Windows.Forms.DockStyle.Fill
        Me.plDgv.Location = New System.Drawing.Point(0, 40)
        Me.plDgv.Name = "plDgv"
        Me.plDgv.Size = New System.Drawing.Size(873, 450)
        Me.plDgv.TabIndex = 2
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInfo.Location = New System.Drawing.Point(0, 52)
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.ReadOnly = True
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.RowTemplate.Height = 23
        Me.dgvInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(873, 398)
        Me.dgvInfo.TabIndex = 1
        '
        'pbImage
        '
        Me.pbImage.BackgroundImage = CType(resources.GetObject("pbImage.BackgroundImage"), System.Drawing.Image)
        Me.pbImage.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.pbImage.Dock = System.Windows.Forms.DockStyle.Top
        Me.pbImage.Location = New System.Drawing.Point(0, 0)
        Me.pbImage.Name = "pbImage"
        Me.pbImage.Size = New System.Drawing.Size(873, 52)
        Me.pbImage.TabIndex = 0
        Me.pbImage.TabStop = False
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
        'FrmCNJournal
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(873, 490)
        Me.Controls.Add(Me.plDgv)
        Me.Controls.Add(Me.tsTools)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmCNJournal"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "日记账"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.plDgv.ResumeLayout(False)
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbImage, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents plDgv As System.Windows.Forms.Panel
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents pbImage As System.Windows.Forms.PictureBox
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents PrintPreviewDialog1 As System.Windows.Forms.PrintPreviewDialog
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsChooseNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsTitleVoucher As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents tsPreviewVoucher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPrintVoucher As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsExeclOut As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsDataIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsNote As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsField As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsBuildBill As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDownLoadData As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsProperty As System.Windows.Forms.ToolStripButton

End Class
