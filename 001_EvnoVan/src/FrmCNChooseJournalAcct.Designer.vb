<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNChooseJournalAcct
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbAcct = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.btnConfirm = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbFilter = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDateBeg = New System.Windows.Forms.DateTimePicker
        Me.dtpDateEnd = New System.Windows.Forms.DateTimePicker
        Me.rbDate = New System.Windows.Forms.RadioButton
        Me.dptEnd = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.dptBeg = New System.Windows.Forms.DateTimePicker
        Me.rbPeroid = New System.Windows.Forms.RadioButton
        Me.gbCurrency = New System.Windows.Forms.GroupBox
        Me.rbAll = New System.Windows.Forms.RadioButton
        Me.rbStandradCurrency = New System.Windows.Forms.RadioButton
        Me.rbOrgCurrnecy = New System.Windows.Forms.RadioButton
        Me.txtCuy = New System.Windows.Forms.TextBox
        Me.gbFilter.SuspendLayout()
        Me.gbCurrency.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(21, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "账户："
        '
        'cbAcct
        '
        Me.cbAcct.BackColor = System.Drawing.Color.White
        Me.cbAcct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAcct.FormattingEnabled = True
        Me.cbAcct.Location = New System.Drawing.Point(68, 14)
        Me.cbAcct.Name = "cbAcct"
        Me.cbAcct.Size = New System.Drawing.Size(182, 20)
        Me.cbAcct.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "币别："
        '
        'btnConfirm
        '
        Me.btnConfirm.Location = New System.Drawing.Point(96, 287)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.btnConfirm.TabIndex = 4
        Me.btnConfirm.Text = "确定(&O)"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(186, 287)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 5
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'gbFilter
        '
        Me.gbFilter.Controls.Add(Me.Label5)
        Me.gbFilter.Controls.Add(Me.dtpDateBeg)
        Me.gbFilter.Controls.Add(Me.dtpDateEnd)
        Me.gbFilter.Controls.Add(Me.rbDate)
        Me.gbFilter.Controls.Add(Me.dptEnd)
        Me.gbFilter.Controls.Add(Me.Label3)
        Me.gbFilter.Controls.Add(Me.dptBeg)
        Me.gbFilter.Controls.Add(Me.rbPeroid)
        Me.gbFilter.Location = New System.Drawing.Point(12, 75)
        Me.gbFilter.Name = "gbFilter"
        Me.gbFilter.Size = New System.Drawing.Size(250, 124)
        Me.gbFilter.TabIndex = 6
        Me.gbFilter.TabStop = False
        Me.gbFilter.Text = "选择"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(117, 97)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(17, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "至"
        '
        'dtpDateBeg
        '
        Me.dtpDateBeg.CustomFormat = ""
        Me.dtpDateBeg.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateBeg.Location = New System.Drawing.Point(17, 93)
        Me.dtpDateBeg.Name = "dtpDateBeg"
        Me.dtpDateBeg.Size = New System.Drawing.Size(91, 21)
        Me.dtpDateBeg.TabIndex = 8
        '
        'dtpDateEnd
        '
        Me.dtpDateEnd.CustomFormat = ""
        Me.dtpDateEnd.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDateEnd.Location = New System.Drawing.Point(140, 93)
        Me.dtpDateEnd.Name = "dtpDateEnd"
        Me.dtpDateEnd.Size = New System.Drawing.Size(91, 21)
        Me.dtpDateEnd.TabIndex = 7
        '
        'rbDate
        '
        Me.rbDate.AutoSize = True
        Me.rbDate.Location = New System.Drawing.Point(17, 70)
        Me.rbDate.Name = "rbDate"
        Me.rbDate.Size = New System.Drawing.Size(47, 16)
        Me.rbDate.TabIndex = 5
        Me.rbDate.Text = "日期"
        Me.rbDate.UseVisualStyleBackColor = True
        '
        'dptEnd
        '
        Me.dptEnd.CustomFormat = "yyyy-MM"
        Me.dptEnd.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dptEnd.Location = New System.Drawing.Point(140, 40)
        Me.dptEnd.Name = "dptEnd"
        Me.dptEnd.ShowUpDown = True
        Me.dptEnd.Size = New System.Drawing.Size(91, 21)
        Me.dptEnd.TabIndex = 3
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(116, 44)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "至"
        '
        'dptBeg
        '
        Me.dptBeg.CustomFormat = "yyyy-MM"
        Me.dptBeg.Format = System.Windows.Forms.DateTimePickerFormat.Custom
        Me.dptBeg.Location = New System.Drawing.Point(17, 40)
        Me.dptBeg.Name = "dptBeg"
        Me.dptBeg.ShowUpDown = True
        Me.dptBeg.Size = New System.Drawing.Size(91, 21)
        Me.dptBeg.TabIndex = 1
        '
        'rbPeroid
        '
        Me.rbPeroid.AutoSize = True
        Me.rbPeroid.Checked = True
        Me.rbPeroid.Location = New System.Drawing.Point(17, 18)
        Me.rbPeroid.Name = "rbPeroid"
        Me.rbPeroid.Size = New System.Drawing.Size(47, 16)
        Me.rbPeroid.TabIndex = 0
        Me.rbPeroid.TabStop = True
        Me.rbPeroid.Text = "期间"
        Me.rbPeroid.UseVisualStyleBackColor = True
        '
        'gbCurrency
        '
        Me.gbCurrency.Controls.Add(Me.rbAll)
        Me.gbCurrency.Controls.Add(Me.rbStandradCurrency)
        Me.gbCurrency.Controls.Add(Me.rbOrgCurrnecy)
        Me.gbCurrency.Location = New System.Drawing.Point(14, 208)
        Me.gbCurrency.Name = "gbCurrency"
        Me.gbCurrency.Size = New System.Drawing.Size(247, 65)
        Me.gbCurrency.TabIndex = 7
        Me.gbCurrency.TabStop = False
        Me.gbCurrency.Text = "币别"
        '
        'rbAll
        '
        Me.rbAll.AutoSize = True
        Me.rbAll.Location = New System.Drawing.Point(15, 41)
        Me.rbAll.Name = "rbAll"
        Me.rbAll.Size = New System.Drawing.Size(119, 16)
        Me.rbAll.TabIndex = 2
        Me.rbAll.Text = "显示原币与本位币"
        Me.rbAll.UseVisualStyleBackColor = True
        '
        'rbStandradCurrency
        '
        Me.rbStandradCurrency.AutoSize = True
        Me.rbStandradCurrency.Location = New System.Drawing.Point(138, 19)
        Me.rbStandradCurrency.Name = "rbStandradCurrency"
        Me.rbStandradCurrency.Size = New System.Drawing.Size(83, 16)
        Me.rbStandradCurrency.TabIndex = 1
        Me.rbStandradCurrency.Text = "显示本位币"
        Me.rbStandradCurrency.UseVisualStyleBackColor = True
        '
        'rbOrgCurrnecy
        '
        Me.rbOrgCurrnecy.AutoSize = True
        Me.rbOrgCurrnecy.Checked = True
        Me.rbOrgCurrnecy.Location = New System.Drawing.Point(15, 19)
        Me.rbOrgCurrnecy.Name = "rbOrgCurrnecy"
        Me.rbOrgCurrnecy.Size = New System.Drawing.Size(71, 16)
        Me.rbOrgCurrnecy.TabIndex = 0
        Me.rbOrgCurrnecy.TabStop = True
        Me.rbOrgCurrnecy.Text = "显示原币"
        Me.rbOrgCurrnecy.UseVisualStyleBackColor = True
        '
        'txtCuy
        '
        Me.txtCuy.BackColor = System.Drawing.Color.White
        Me.txtCuy.Enabled = False
        Me.txtCuy.Location = New System.Drawing.Point(68, 43)
        Me.txtCuy.Name = "txtCuy"
        Me.txtCuy.Size = New System.Drawing.Size(182, 21)
        Me.txtCuy.TabIndex = 28
        '
        'FrmCNChooseJournalAcct
        '
        Me.AcceptButton = Me.btnConfirm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(275, 321)
        Me.Controls.Add(Me.txtCuy)
        Me.Controls.Add(Me.gbCurrency)
        Me.Controls.Add(Me.gbFilter)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfirm)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbAcct)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNChooseJournalAcct"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "现金日记账"
        Me.gbFilter.ResumeLayout(False)
        Me.gbFilter.PerformLayout()
        Me.gbCurrency.ResumeLayout(False)
        Me.gbCurrency.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbAcct As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents gbFilter As System.Windows.Forms.GroupBox
    Friend WithEvents rbPeroid As System.Windows.Forms.RadioButton
    Friend WithEvents dptEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dptBeg As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDateBeg As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbDate As System.Windows.Forms.RadioButton
    Friend WithEvents gbCurrency As System.Windows.Forms.GroupBox
    Friend WithEvents rbAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbStandradCurrency As System.Windows.Forms.RadioButton
    Friend WithEvents rbOrgCurrnecy As System.Windows.Forms.RadioButton
    Friend WithEvents txtCuy As System.Windows.Forms.TextBox
End Class
