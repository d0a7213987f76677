<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFilter
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.rbnAll = New System.Windows.Forms.RadioButton()
        Me.rbnYear = New System.Windows.Forms.RadioButton()
        Me.rbnMonth = New System.Windows.Forms.RadioButton()
        Me.rbnWeek = New System.Windows.Forms.RadioButton()
        Me.rbnDay = New System.Windows.Forms.RadioButton()
        Me.rbnCustom = New System.Windows.Forms.RadioButton()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.DateTo = New System.Windows.Forms.DateTimePicker()
        Me.DateFrom = New System.Windows.Forms.DateTimePicker()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.rbnCancel = New System.Windows.Forms.RadioButton()
        Me.rbnPrint = New System.Windows.Forms.RadioButton()
        Me.rbnNewBill = New System.Windows.Forms.RadioButton()
        Me.rbnAllState = New System.Windows.Forms.RadioButton()
        Me.txtDate1Value2 = New System.Windows.Forms.DateTimePicker()
        Me.txtDate2Value1 = New System.Windows.Forms.DateTimePicker()
        Me.txtDate2Value2 = New System.Windows.Forms.DateTimePicker()
        Me.txtDate1Value1 = New System.Windows.Forms.DateTimePicker()
        Me.cbDateRelation2 = New System.Windows.Forms.ComboBox()
        Me.cbDateRelation1 = New System.Windows.Forms.ComboBox()
        Me.cbDate2 = New System.Windows.Forms.ComboBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.cbDate1 = New System.Windows.Forms.ComboBox()
        Me.txtText2Value1 = New System.Windows.Forms.TextBox()
        Me.cbTextRelation2 = New System.Windows.Forms.ComboBox()
        Me.txtText1Value1 = New System.Windows.Forms.TextBox()
        Me.cbTextRelation1 = New System.Windows.Forms.ComboBox()
        Me.cbText2 = New System.Windows.Forms.ComboBox()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.cbText1 = New System.Windows.Forms.ComboBox()
        Me.txtBillNum = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.cbMoney1 = New System.Windows.Forms.ComboBox()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.cbMoney2 = New System.Windows.Forms.ComboBox()
        Me.cbMoneyRelation1 = New System.Windows.Forms.ComboBox()
        Me.txtMoney1Value1 = New System.Windows.Forms.TextBox()
        Me.txtMoney1Value2 = New System.Windows.Forms.TextBox()
        Me.cbMoneyRelation2 = New System.Windows.Forms.ComboBox()
        Me.txtMoney2Value1 = New System.Windows.Forms.TextBox()
        Me.txtMoney2Value2 = New System.Windows.Forms.TextBox()
        Me.GroupBox6 = New System.Windows.Forms.GroupBox()
        Me.btnReSet = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.SuspendLayout()
        '
        'rbnAll
        '
        Me.rbnAll.AutoSize = True
        Me.rbnAll.Location = New System.Drawing.Point(18, 20)
        Me.rbnAll.Name = "rbnAll"
        Me.rbnAll.Size = New System.Drawing.Size(47, 16)
        Me.rbnAll.TabIndex = 0
        Me.rbnAll.Text = "全部"
        Me.rbnAll.UseVisualStyleBackColor = True
        '
        'rbnYear
        '
        Me.rbnYear.AutoSize = True
        Me.rbnYear.Location = New System.Drawing.Point(82, 20)
        Me.rbnYear.Name = "rbnYear"
        Me.rbnYear.Size = New System.Drawing.Size(47, 16)
        Me.rbnYear.TabIndex = 1
        Me.rbnYear.Text = "本年"
        Me.rbnYear.UseVisualStyleBackColor = True
        '
        'rbnMonth
        '
        Me.rbnMonth.AutoSize = True
        Me.rbnMonth.Location = New System.Drawing.Point(146, 20)
        Me.rbnMonth.Name = "rbnMonth"
        Me.rbnMonth.Size = New System.Drawing.Size(47, 16)
        Me.rbnMonth.TabIndex = 2
        Me.rbnMonth.Text = "本月"
        Me.rbnMonth.UseVisualStyleBackColor = True
        '
        'rbnWeek
        '
        Me.rbnWeek.AutoSize = True
        Me.rbnWeek.Location = New System.Drawing.Point(18, 44)
        Me.rbnWeek.Name = "rbnWeek"
        Me.rbnWeek.Size = New System.Drawing.Size(47, 16)
        Me.rbnWeek.TabIndex = 3
        Me.rbnWeek.Text = "本周"
        Me.rbnWeek.UseVisualStyleBackColor = True
        '
        'rbnDay
        '
        Me.rbnDay.AutoSize = True
        Me.rbnDay.Checked = True
        Me.rbnDay.Location = New System.Drawing.Point(82, 44)
        Me.rbnDay.Name = "rbnDay"
        Me.rbnDay.Size = New System.Drawing.Size(47, 16)
        Me.rbnDay.TabIndex = 4
        Me.rbnDay.TabStop = True
        Me.rbnDay.Text = "本日"
        Me.rbnDay.UseVisualStyleBackColor = True
        '
        'rbnCustom
        '
        Me.rbnCustom.AutoSize = True
        Me.rbnCustom.Location = New System.Drawing.Point(146, 44)
        Me.rbnCustom.Name = "rbnCustom"
        Me.rbnCustom.Size = New System.Drawing.Size(59, 16)
        Me.rbnCustom.TabIndex = 5
        Me.rbnCustom.Text = "自定义"
        Me.rbnCustom.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(337, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "至"
        '
        'DateTo
        '
        Me.DateTo.Enabled = False
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(360, 42)
        Me.DateTo.Margin = New System.Windows.Forms.Padding(0)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(112, 21)
        Me.DateTo.TabIndex = 7
        '
        'DateFrom
        '
        Me.DateFrom.Enabled = False
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(219, 42)
        Me.DateFrom.Margin = New System.Windows.Forms.Padding(0)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(112, 21)
        Me.DateFrom.TabIndex = 6
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(330, 394)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 35
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(421, 394)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 36
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'rbnCancel
        '
        Me.rbnCancel.AutoSize = True
        Me.rbnCancel.Location = New System.Drawing.Point(210, 20)
        Me.rbnCancel.Name = "rbnCancel"
        Me.rbnCancel.Size = New System.Drawing.Size(59, 16)
        Me.rbnCancel.TabIndex = 11
        Me.rbnCancel.Text = "已作废"
        Me.rbnCancel.UseVisualStyleBackColor = True
        '
        'rbnPrint
        '
        Me.rbnPrint.AutoSize = True
        Me.rbnPrint.Location = New System.Drawing.Point(142, 20)
        Me.rbnPrint.Name = "rbnPrint"
        Me.rbnPrint.Size = New System.Drawing.Size(59, 16)
        Me.rbnPrint.TabIndex = 10
        Me.rbnPrint.Text = "已打印"
        Me.rbnPrint.UseVisualStyleBackColor = True
        '
        'rbnNewBill
        '
        Me.rbnNewBill.AutoSize = True
        Me.rbnNewBill.Location = New System.Drawing.Point(74, 20)
        Me.rbnNewBill.Name = "rbnNewBill"
        Me.rbnNewBill.Size = New System.Drawing.Size(59, 16)
        Me.rbnNewBill.TabIndex = 9
        Me.rbnNewBill.Text = "已开单"
        Me.rbnNewBill.UseVisualStyleBackColor = True
        '
        'rbnAllState
        '
        Me.rbnAllState.AutoSize = True
        Me.rbnAllState.Checked = True
        Me.rbnAllState.Location = New System.Drawing.Point(18, 20)
        Me.rbnAllState.Name = "rbnAllState"
        Me.rbnAllState.Size = New System.Drawing.Size(47, 16)
        Me.rbnAllState.TabIndex = 8
        Me.rbnAllState.TabStop = True
        Me.rbnAllState.Text = "全部"
        Me.rbnAllState.UseVisualStyleBackColor = True
        '
        'txtDate1Value2
        '
        Me.txtDate1Value2.Enabled = False
        Me.txtDate1Value2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate1Value2.Location = New System.Drawing.Point(360, 23)
        Me.txtDate1Value2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDate1Value2.Name = "txtDate1Value2"
        Me.txtDate1Value2.Size = New System.Drawing.Size(112, 21)
        Me.txtDate1Value2.TabIndex = 29
        '
        'txtDate2Value1
        '
        Me.txtDate2Value1.Enabled = False
        Me.txtDate2Value1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate2Value1.Location = New System.Drawing.Point(245, 49)
        Me.txtDate2Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDate2Value1.Name = "txtDate2Value1"
        Me.txtDate2Value1.Size = New System.Drawing.Size(112, 21)
        Me.txtDate2Value1.TabIndex = 32
        '
        'txtDate2Value2
        '
        Me.txtDate2Value2.Enabled = False
        Me.txtDate2Value2.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate2Value2.Location = New System.Drawing.Point(360, 49)
        Me.txtDate2Value2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDate2Value2.Name = "txtDate2Value2"
        Me.txtDate2Value2.Size = New System.Drawing.Size(112, 21)
        Me.txtDate2Value2.TabIndex = 33
        '
        'txtDate1Value1
        '
        Me.txtDate1Value1.Enabled = False
        Me.txtDate1Value1.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.txtDate1Value1.Location = New System.Drawing.Point(245, 22)
        Me.txtDate1Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtDate1Value1.Name = "txtDate1Value1"
        Me.txtDate1Value1.Size = New System.Drawing.Size(112, 21)
        Me.txtDate1Value1.TabIndex = 28
        '
        'cbDateRelation2
        '
        Me.cbDateRelation2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDateRelation2.Enabled = False
        Me.cbDateRelation2.FormattingEnabled = True
        Me.cbDateRelation2.Items.AddRange(New Object() {"", "等于", "不等于", "大于", "大于等于", "小于", "小于等于", "介于"})
        Me.cbDateRelation2.Location = New System.Drawing.Point(155, 49)
        Me.cbDateRelation2.Name = "cbDateRelation2"
        Me.cbDateRelation2.Size = New System.Drawing.Size(83, 20)
        Me.cbDateRelation2.TabIndex = 31
        '
        'cbDateRelation1
        '
        Me.cbDateRelation1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDateRelation1.Enabled = False
        Me.cbDateRelation1.FormattingEnabled = True
        Me.cbDateRelation1.Items.AddRange(New Object() {"", "等于", "不等于", "大于", "大于等于", "小于", "小于等于", "介于"})
        Me.cbDateRelation1.Location = New System.Drawing.Point(155, 20)
        Me.cbDateRelation1.Name = "cbDateRelation1"
        Me.cbDateRelation1.Size = New System.Drawing.Size(83, 20)
        Me.cbDateRelation1.TabIndex = 27
        '
        'cbDate2
        '
        Me.cbDate2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDate2.FormattingEnabled = True
        Me.cbDate2.Items.AddRange(New Object() {""})
        Me.cbDate2.Location = New System.Drawing.Point(58, 49)
        Me.cbDate2.Name = "cbDate2"
        Me.cbDate2.Size = New System.Drawing.Size(91, 20)
        Me.cbDate2.TabIndex = 30
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(16, 52)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 12)
        Me.Label14.TabIndex = 41
        Me.Label14.Text = "字段2"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(16, 23)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(35, 12)
        Me.Label15.TabIndex = 40
        Me.Label15.Text = "字段1"
        '
        'cbDate1
        '
        Me.cbDate1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbDate1.FormattingEnabled = True
        Me.cbDate1.Items.AddRange(New Object() {""})
        Me.cbDate1.Location = New System.Drawing.Point(58, 20)
        Me.cbDate1.Name = "cbDate1"
        Me.cbDate1.Size = New System.Drawing.Size(91, 20)
        Me.cbDate1.TabIndex = 26
        '
        'txtText2Value1
        '
        Me.txtText2Value1.Enabled = False
        Me.txtText2Value1.Location = New System.Drawing.Point(292, 44)
        Me.txtText2Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtText2Value1.MaxLength = 150
        Me.txtText2Value1.Name = "txtText2Value1"
        Me.txtText2Value1.Size = New System.Drawing.Size(141, 21)
        Me.txtText2Value1.TabIndex = 17
        '
        'cbTextRelation2
        '
        Me.cbTextRelation2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTextRelation2.Enabled = False
        Me.cbTextRelation2.FormattingEnabled = True
        Me.cbTextRelation2.Items.AddRange(New Object() {"", "等于", "不等于", "包含", "不包含"})
        Me.cbTextRelation2.Location = New System.Drawing.Point(197, 44)
        Me.cbTextRelation2.Name = "cbTextRelation2"
        Me.cbTextRelation2.Size = New System.Drawing.Size(83, 20)
        Me.cbTextRelation2.TabIndex = 16
        '
        'txtText1Value1
        '
        Me.txtText1Value1.Enabled = False
        Me.txtText1Value1.Location = New System.Drawing.Point(292, 18)
        Me.txtText1Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtText1Value1.MaxLength = 150
        Me.txtText1Value1.Name = "txtText1Value1"
        Me.txtText1Value1.Size = New System.Drawing.Size(141, 21)
        Me.txtText1Value1.TabIndex = 14
        '
        'cbTextRelation1
        '
        Me.cbTextRelation1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbTextRelation1.Enabled = False
        Me.cbTextRelation1.FormattingEnabled = True
        Me.cbTextRelation1.Items.AddRange(New Object() {"", "等于", "不等于", "包含", "不包含"})
        Me.cbTextRelation1.Location = New System.Drawing.Point(197, 18)
        Me.cbTextRelation1.Name = "cbTextRelation1"
        Me.cbTextRelation1.Size = New System.Drawing.Size(83, 20)
        Me.cbTextRelation1.TabIndex = 13
        '
        'cbText2
        '
        Me.cbText2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbText2.FormattingEnabled = True
        Me.cbText2.Items.AddRange(New Object() {""})
        Me.cbText2.Location = New System.Drawing.Point(56, 44)
        Me.cbText2.Name = "cbText2"
        Me.cbText2.Size = New System.Drawing.Size(133, 20)
        Me.cbText2.TabIndex = 15
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(18, 47)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(35, 12)
        Me.Label11.TabIndex = 21
        Me.Label11.Text = "字段2"
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(18, 22)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(35, 12)
        Me.Label10.TabIndex = 20
        Me.Label10.Text = "字段1"
        '
        'cbText1
        '
        Me.cbText1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbText1.FormattingEnabled = True
        Me.cbText1.Items.AddRange(New Object() {""})
        Me.cbText1.Location = New System.Drawing.Point(56, 18)
        Me.cbText1.Name = "cbText1"
        Me.cbText1.Size = New System.Drawing.Size(133, 20)
        Me.cbText1.TabIndex = 12
        '
        'txtBillNum
        '
        Me.txtBillNum.Location = New System.Drawing.Point(107, 364)
        Me.txtBillNum.MaxLength = 100
        Me.txtBillNum.Name = "txtBillNum"
        Me.txtBillNum.Size = New System.Drawing.Size(152, 21)
        Me.txtBillNum.TabIndex = 34
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 367)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 12)
        Me.Label9.TabIndex = 1
        Me.Label9.Text = "票据号码包含："
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.DateTo)
        Me.GroupBox1.Controls.Add(Me.rbnAll)
        Me.GroupBox1.Controls.Add(Me.DateFrom)
        Me.GroupBox1.Controls.Add(Me.rbnYear)
        Me.GroupBox1.Controls.Add(Me.rbnMonth)
        Me.GroupBox1.Controls.Add(Me.rbnWeek)
        Me.GroupBox1.Controls.Add(Me.rbnCustom)
        Me.GroupBox1.Controls.Add(Me.rbnDay)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 3)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(485, 71)
        Me.GroupBox1.TabIndex = 53
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "开单日期"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbnCancel)
        Me.GroupBox2.Controls.Add(Me.rbnAllState)
        Me.GroupBox2.Controls.Add(Me.rbnPrint)
        Me.GroupBox2.Controls.Add(Me.rbnNewBill)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 80)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(485, 43)
        Me.GroupBox2.TabIndex = 54
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "票据状态"
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label10)
        Me.GroupBox4.Controls.Add(Me.cbText1)
        Me.GroupBox4.Controls.Add(Me.Label11)
        Me.GroupBox4.Controls.Add(Me.cbText2)
        Me.GroupBox4.Controls.Add(Me.cbTextRelation1)
        Me.GroupBox4.Controls.Add(Me.txtText1Value1)
        Me.GroupBox4.Controls.Add(Me.cbTextRelation2)
        Me.GroupBox4.Controls.Add(Me.txtText2Value1)
        Me.GroupBox4.Location = New System.Drawing.Point(11, 129)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(485, 70)
        Me.GroupBox4.TabIndex = 56
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "文本类型"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.cbMoney1)
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.cbMoney2)
        Me.GroupBox5.Controls.Add(Me.cbMoneyRelation1)
        Me.GroupBox5.Controls.Add(Me.txtMoney1Value1)
        Me.GroupBox5.Controls.Add(Me.txtMoney1Value2)
        Me.GroupBox5.Controls.Add(Me.cbMoneyRelation2)
        Me.GroupBox5.Controls.Add(Me.txtMoney2Value1)
        Me.GroupBox5.Controls.Add(Me.txtMoney2Value2)
        Me.GroupBox5.Location = New System.Drawing.Point(11, 203)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(485, 72)
        Me.GroupBox5.TabIndex = 57
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "金额类型"
        '
        'cbMoney1
        '
        Me.cbMoney1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMoney1.FormattingEnabled = True
        Me.cbMoney1.Items.AddRange(New Object() {""})
        Me.cbMoney1.Location = New System.Drawing.Point(58, 17)
        Me.cbMoney1.Name = "cbMoney1"
        Me.cbMoney1.Size = New System.Drawing.Size(91, 20)
        Me.cbMoney1.TabIndex = 18
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(18, 20)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(35, 12)
        Me.Label13.TabIndex = 30
        Me.Label13.Text = "字段1"
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(18, 49)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(35, 12)
        Me.Label12.TabIndex = 31
        Me.Label12.Text = "字段2"
        '
        'cbMoney2
        '
        Me.cbMoney2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMoney2.FormattingEnabled = True
        Me.cbMoney2.Items.AddRange(New Object() {""})
        Me.cbMoney2.Location = New System.Drawing.Point(58, 45)
        Me.cbMoney2.Name = "cbMoney2"
        Me.cbMoney2.Size = New System.Drawing.Size(91, 20)
        Me.cbMoney2.TabIndex = 22
        '
        'cbMoneyRelation1
        '
        Me.cbMoneyRelation1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMoneyRelation1.Enabled = False
        Me.cbMoneyRelation1.FormattingEnabled = True
        Me.cbMoneyRelation1.Items.AddRange(New Object() {"", "等于", "不等于", "大于", "大于等于", "小于", "小于等于", "介于"})
        Me.cbMoneyRelation1.Location = New System.Drawing.Point(155, 17)
        Me.cbMoneyRelation1.Name = "cbMoneyRelation1"
        Me.cbMoneyRelation1.Size = New System.Drawing.Size(83, 20)
        Me.cbMoneyRelation1.TabIndex = 19
        '
        'txtMoney1Value1
        '
        Me.txtMoney1Value1.Enabled = False
        Me.txtMoney1Value1.Location = New System.Drawing.Point(241, 17)
        Me.txtMoney1Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMoney1Value1.MaxLength = 12
        Me.txtMoney1Value1.Name = "txtMoney1Value1"
        Me.txtMoney1Value1.Size = New System.Drawing.Size(113, 21)
        Me.txtMoney1Value1.TabIndex = 20
        '
        'txtMoney1Value2
        '
        Me.txtMoney1Value2.AcceptsReturn = True
        Me.txtMoney1Value2.Enabled = False
        Me.txtMoney1Value2.Location = New System.Drawing.Point(360, 16)
        Me.txtMoney1Value2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMoney1Value2.MaxLength = 12
        Me.txtMoney1Value2.Name = "txtMoney1Value2"
        Me.txtMoney1Value2.Size = New System.Drawing.Size(113, 21)
        Me.txtMoney1Value2.TabIndex = 21
        '
        'cbMoneyRelation2
        '
        Me.cbMoneyRelation2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbMoneyRelation2.Enabled = False
        Me.cbMoneyRelation2.FormattingEnabled = True
        Me.cbMoneyRelation2.Items.AddRange(New Object() {"", "等于", "不等于", "大于", "大于等于", "小于", "小于等于", "介于"})
        Me.cbMoneyRelation2.Location = New System.Drawing.Point(155, 46)
        Me.cbMoneyRelation2.Name = "cbMoneyRelation2"
        Me.cbMoneyRelation2.Size = New System.Drawing.Size(83, 20)
        Me.cbMoneyRelation2.TabIndex = 23
        '
        'txtMoney2Value1
        '
        Me.txtMoney2Value1.Enabled = False
        Me.txtMoney2Value1.Location = New System.Drawing.Point(241, 46)
        Me.txtMoney2Value1.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMoney2Value1.MaxLength = 12
        Me.txtMoney2Value1.Name = "txtMoney2Value1"
        Me.txtMoney2Value1.Size = New System.Drawing.Size(113, 21)
        Me.txtMoney2Value1.TabIndex = 24
        '
        'txtMoney2Value2
        '
        Me.txtMoney2Value2.Enabled = False
        Me.txtMoney2Value2.Location = New System.Drawing.Point(360, 46)
        Me.txtMoney2Value2.Margin = New System.Windows.Forms.Padding(0)
        Me.txtMoney2Value2.MaxLength = 12
        Me.txtMoney2Value2.Name = "txtMoney2Value2"
        Me.txtMoney2Value2.Size = New System.Drawing.Size(113, 21)
        Me.txtMoney2Value2.TabIndex = 25
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.txtDate1Value2)
        Me.GroupBox6.Controls.Add(Me.txtDate2Value2)
        Me.GroupBox6.Controls.Add(Me.txtDate2Value1)
        Me.GroupBox6.Controls.Add(Me.cbDate1)
        Me.GroupBox6.Controls.Add(Me.Label15)
        Me.GroupBox6.Controls.Add(Me.txtDate1Value1)
        Me.GroupBox6.Controls.Add(Me.Label14)
        Me.GroupBox6.Controls.Add(Me.cbDateRelation2)
        Me.GroupBox6.Controls.Add(Me.cbDate2)
        Me.GroupBox6.Controls.Add(Me.cbDateRelation1)
        Me.GroupBox6.Location = New System.Drawing.Point(11, 281)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(485, 77)
        Me.GroupBox6.TabIndex = 58
        Me.GroupBox6.TabStop = False
        Me.GroupBox6.Text = "日期类型"
        '
        'btnReSet
        '
        Me.btnReSet.Location = New System.Drawing.Point(14, 394)
        Me.btnReSet.Name = "btnReSet"
        Me.btnReSet.Size = New System.Drawing.Size(75, 23)
        Me.btnReSet.TabIndex = 61
        Me.btnReSet.Text = "重置(&R)"
        Me.btnReSet.UseVisualStyleBackColor = True
        '
        'FrmFilter
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(507, 424)
        Me.Controls.Add(Me.btnReSet)
        Me.Controls.Add(Me.txtBillNum)
        Me.Controls.Add(Me.GroupBox6)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFilter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "过滤"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox6.ResumeLayout(False)
        Me.GroupBox6.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents rbnAll As System.Windows.Forms.RadioButton
    Friend WithEvents rbnYear As System.Windows.Forms.RadioButton
    Friend WithEvents rbnMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rbnWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rbnDay As System.Windows.Forms.RadioButton
    Friend WithEvents rbnCustom As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbnAllState As System.Windows.Forms.RadioButton
    Friend WithEvents rbnCancel As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPrint As System.Windows.Forms.RadioButton
    Friend WithEvents rbnNewBill As System.Windows.Forms.RadioButton
    Friend WithEvents txtBillNum As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbText1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtText2Value1 As System.Windows.Forms.TextBox
    Friend WithEvents cbTextRelation2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtText1Value1 As System.Windows.Forms.TextBox
    Friend WithEvents cbTextRelation1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbText2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbDateRelation2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbDateRelation1 As System.Windows.Forms.ComboBox
    Friend WithEvents cbDate2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents cbDate1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtDate1Value2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDate2Value1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDate2Value2 As System.Windows.Forms.DateTimePicker
    Friend WithEvents txtDate1Value1 As System.Windows.Forms.DateTimePicker
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents cbMoney1 As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents cbMoney2 As System.Windows.Forms.ComboBox
    Friend WithEvents cbMoneyRelation1 As System.Windows.Forms.ComboBox
    Friend WithEvents txtMoney1Value1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMoney1Value2 As System.Windows.Forms.TextBox
    Friend WithEvents cbMoneyRelation2 As System.Windows.Forms.ComboBox
    Friend WithEvents txtMoney2Value1 As System.Windows.Forms.TextBox
    Friend WithEvents txtMoney2Value2 As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents btnReSet As System.Windows.Forms.Button
End Class
