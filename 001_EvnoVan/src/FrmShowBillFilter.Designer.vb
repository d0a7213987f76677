<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmShowBillFilter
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
        Me.txtBillNum = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbnCancel = New System.Windows.Forms.RadioButton
        Me.rbnAllState = New System.Windows.Forms.RadioButton
        Me.rbnPrint = New System.Windows.Forms.RadioButton
        Me.rbnNewBill = New System.Windows.Forms.RadioButton
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.DateTo = New System.Windows.Forms.DateTimePicker
        Me.rbnAll = New System.Windows.Forms.RadioButton
        Me.DateFrom = New System.Windows.Forms.DateTimePicker
        Me.rbnYear = New System.Windows.Forms.RadioButton
        Me.rbnMonth = New System.Windows.Forms.RadioButton
        Me.rbnWeek = New System.Windows.Forms.RadioButton
        Me.rbnCustom = New System.Windows.Forms.RadioButton
        Me.rbnDay = New System.Windows.Forms.RadioButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtCreateBill = New System.Windows.Forms.TextBox
        Me.txtBuildBill = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtBillNum
        '
        Me.txtBillNum.Location = New System.Drawing.Point(102, 131)
        Me.txtBillNum.Name = "txtBillNum"
        Me.txtBillNum.Size = New System.Drawing.Size(343, 21)
        Me.txtBillNum.TabIndex = 60
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(7, 134)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 12)
        Me.Label9.TabIndex = 59
        Me.Label9.Text = "票据号码包含："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbnCancel)
        Me.GroupBox2.Controls.Add(Me.rbnAllState)
        Me.GroupBox2.Controls.Add(Me.rbnPrint)
        Me.GroupBox2.Controls.Add(Me.rbnNewBill)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 82)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(440, 43)
        Me.GroupBox2.TabIndex = 64
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "票据状态"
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
        Me.GroupBox1.Location = New System.Drawing.Point(6, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(440, 71)
        Me.GroupBox1.TabIndex = 63
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "开单日期"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(296, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(17, 12)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "至"
        '
        'DateTo
        '
        Me.DateTo.Enabled = False
        Me.DateTo.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateTo.Location = New System.Drawing.Point(321, 42)
        Me.DateTo.Margin = New System.Windows.Forms.Padding(0)
        Me.DateTo.Name = "DateTo"
        Me.DateTo.Size = New System.Drawing.Size(103, 21)
        Me.DateTo.TabIndex = 7
        '
        'rbnAll
        '
        Me.rbnAll.AutoSize = True
        Me.rbnAll.Checked = True
        Me.rbnAll.Location = New System.Drawing.Point(10, 20)
        Me.rbnAll.Name = "rbnAll"
        Me.rbnAll.Size = New System.Drawing.Size(47, 16)
        Me.rbnAll.TabIndex = 0
        Me.rbnAll.TabStop = True
        Me.rbnAll.Text = "全部"
        Me.rbnAll.UseVisualStyleBackColor = True
        '
        'DateFrom
        '
        Me.DateFrom.Enabled = False
        Me.DateFrom.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.DateFrom.Location = New System.Drawing.Point(183, 42)
        Me.DateFrom.Margin = New System.Windows.Forms.Padding(0)
        Me.DateFrom.Name = "DateFrom"
        Me.DateFrom.Size = New System.Drawing.Size(103, 21)
        Me.DateFrom.TabIndex = 6
        '
        'rbnYear
        '
        Me.rbnYear.AutoSize = True
        Me.rbnYear.Location = New System.Drawing.Point(64, 20)
        Me.rbnYear.Name = "rbnYear"
        Me.rbnYear.Size = New System.Drawing.Size(47, 16)
        Me.rbnYear.TabIndex = 1
        Me.rbnYear.Text = "本年"
        Me.rbnYear.UseVisualStyleBackColor = True
        '
        'rbnMonth
        '
        Me.rbnMonth.AutoSize = True
        Me.rbnMonth.Location = New System.Drawing.Point(118, 21)
        Me.rbnMonth.Name = "rbnMonth"
        Me.rbnMonth.Size = New System.Drawing.Size(47, 16)
        Me.rbnMonth.TabIndex = 2
        Me.rbnMonth.Text = "本月"
        Me.rbnMonth.UseVisualStyleBackColor = True
        '
        'rbnWeek
        '
        Me.rbnWeek.AutoSize = True
        Me.rbnWeek.Location = New System.Drawing.Point(10, 44)
        Me.rbnWeek.Name = "rbnWeek"
        Me.rbnWeek.Size = New System.Drawing.Size(47, 16)
        Me.rbnWeek.TabIndex = 3
        Me.rbnWeek.Text = "本周"
        Me.rbnWeek.UseVisualStyleBackColor = True
        '
        'rbnCustom
        '
        Me.rbnCustom.AutoSize = True
        Me.rbnCustom.Location = New System.Drawing.Point(118, 45)
        Me.rbnCustom.Name = "rbnCustom"
        Me.rbnCustom.Size = New System.Drawing.Size(59, 16)
        Me.rbnCustom.TabIndex = 5
        Me.rbnCustom.Text = "自定义"
        Me.rbnCustom.UseVisualStyleBackColor = True
        '
        'rbnDay
        '
        Me.rbnDay.AutoSize = True
        Me.rbnDay.Location = New System.Drawing.Point(64, 44)
        Me.rbnDay.Name = "rbnDay"
        Me.rbnDay.Size = New System.Drawing.Size(47, 16)
        Me.rbnDay.TabIndex = 4
        Me.rbnDay.Text = "本日"
        Me.rbnDay.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(371, 203)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 62
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(269, 203)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 61
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(43, 168)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 65
        Me.Label1.Text = "制单人："
        '
        'txtCreateBill
        '
        Me.txtCreateBill.Location = New System.Drawing.Point(102, 163)
        Me.txtCreateBill.Name = "txtCreateBill"
        Me.txtCreateBill.Size = New System.Drawing.Size(138, 21)
        Me.txtCreateBill.TabIndex = 66
        '
        'txtBuildBill
        '
        Me.txtBuildBill.Location = New System.Drawing.Point(307, 163)
        Me.txtBuildBill.Name = "txtBuildBill"
        Me.txtBuildBill.Size = New System.Drawing.Size(138, 21)
        Me.txtBuildBill.TabIndex = 68
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(248, 167)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 67
        Me.Label2.Text = "领用人："
        '
        'FrmShowBillFilter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(455, 237)
        Me.Controls.Add(Me.txtBuildBill)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCreateBill)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtBillNum)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmShowBillFilter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "过滤"
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBillNum As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents rbnCancel As System.Windows.Forms.RadioButton
    Friend WithEvents rbnAllState As System.Windows.Forms.RadioButton
    Friend WithEvents rbnPrint As System.Windows.Forms.RadioButton
    Friend WithEvents rbnNewBill As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents DateTo As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbnAll As System.Windows.Forms.RadioButton
    Friend WithEvents DateFrom As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbnYear As System.Windows.Forms.RadioButton
    Friend WithEvents rbnMonth As System.Windows.Forms.RadioButton
    Friend WithEvents rbnWeek As System.Windows.Forms.RadioButton
    Friend WithEvents rbnCustom As System.Windows.Forms.RadioButton
    Friend WithEvents rbnDay As System.Windows.Forms.RadioButton
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtCreateBill As System.Windows.Forms.TextBox
    Friend WithEvents txtBuildBill As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
