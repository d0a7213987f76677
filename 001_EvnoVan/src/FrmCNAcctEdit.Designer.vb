<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNAcctEdit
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
        Me.txtAcctName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.cbType = New System.Windows.Forms.ComboBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.rbCash = New System.Windows.Forms.RadioButton
        Me.rbCashBank = New System.Windows.Forms.RadioButton
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.gbCash = New System.Windows.Forms.GroupBox
        Me.txtCredit = New System.Windows.Forms.TextBox
        Me.txtDebit = New System.Windows.Forms.TextBox
        Me.txtDayMoney = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.gbBank = New System.Windows.Forms.GroupBox
        Me.labDC = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtBankMoney = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtBank = New System.Windows.Forms.TextBox
        Me.gbAcctType = New System.Windows.Forms.GroupBox
        Me.gbCash.SuspendLayout()
        Me.gbBank.SuspendLayout()
        Me.gbAcctType.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 16)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "账户名称："
        '
        'txtAcctName
        '
        Me.txtAcctName.BackColor = System.Drawing.Color.White
        Me.txtAcctName.Location = New System.Drawing.Point(80, 12)
        Me.txtAcctName.MaxLength = 30
        Me.txtAcctName.Name = "txtAcctName"
        Me.txtAcctName.Size = New System.Drawing.Size(283, 21)
        Me.txtAcctName.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 117)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "建账银行："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 83)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "账户类型："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(9, 44)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 5
        Me.Label4.Text = "币    别："
        '
        'cbType
        '
        Me.cbType.BackColor = System.Drawing.Color.White
        Me.cbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbType.FormattingEnabled = True
        Me.cbType.Location = New System.Drawing.Point(81, 41)
        Me.cbType.Name = "cbType"
        Me.cbType.Size = New System.Drawing.Size(106, 20)
        Me.cbType.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(193, 46)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "建账日期："
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(264, 41)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(99, 21)
        Me.dtpDate.TabIndex = 3
        '
        'rbCash
        '
        Me.rbCash.AutoSize = True
        Me.rbCash.Checked = True
        Me.rbCash.Location = New System.Drawing.Point(12, 13)
        Me.rbCash.Name = "rbCash"
        Me.rbCash.Size = New System.Drawing.Size(47, 16)
        Me.rbCash.TabIndex = 4
        Me.rbCash.TabStop = True
        Me.rbCash.Text = "现金"
        Me.rbCash.UseVisualStyleBackColor = True
        '
        'rbCashBank
        '
        Me.rbCashBank.AutoSize = True
        Me.rbCashBank.Location = New System.Drawing.Point(89, 13)
        Me.rbCashBank.Name = "rbCashBank"
        Me.rbCashBank.Size = New System.Drawing.Size(71, 16)
        Me.rbCashBank.TabIndex = 5
        Me.rbCashBank.Text = "银行存款"
        Me.rbCashBank.UseVisualStyleBackColor = True
        '
        'btnAdd
        '
        Me.btnAdd.Location = New System.Drawing.Point(188, 352)
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.Size = New System.Drawing.Size(75, 23)
        Me.btnAdd.TabIndex = 11
        Me.btnAdd.Text = "确定(&O)"
        Me.btnAdd.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(287, 352)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 12
        Me.btnClose.Text = "关闭(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'gbCash
        '
        Me.gbCash.Controls.Add(Me.txtCredit)
        Me.gbCash.Controls.Add(Me.txtDebit)
        Me.gbCash.Controls.Add(Me.txtDayMoney)
        Me.gbCash.Controls.Add(Me.Label8)
        Me.gbCash.Controls.Add(Me.Label7)
        Me.gbCash.Controls.Add(Me.Label6)
        Me.gbCash.Location = New System.Drawing.Point(9, 142)
        Me.gbCash.Name = "gbCash"
        Me.gbCash.Size = New System.Drawing.Size(354, 106)
        Me.gbCash.TabIndex = 13
        Me.gbCash.TabStop = False
        Me.gbCash.Text = "日记账"
        '
        'txtCredit
        '
        Me.txtCredit.BackColor = System.Drawing.Color.White
        Me.txtCredit.Location = New System.Drawing.Point(104, 73)
        Me.txtCredit.MaxLength = 15
        Me.txtCredit.Name = "txtCredit"
        Me.txtCredit.Size = New System.Drawing.Size(213, 21)
        Me.txtCredit.TabIndex = 9
        Me.txtCredit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDebit
        '
        Me.txtDebit.BackColor = System.Drawing.Color.White
        Me.txtDebit.Location = New System.Drawing.Point(104, 46)
        Me.txtDebit.MaxLength = 15
        Me.txtDebit.Name = "txtDebit"
        Me.txtDebit.Size = New System.Drawing.Size(213, 21)
        Me.txtDebit.TabIndex = 8
        Me.txtDebit.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtDayMoney
        '
        Me.txtDayMoney.BackColor = System.Drawing.Color.White
        Me.txtDayMoney.Location = New System.Drawing.Point(104, 19)
        Me.txtDayMoney.MaxLength = 15
        Me.txtDayMoney.Name = "txtDayMoney"
        Me.txtDayMoney.Size = New System.Drawing.Size(213, 21)
        Me.txtDayMoney.TabIndex = 7
        Me.txtDayMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(10, 75)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(89, 12)
        Me.Label8.TabIndex = 21
        Me.Label8.Text = "期初贷方累计："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(10, 49)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(89, 12)
        Me.Label7.TabIndex = 20
        Me.Label7.Text = "期初借方累计："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(10, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(89, 12)
        Me.Label6.TabIndex = 19
        Me.Label6.Text = "启动期初余额："
        '
        'gbBank
        '
        Me.gbBank.Controls.Add(Me.labDC)
        Me.gbBank.Controls.Add(Me.Label9)
        Me.gbBank.Controls.Add(Me.txtBankMoney)
        Me.gbBank.Controls.Add(Me.Label11)
        Me.gbBank.Location = New System.Drawing.Point(9, 255)
        Me.gbBank.Name = "gbBank"
        Me.gbBank.Size = New System.Drawing.Size(354, 83)
        Me.gbBank.TabIndex = 14
        Me.gbBank.TabStop = False
        Me.gbBank.Text = "对账单"
        '
        'labDC
        '
        Me.labDC.AutoSize = True
        Me.labDC.ForeColor = System.Drawing.SystemColors.Desktop
        Me.labDC.Location = New System.Drawing.Point(118, 54)
        Me.labDC.Name = "labDC"
        Me.labDC.Size = New System.Drawing.Size(29, 12)
        Me.labDC.TabIndex = 24
        Me.labDC.Text = "借方"
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(9, 54)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(101, 12)
        Me.Label9.TabIndex = 23
        Me.Label9.Text = "对账单余额方向："
        '
        'txtBankMoney
        '
        Me.txtBankMoney.BackColor = System.Drawing.Color.White
        Me.txtBankMoney.Location = New System.Drawing.Point(104, 21)
        Me.txtBankMoney.MaxLength = 15
        Me.txtBankMoney.Name = "txtBankMoney"
        Me.txtBankMoney.Size = New System.Drawing.Size(213, 21)
        Me.txtBankMoney.TabIndex = 10
        Me.txtBankMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(9, 25)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(89, 12)
        Me.Label11.TabIndex = 19
        Me.Label11.Text = "启动期初余额："
        '
        'txtBank
        '
        Me.txtBank.BackColor = System.Drawing.Color.White
        Me.txtBank.Location = New System.Drawing.Point(78, 112)
        Me.txtBank.MaxLength = 50
        Me.txtBank.Name = "txtBank"
        Me.txtBank.Size = New System.Drawing.Size(285, 21)
        Me.txtBank.TabIndex = 6
        '
        'gbAcctType
        '
        Me.gbAcctType.Controls.Add(Me.rbCash)
        Me.gbAcctType.Controls.Add(Me.rbCashBank)
        Me.gbAcctType.Location = New System.Drawing.Point(78, 69)
        Me.gbAcctType.Name = "gbAcctType"
        Me.gbAcctType.Size = New System.Drawing.Size(285, 35)
        Me.gbAcctType.TabIndex = 15
        Me.gbAcctType.TabStop = False
        '
        'FrmCNAcctEdit
        '
        Me.AcceptButton = Me.btnAdd
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(375, 389)
        Me.Controls.Add(Me.gbAcctType)
        Me.Controls.Add(Me.txtBank)
        Me.Controls.Add(Me.gbBank)
        Me.Controls.Add(Me.gbCash)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.dtpDate)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.cbType)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtAcctName)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNAcctEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "出纳账户 - 新增"
        Me.gbCash.ResumeLayout(False)
        Me.gbCash.PerformLayout()
        Me.gbBank.ResumeLayout(False)
        Me.gbBank.PerformLayout()
        Me.gbAcctType.ResumeLayout(False)
        Me.gbAcctType.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtAcctName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbType As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbCash As System.Windows.Forms.RadioButton
    Friend WithEvents rbCashBank As System.Windows.Forms.RadioButton
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbCash As System.Windows.Forms.GroupBox
    Friend WithEvents txtCredit As System.Windows.Forms.TextBox
    Friend WithEvents txtDebit As System.Windows.Forms.TextBox
    Friend WithEvents txtDayMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents gbBank As System.Windows.Forms.GroupBox
    Friend WithEvents txtBankMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtBank As System.Windows.Forms.TextBox
    Friend WithEvents labDC As System.Windows.Forms.Label
    Friend WithEvents gbAcctType As System.Windows.Forms.GroupBox
End Class
