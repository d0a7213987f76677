<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNInitOutStandAccount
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgvBank = New System.Windows.Forms.DataGridView
        Me.dgvBusiness = New System.Windows.Forms.DataGridView
        Me.Label1 = New System.Windows.Forms.Label
        Me.tsTools = New System.Windows.Forms.ToolStrip
        Me.tsAdd = New System.Windows.Forms.ToolStripButton
        Me.tsEdit = New System.Windows.Forms.ToolStripButton
        Me.tsDel = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.lblAccout = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.lblBankAccount = New System.Windows.Forms.Label
        Me.lblBankReceivable = New System.Windows.Forms.Label
        Me.lblBankUnPaid = New System.Windows.Forms.Label
        Me.lblBankLastAccount = New System.Windows.Forms.Label
        Me.lblBusinessAccount = New System.Windows.Forms.Label
        Me.lblBusinessReceivable = New System.Windows.Forms.Label
        Me.lblBusinessUnPaid = New System.Windows.Forms.Label
        Me.lblBusinessLastAccount = New System.Windows.Forms.Label
        CType(Me.dgvBank, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.dgvBusiness, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tsTools.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvBank
        '
        Me.dgvBank.AllowUserToAddRows = False
        Me.dgvBank.AllowUserToDeleteRows = False
        Me.dgvBank.AllowUserToResizeRows = False
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Silver
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvBank.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvBank.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBank.EnableHeadersVisualStyles = False
        Me.dgvBank.Location = New System.Drawing.Point(10, 163)
        Me.dgvBank.MultiSelect = False
        Me.dgvBank.Name = "dgvBank"
        Me.dgvBank.ReadOnly = True
        Me.dgvBank.RowHeadersVisible = False
        Me.dgvBank.RowTemplate.Height = 23
        Me.dgvBank.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBank.ShowCellErrors = False
        Me.dgvBank.ShowCellToolTips = False
        Me.dgvBank.ShowEditingIcon = False
        Me.dgvBank.ShowRowErrors = False
        Me.dgvBank.Size = New System.Drawing.Size(436, 358)
        Me.dgvBank.TabIndex = 0
        '
        'dgvBusiness
        '
        Me.dgvBusiness.AllowUserToAddRows = False
        Me.dgvBusiness.AllowUserToDeleteRows = False
        Me.dgvBusiness.AllowUserToResizeRows = False
        Me.dgvBusiness.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBusiness.EnableHeadersVisualStyles = False
        Me.dgvBusiness.Location = New System.Drawing.Point(452, 163)
        Me.dgvBusiness.MultiSelect = False
        Me.dgvBusiness.Name = "dgvBusiness"
        Me.dgvBusiness.ReadOnly = True
        Me.dgvBusiness.RowHeadersVisible = False
        Me.dgvBusiness.RowTemplate.Height = 23
        Me.dgvBusiness.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBusiness.ShowCellErrors = False
        Me.dgvBusiness.ShowCellToolTips = False
        Me.dgvBusiness.ShowEditingIcon = False
        Me.dgvBusiness.ShowRowErrors = False
        Me.dgvBusiness.Size = New System.Drawing.Size(436, 358)
        Me.dgvBusiness.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 49)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(89, 12)
        Me.Label1.TabIndex = 2
        Me.Label1.Text = "银行账面余额："
        '
        'tsTools
        '
        Me.tsTools.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsAdd, Me.tsEdit, Me.tsDel, Me.ToolStripSeparator2, Me.tsRefresh, Me.ToolStripSeparator1, Me.tsClose})
        Me.tsTools.Location = New System.Drawing.Point(0, 0)
        Me.tsTools.Name = "tsTools"
        Me.tsTools.Size = New System.Drawing.Size(899, 36)
        Me.tsTools.TabIndex = 3
        Me.tsTools.Text = "ToolStrip1"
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
        'tsEdit
        '
        Me.tsEdit.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(35, 33)
        Me.tsEdit.Text = "修改"
        Me.tsEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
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
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 36)
        '
        'tsRefresh
        '
        Me.tsRefresh.Image = My.Resources.Resources.tbtn_refresh
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(35, 33)
        Me.tsRefresh.Text = "刷新"
        Me.tsRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 36)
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 73)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 12)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "加  银行未收"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 97)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(77, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "减  银行未付"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 121)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(77, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "调整后余额："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 144)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(137, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "补企业已列的银行未达账"
        '
        'lblAccout
        '
        Me.lblAccout.AutoSize = True
        Me.lblAccout.ForeColor = System.Drawing.SystemColors.Desktop
        Me.lblAccout.Location = New System.Drawing.Point(285, 144)
        Me.lblAccout.Name = "lblAccout"
        Me.lblAccout.Size = New System.Drawing.Size(77, 12)
        Me.lblAccout.TabIndex = 8
        Me.lblAccout.Text = "余额已调平！"
        Me.lblAccout.Visible = False
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(461, 144)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(137, 12)
        Me.Label6.TabIndex = 13
        Me.Label6.Text = "补银行已列的企业未达账"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(461, 121)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(77, 12)
        Me.Label7.TabIndex = 12
        Me.Label7.Text = "调整后余额："
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(461, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(77, 12)
        Me.Label8.TabIndex = 11
        Me.Label8.Text = "减  企业未付"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(461, 73)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(77, 12)
        Me.Label9.TabIndex = 10
        Me.Label9.Text = "加  企业未收"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(461, 49)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(89, 12)
        Me.Label10.TabIndex = 9
        Me.Label10.Text = "企业账面余额："
        '
        'lblBankAccount
        '
        Me.lblBankAccount.AutoSize = True
        Me.lblBankAccount.Location = New System.Drawing.Point(111, 49)
        Me.lblBankAccount.Name = "lblBankAccount"
        Me.lblBankAccount.Size = New System.Drawing.Size(89, 12)
        Me.lblBankAccount.TabIndex = 14
        Me.lblBankAccount.Text = "lblBankAccount"
        '
        'lblBankReceivable
        '
        Me.lblBankReceivable.AutoSize = True
        Me.lblBankReceivable.Location = New System.Drawing.Point(111, 72)
        Me.lblBankReceivable.Name = "lblBankReceivable"
        Me.lblBankReceivable.Size = New System.Drawing.Size(107, 12)
        Me.lblBankReceivable.TabIndex = 15
        Me.lblBankReceivable.Text = "lblBankReceivable"
        '
        'lblBankUnPaid
        '
        Me.lblBankUnPaid.AutoSize = True
        Me.lblBankUnPaid.Location = New System.Drawing.Point(111, 97)
        Me.lblBankUnPaid.Name = "lblBankUnPaid"
        Me.lblBankUnPaid.Size = New System.Drawing.Size(83, 12)
        Me.lblBankUnPaid.TabIndex = 16
        Me.lblBankUnPaid.Text = "lblBankUnPaid"
        '
        'lblBankLastAccount
        '
        Me.lblBankLastAccount.AutoSize = True
        Me.lblBankLastAccount.Location = New System.Drawing.Point(111, 121)
        Me.lblBankLastAccount.Name = "lblBankLastAccount"
        Me.lblBankLastAccount.Size = New System.Drawing.Size(113, 12)
        Me.lblBankLastAccount.TabIndex = 17
        Me.lblBankLastAccount.Text = "lblBankLastAccount"
        '
        'lblBusinessAccount
        '
        Me.lblBusinessAccount.AutoSize = True
        Me.lblBusinessAccount.Location = New System.Drawing.Point(561, 49)
        Me.lblBusinessAccount.Name = "lblBusinessAccount"
        Me.lblBusinessAccount.Size = New System.Drawing.Size(113, 12)
        Me.lblBusinessAccount.TabIndex = 18
        Me.lblBusinessAccount.Text = "lblBusinessAccount"
        '
        'lblBusinessReceivable
        '
        Me.lblBusinessReceivable.AutoSize = True
        Me.lblBusinessReceivable.Location = New System.Drawing.Point(561, 72)
        Me.lblBusinessReceivable.Name = "lblBusinessReceivable"
        Me.lblBusinessReceivable.Size = New System.Drawing.Size(131, 12)
        Me.lblBusinessReceivable.TabIndex = 19
        Me.lblBusinessReceivable.Text = "lblBusinessReceivable"
        '
        'lblBusinessUnPaid
        '
        Me.lblBusinessUnPaid.AutoSize = True
        Me.lblBusinessUnPaid.Location = New System.Drawing.Point(561, 96)
        Me.lblBusinessUnPaid.Name = "lblBusinessUnPaid"
        Me.lblBusinessUnPaid.Size = New System.Drawing.Size(107, 12)
        Me.lblBusinessUnPaid.TabIndex = 20
        Me.lblBusinessUnPaid.Text = "lblBusinessUnPaid"
        '
        'lblBusinessLastAccount
        '
        Me.lblBusinessLastAccount.AutoSize = True
        Me.lblBusinessLastAccount.Location = New System.Drawing.Point(561, 120)
        Me.lblBusinessLastAccount.Name = "lblBusinessLastAccount"
        Me.lblBusinessLastAccount.Size = New System.Drawing.Size(137, 12)
        Me.lblBusinessLastAccount.TabIndex = 21
        Me.lblBusinessLastAccount.Text = "lblBusinessLastAccount"
        '
        'FrmCNInitOutStandAccount
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(899, 530)
        Me.Controls.Add(Me.lblBusinessLastAccount)
        Me.Controls.Add(Me.lblBusinessUnPaid)
        Me.Controls.Add(Me.lblBusinessReceivable)
        Me.Controls.Add(Me.lblBusinessAccount)
        Me.Controls.Add(Me.lblBankLastAccount)
        Me.Controls.Add(Me.lblBankUnPaid)
        Me.Controls.Add(Me.lblBankReceivable)
        Me.Controls.Add(Me.lblBankAccount)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.lblAccout)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.tsTools)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dgvBusiness)
        Me.Controls.Add(Me.dgvBank)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNInitOutStandAccount"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "期初未达账"
        CType(Me.dgvBank, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.dgvBusiness, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tsTools.ResumeLayout(False)
        Me.tsTools.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvBank As System.Windows.Forms.DataGridView
    Friend WithEvents dgvBusiness As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tsTools As System.Windows.Forms.ToolStrip
    Friend WithEvents tsAdd As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblAccout As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents lblBankAccount As System.Windows.Forms.Label
    Friend WithEvents lblBankReceivable As System.Windows.Forms.Label
    Friend WithEvents lblBankUnPaid As System.Windows.Forms.Label
    Friend WithEvents lblBankLastAccount As System.Windows.Forms.Label
    Friend WithEvents lblBusinessAccount As System.Windows.Forms.Label
    Friend WithEvents lblBusinessReceivable As System.Windows.Forms.Label
    Friend WithEvents lblBusinessUnPaid As System.Windows.Forms.Label
    Friend WithEvents lblBusinessLastAccount As System.Windows.Forms.Label
End Class
