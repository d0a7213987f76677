<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNBankDeposit
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.gbAccoutChecking = New System.Windows.Forms.GroupBox()
        Me.dgvBankDeposit = New System.Windows.Forms.DataGridView()
        Me.gbDay = New System.Windows.Forms.GroupBox()
        Me.dgvDayInfo = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.btnRefresh = New System.Windows.Forms.Button()
        Me.btnAllIF = New System.Windows.Forms.Button()
        Me.btnCancelIF = New System.Windows.Forms.Button()
        Me.btnAuto = New System.Windows.Forms.Button()
        Me.cbAll = New System.Windows.Forms.CheckBox()
        Me.btnSetting = New System.Windows.Forms.Button()
        Me.btnFilter = New System.Windows.Forms.Button()
        Me.gbAccoutChecking.SuspendLayout()
        CType(Me.dgvBankDeposit, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gbDay.SuspendLayout()
        CType(Me.dgvDayInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gbAccoutChecking
        '
        Me.gbAccoutChecking.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbAccoutChecking.Controls.Add(Me.dgvBankDeposit)
        Me.gbAccoutChecking.Location = New System.Drawing.Point(4, 294)
        Me.gbAccoutChecking.Name = "gbAccoutChecking"
        Me.gbAccoutChecking.Size = New System.Drawing.Size(789, 279)
        Me.gbAccoutChecking.TabIndex = 2
        Me.gbAccoutChecking.TabStop = False
        Me.gbAccoutChecking.Text = "银行对账单"
        '
        'dgvBankDeposit
        '
        Me.dgvBankDeposit.AllowUserToAddRows = False
        Me.dgvBankDeposit.AllowUserToDeleteRows = False
        Me.dgvBankDeposit.AllowUserToResizeRows = False
        Me.dgvBankDeposit.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvBankDeposit.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvBankDeposit.Location = New System.Drawing.Point(3, 17)
        Me.dgvBankDeposit.MultiSelect = False
        Me.dgvBankDeposit.Name = "dgvBankDeposit"
        Me.dgvBankDeposit.ReadOnly = True
        Me.dgvBankDeposit.RowHeadersVisible = False
        Me.dgvBankDeposit.RowTemplate.Height = 23
        Me.dgvBankDeposit.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvBankDeposit.ShowCellErrors = False
        Me.dgvBankDeposit.ShowCellToolTips = False
        Me.dgvBankDeposit.ShowEditingIcon = False
        Me.dgvBankDeposit.ShowRowErrors = False
        Me.dgvBankDeposit.Size = New System.Drawing.Size(783, 259)
        Me.dgvBankDeposit.TabIndex = 2
        '
        'gbDay
        '
        Me.gbDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.gbDay.Controls.Add(Me.dgvDayInfo)
        Me.gbDay.Location = New System.Drawing.Point(4, 8)
        Me.gbDay.Name = "gbDay"
        Me.gbDay.Size = New System.Drawing.Size(789, 274)
        Me.gbDay.TabIndex = 3
        Me.gbDay.TabStop = False
        Me.gbDay.Text = "银行日记账"
        '
        'dgvDayInfo
        '
        Me.dgvDayInfo.AllowUserToAddRows = False
        Me.dgvDayInfo.AllowUserToDeleteRows = False
        Me.dgvDayInfo.AllowUserToResizeRows = False
        Me.dgvDayInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvDayInfo.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvDayInfo.Location = New System.Drawing.Point(3, 17)
        Me.dgvDayInfo.MultiSelect = False
        Me.dgvDayInfo.Name = "dgvDayInfo"
        Me.dgvDayInfo.ReadOnly = True
        Me.dgvDayInfo.RowHeadersVisible = False
        Me.dgvDayInfo.RowTemplate.Height = 23
        Me.dgvDayInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvDayInfo.ShowCellErrors = False
        Me.dgvDayInfo.ShowCellToolTips = False
        Me.dgvDayInfo.ShowEditingIcon = False
        Me.dgvDayInfo.ShowRowErrors = False
        Me.dgvDayInfo.Size = New System.Drawing.Size(783, 254)
        Me.dgvDayInfo.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOK.Location = New System.Drawing.Point(628, 586)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnClose.Location = New System.Drawing.Point(718, 586)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 5
        Me.btnClose.Text = "取消(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'btnRefresh
        '
        Me.btnRefresh.Location = New System.Drawing.Point(182, 586)
        Me.btnRefresh.Name = "btnRefresh"
        Me.btnRefresh.Size = New System.Drawing.Size(63, 23)
        Me.btnRefresh.TabIndex = 6
        Me.btnRefresh.Text = "刷新(&R)"
        Me.btnRefresh.UseVisualStyleBackColor = True
        '
        'btnAllIF
        '
        Me.btnAllIF.Location = New System.Drawing.Point(5, 586)
        Me.btnAllIF.Name = "btnAllIF"
        Me.btnAllIF.Size = New System.Drawing.Size(81, 23)
        Me.btnAllIF.TabIndex = 7
        Me.btnAllIF.Text = "全部勾对(&R)"
        Me.btnAllIF.UseVisualStyleBackColor = True
        '
        'btnCancelIF
        '
        Me.btnCancelIF.Location = New System.Drawing.Point(92, 586)
        Me.btnCancelIF.Name = "btnCancelIF"
        Me.btnCancelIF.Size = New System.Drawing.Size(84, 23)
        Me.btnCancelIF.TabIndex = 8
        Me.btnCancelIF.Text = "全部取消(&N)"
        Me.btnCancelIF.UseVisualStyleBackColor = True
        '
        'btnAuto
        '
        Me.btnAuto.Location = New System.Drawing.Point(322, 586)
        Me.btnAuto.Name = "btnAuto"
        Me.btnAuto.Size = New System.Drawing.Size(81, 23)
        Me.btnAuto.TabIndex = 9
        Me.btnAuto.Text = "自动对账(&A)"
        Me.btnAuto.UseVisualStyleBackColor = True
        '
        'cbAll
        '
        Me.cbAll.AutoSize = True
        Me.cbAll.Location = New System.Drawing.Point(496, 590)
        Me.cbAll.Name = "cbAll"
        Me.cbAll.Size = New System.Drawing.Size(108, 16)
        Me.cbAll.TabIndex = 10
        Me.cbAll.Text = "包括已勾对记录"
        Me.cbAll.UseVisualStyleBackColor = True
        '
        'btnSetting
        '
        Me.btnSetting.Location = New System.Drawing.Point(409, 586)
        Me.btnSetting.Name = "btnSetting"
        Me.btnSetting.Size = New System.Drawing.Size(81, 23)
        Me.btnSetting.TabIndex = 11
        Me.btnSetting.Text = "设置(&S)"
        Me.btnSetting.UseVisualStyleBackColor = True
        '
        'btnFilter
        '
        Me.btnFilter.Location = New System.Drawing.Point(251, 586)
        Me.btnFilter.Name = "btnFilter"
        Me.btnFilter.Size = New System.Drawing.Size(63, 23)
        Me.btnFilter.TabIndex = 12
        Me.btnFilter.Text = "过滤(&F)"
        Me.btnFilter.UseVisualStyleBackColor = True
        '
        'FrmCNBankDeposit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(808, 616)
        Me.Controls.Add(Me.btnFilter)
        Me.Controls.Add(Me.btnSetting)
        Me.Controls.Add(Me.cbAll)
        Me.Controls.Add(Me.btnAuto)
        Me.Controls.Add(Me.btnCancelIF)
        Me.Controls.Add(Me.btnAllIF)
        Me.Controls.Add(Me.btnRefresh)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbDay)
        Me.Controls.Add(Me.gbAccoutChecking)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "FrmCNBankDeposit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "银行存款对账单"
        Me.gbAccoutChecking.ResumeLayout(False)
        CType(Me.dgvBankDeposit, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gbDay.ResumeLayout(False)
        CType(Me.dgvDayInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbAccoutChecking As System.Windows.Forms.GroupBox
    Friend WithEvents dgvBankDeposit As System.Windows.Forms.DataGridView
    Friend WithEvents gbDay As System.Windows.Forms.GroupBox
    Friend WithEvents dgvDayInfo As System.Windows.Forms.DataGridView
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents btnAllIF As System.Windows.Forms.Button
    Friend WithEvents btnCancelIF As System.Windows.Forms.Button
    Friend WithEvents btnAuto As System.Windows.Forms.Button
    Friend WithEvents cbAll As System.Windows.Forms.CheckBox
    Friend WithEvents btnSetting As System.Windows.Forms.Button
    Friend WithEvents btnFilter As System.Windows.Forms.Button
End Class
