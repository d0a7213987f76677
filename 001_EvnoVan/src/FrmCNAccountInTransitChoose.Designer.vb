<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNAccountInTransitChoose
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.txtDay = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.dtpDate = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbCurrency = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbAcct = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.rbAllShow = New System.Windows.Forms.RadioButton
        Me.rbOnlyShowDai = New System.Windows.Forms.RadioButton
        Me.rbOnlyShowJie = New System.Windows.Forms.RadioButton
        Me.btnConfrim = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtDay)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.dtpDate)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.cbCurrency)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.cbAcct)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(10, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(310, 118)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "选择"
        '
        'txtDay
        '
        Me.txtDay.Location = New System.Drawing.Point(253, 88)
        Me.txtDay.MaxLength = 3
        Me.txtDay.Name = "txtDay"
        Me.txtDay.Size = New System.Drawing.Size(37, 21)
        Me.txtDay.TabIndex = 7
        Me.txtDay.Text = "0"
        Me.txtDay.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(183, 92)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(65, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "未达天数>="
        '
        'dtpDate
        '
        Me.dtpDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpDate.Location = New System.Drawing.Point(81, 88)
        Me.dtpDate.Name = "dtpDate"
        Me.dtpDate.Size = New System.Drawing.Size(97, 21)
        Me.dtpDate.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(13, 91)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "截止日期："
        '
        'cbCurrency
        '
        Me.cbCurrency.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbCurrency.FormattingEnabled = True
        Me.cbCurrency.Location = New System.Drawing.Point(79, 55)
        Me.cbCurrency.Name = "cbCurrency"
        Me.cbCurrency.Size = New System.Drawing.Size(211, 20)
        Me.cbCurrency.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(59, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "币   别："
        '
        'cbAcct
        '
        Me.cbAcct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAcct.FormattingEnabled = True
        Me.cbAcct.Location = New System.Drawing.Point(79, 22)
        Me.cbAcct.Name = "cbAcct"
        Me.cbAcct.Size = New System.Drawing.Size(211, 20)
        Me.cbAcct.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 27)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(59, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "账   户："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.rbAllShow)
        Me.GroupBox2.Controls.Add(Me.rbOnlyShowDai)
        Me.GroupBox2.Controls.Add(Me.rbOnlyShowJie)
        Me.GroupBox2.Location = New System.Drawing.Point(10, 134)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(310, 53)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "金额方向"
        '
        'rbAllShow
        '
        Me.rbAllShow.AutoSize = True
        Me.rbAllShow.Checked = True
        Me.rbAllShow.Location = New System.Drawing.Point(17, 24)
        Me.rbAllShow.Name = "rbAllShow"
        Me.rbAllShow.Size = New System.Drawing.Size(47, 16)
        Me.rbAllShow.TabIndex = 2
        Me.rbAllShow.TabStop = True
        Me.rbAllShow.Text = "全部"
        Me.rbAllShow.UseVisualStyleBackColor = True
        '
        'rbOnlyShowDai
        '
        Me.rbOnlyShowDai.AutoSize = True
        Me.rbOnlyShowDai.Location = New System.Drawing.Point(207, 24)
        Me.rbOnlyShowDai.Name = "rbOnlyShowDai"
        Me.rbOnlyShowDai.Size = New System.Drawing.Size(83, 16)
        Me.rbOnlyShowDai.TabIndex = 1
        Me.rbOnlyShowDai.TabStop = True
        Me.rbOnlyShowDai.Text = "只显示贷方"
        Me.rbOnlyShowDai.UseVisualStyleBackColor = True
        '
        'rbOnlyShowJie
        '
        Me.rbOnlyShowJie.AutoSize = True
        Me.rbOnlyShowJie.Location = New System.Drawing.Point(94, 24)
        Me.rbOnlyShowJie.Name = "rbOnlyShowJie"
        Me.rbOnlyShowJie.Size = New System.Drawing.Size(83, 16)
        Me.rbOnlyShowJie.TabIndex = 0
        Me.rbOnlyShowJie.TabStop = True
        Me.rbOnlyShowJie.Text = "只显示借方"
        Me.rbOnlyShowJie.UseVisualStyleBackColor = True
        '
        'btnConfrim
        '
        Me.btnConfrim.Location = New System.Drawing.Point(152, 197)
        Me.btnConfrim.Name = "btnConfrim"
        Me.btnConfrim.Size = New System.Drawing.Size(75, 23)
        Me.btnConfrim.TabIndex = 2
        Me.btnConfrim.Text = "确定(&O)"
        Me.btnConfrim.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(245, 197)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmCNAccountInTransitChoose
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(330, 234)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfrim)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNAccountInTransitChoose"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "长期未达账"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents dtpDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbCurrency As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbAcct As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtDay As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents btnConfrim As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents rbAllShow As System.Windows.Forms.RadioButton
    Friend WithEvents rbOnlyShowDai As System.Windows.Forms.RadioButton
    Friend WithEvents rbOnlyShowJie As System.Windows.Forms.RadioButton
End Class
