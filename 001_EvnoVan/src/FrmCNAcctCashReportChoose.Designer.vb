<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNAcctCashReportChoose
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
        Me.dgvAcctInfo = New System.Windows.Forms.DataGridView
        Me.choose = New System.Windows.Forms.DataGridViewCheckBoxColumn
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rbMonth1 = New System.Windows.Forms.RadioButton
        Me.dtpEndDate = New System.Windows.Forms.DateTimePicker
        Me.lblEndDate = New System.Windows.Forms.Label
        Me.dtpBegDate = New System.Windows.Forms.DateTimePicker
        Me.lblBegDate = New System.Windows.Forms.Label
        Me.rbDefine = New System.Windows.Forms.RadioButton
        Me.rbMonth = New System.Windows.Forms.RadioButton
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.rbBen = New System.Windows.Forms.RadioButton
        Me.rbShoworg = New System.Windows.Forms.RadioButton
        Me.cbShowDetail = New System.Windows.Forms.CheckBox
        Me.dptMonth = New System.Windows.Forms.DateTimePicker
        CType(Me.dgvAcctInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvAcctInfo
        '
        Me.dgvAcctInfo.AllowUserToAddRows = False
        Me.dgvAcctInfo.AllowUserToDeleteRows = False
        Me.dgvAcctInfo.AllowUserToOrderColumns = True
        Me.dgvAcctInfo.AllowUserToResizeRows = False
        Me.dgvAcctInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvAcctInfo.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.choose})
        Me.dgvAcctInfo.Location = New System.Drawing.Point(11, 10)
        Me.dgvAcctInfo.Name = "dgvAcctInfo"
        Me.dgvAcctInfo.RowHeadersVisible = False
        Me.dgvAcctInfo.RowTemplate.Height = 23
        Me.dgvAcctInfo.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvAcctInfo.ShowCellErrors = False
        Me.dgvAcctInfo.ShowCellToolTips = False
        Me.dgvAcctInfo.ShowEditingIcon = False
        Me.dgvAcctInfo.ShowRowErrors = False
        Me.dgvAcctInfo.Size = New System.Drawing.Size(319, 216)
        Me.dgvAcctInfo.TabIndex = 0
        '
        'choose
        '
        Me.choose.HeaderText = "选择"
        Me.choose.Name = "choose"
        Me.choose.TrueValue = ""
        Me.choose.Width = 60
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dptMonth)
        Me.GroupBox1.Controls.Add(Me.rbMonth1)
        Me.GroupBox1.Controls.Add(Me.dtpEndDate)
        Me.GroupBox1.Controls.Add(Me.lblEndDate)
        Me.GroupBox1.Controls.Add(Me.dtpBegDate)
        Me.GroupBox1.Controls.Add(Me.lblBegDate)
        Me.GroupBox1.Controls.Add(Me.rbDefine)
        Me.GroupBox1.Controls.Add(Me.rbMonth)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 236)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(319, 77)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "报表类型"
        '
        'rbMonth1
        '
        Me.rbMonth1.AutoSize = True
        Me.rbMonth1.Location = New System.Drawing.Point(94, 20)
        Me.rbMonth1.Name = "rbMonth1"
        Me.rbMonth1.Size = New System.Drawing.Size(47, 16)
        Me.rbMonth1.TabIndex = 9
        Me.rbMonth1.Text = "上月"
        Me.rbMonth1.UseVisualStyleBackColor = True
        '
        'dtpEndDate
        '
        Me.dtpEndDate.Enabled = False
        Me.dtpEndDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpEndDate.Location = New System.Drawing.Point(183, 48)
        Me.dtpEndDate.Name = "dtpEndDate"
        Me.dtpEndDate.Size = New System.Drawing.Size(97, 21)
        Me.dtpEndDate.TabIndex = 8
        '
        'lblEndDate
        '
        Me.lblEndDate.AutoSize = True
        Me.lblEndDate.Location = New System.Drawing.Point(166, 53)
        Me.lblEndDate.Name = "lblEndDate"
        Me.lblEndDate.Size = New System.Drawing.Size(11, 12)
        Me.lblEndDate.TabIndex = 7
        Me.lblEndDate.Text = "-"
        '
        'dtpBegDate
        '
        Me.dtpBegDate.Enabled = False
        Me.dtpBegDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpBegDate.Location = New System.Drawing.Point(63, 48)
        Me.dtpBegDate.Name = "dtpBegDate"
        Me.dtpBegDate.Size = New System.Drawing.Size(97, 21)
        Me.dtpBegDate.TabIndex = 6
        '
        'lblBegDate
        '
        Me.lblBegDate.AutoSize = True
        Me.lblBegDate.Location = New System.Drawing.Point(15, 51)
        Me.lblBegDate.Name = "lblBegDate"
        Me.lblBegDate.Size = New System.Drawing.Size(41, 12)
        Me.lblBegDate.TabIndex = 5
        Me.lblBegDate.Text = "日期："
        '
        'rbDefine
        '
        Me.rbDefine.AutoSize = True
        Me.rbDefine.Location = New System.Drawing.Point(163, 20)
        Me.rbDefine.Name = "rbDefine"
        Me.rbDefine.Size = New System.Drawing.Size(59, 16)
        Me.rbDefine.TabIndex = 4
        Me.rbDefine.Text = "自定义"
        Me.rbDefine.UseVisualStyleBackColor = True
        '
        'rbMonth
        '
        Me.rbMonth.AutoSize = True
        Me.rbMonth.Checked = True
        Me.rbMonth.Location = New System.Drawing.Point(25, 20)
        Me.rbMonth.Name = "rbMonth"
        Me.rbMonth.Size = New System.Drawing.Size(47, 16)
        Me.rbMonth.TabIndex = 2
        Me.rbMonth.TabStop = True
        Me.rbMonth.Text = "本月"
        Me.rbMonth.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(158, 325)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(255, 325)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAll)
        Me.GroupBox2.Controls.Add(Me.rbBen)
        Me.GroupBox2.Controls.Add(Me.rbShoworg)
        Me.GroupBox2.Location = New System.Drawing.Point(12, 324)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(107, 28)
        Me.GroupBox2.TabIndex = 4
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "币别选项"
        Me.GroupBox2.Visible = False
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Enabled = False
        Me.rbAll.Location = New System.Drawing.Point(182, 20)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(119, 16)
        Me.rbAll.TabIndex = 2
        Me.rbAll.Text = "显示原币与本位币"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rbBen
        '
        Me.rbBen.AutoSize = True
        Me.rbBen.Checked = True
        Me.rbBen.Location = New System.Drawing.Point(89, 20)
        Me.rbBen.Name = "rbBen"
        Me.rbBen.Size = New System.Drawing.Size(83, 16)
        Me.rbBen.TabIndex = 1
        Me.rbBen.TabStop = True
        Me.rbBen.Text = "显示本位币"
        Me.rbBen.UseVisualStyleBackColor = True
        '
        'rbShoworg
        '
        Me.rbShoworg.AutoSize = True
        Me.rbShoworg.Enabled = False
        Me.rbShoworg.Location = New System.Drawing.Point(8, 20)
        Me.rbShoworg.Name = "rbShoworg"
        Me.rbShoworg.Size = New System.Drawing.Size(71, 16)
        Me.rbShoworg.TabIndex = 0
        Me.rbShoworg.Text = "显示原币"
        Me.rbShoworg.UseVisualStyleBackColor = True
        '
        'cbShowDetail
        '
        Me.cbShowDetail.AutoSize = True
        Me.cbShowDetail.Location = New System.Drawing.Point(11, 311)
        Me.cbShowDetail.Name = "cbShowDetail"
        Me.cbShowDetail.Size = New System.Drawing.Size(72, 16)
        Me.cbShowDetail.TabIndex = 5
        Me.cbShowDetail.Text = "显示明细"
        Me.cbShowDetail.UseVisualStyleBackColor = True
        Me.cbShowDetail.Visible = False
        '
        'dptMonth
        '
        Me.dptMonth.CustomFormat = "yyyy-MM"
        Me.dptMonth.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dptMonth.Location = New System.Drawing.Point(232, 19)
        Me.dptMonth.Name = "dptMonth"
        Me.dptMonth.ShowUpDown = True
        Me.dptMonth.Size = New System.Drawing.Size(69, 21)
        Me.dptMonth.TabIndex = 10
        Me.dptMonth.Visible = False
        '
        'FrmCNAcctCashReportChoose
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(344, 366)
        Me.Controls.Add(Me.cbShowDetail)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.dgvAcctInfo)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNAcctCashReportChoose"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "资金报表"
        CType(Me.dgvAcctInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents dgvAcctInfo As System.Windows.Forms.DataGridView
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rbDefine As System.Windows.Forms.RadioButton
    Friend WithEvents rbMonth As System.Windows.Forms.RadioButton
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblBegDate As System.Windows.Forms.Label
    Friend WithEvents dtpBegDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpEndDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents lblEndDate As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbBen As System.Windows.Forms.RadioButton
    Friend WithEvents rbShoworg As System.Windows.Forms.RadioButton
    Friend WithEvents cbShowDetail As System.Windows.Forms.CheckBox
    Friend WithEvents choose As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents rbMonth1 As System.Windows.Forms.RadioButton
    Friend WithEvents dptMonth As System.Windows.Forms.DateTimePicker
End Class
