<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNDayJournalReportChoose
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
        Me.gbFilter = New System.Windows.Forms.GroupBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.dtpDateBeg = New System.Windows.Forms.DateTimePicker
        Me.dtpDateEnd = New System.Windows.Forms.DateTimePicker
        Me.rbDate = New System.Windows.Forms.RadioButton
        Me.dptEnd = New System.Windows.Forms.DateTimePicker
        Me.Label3 = New System.Windows.Forms.Label
        Me.dptBeg = New System.Windows.Forms.DateTimePicker
        Me.rbPeroid = New System.Windows.Forms.RadioButton
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbAcct = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnConfirm = New System.Windows.Forms.Button
        Me.txtCuy = New System.Windows.Forms.TextBox
        Me.gbFilter.SuspendLayout()
        Me.SuspendLayout()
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
        Me.gbFilter.Location = New System.Drawing.Point(14, 75)
        Me.gbFilter.Name = "gbFilter"
        Me.gbFilter.Size = New System.Drawing.Size(250, 124)
        Me.gbFilter.TabIndex = 11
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
        Me.Label3.Location = New System.Drawing.Point(117, 44)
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
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(18, 45)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 9
        Me.Label2.Text = "币别："
        '
        'cbAcct
        '
        Me.cbAcct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAcct.FormattingEnabled = True
        Me.cbAcct.Location = New System.Drawing.Point(65, 10)
        Me.cbAcct.Name = "cbAcct"
        Me.cbAcct.Size = New System.Drawing.Size(197, 20)
        Me.cbAcct.TabIndex = 8
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(18, 13)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 7
        Me.Label1.Text = "账户："
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(187, 210)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnConfirm
        '
        Me.btnConfirm.Location = New System.Drawing.Point(97, 210)
        Me.btnConfirm.Name = "btnConfirm"
        Me.btnConfirm.Size = New System.Drawing.Size(75, 23)
        Me.btnConfirm.TabIndex = 12
        Me.btnConfirm.Text = "确定(&O)"
        Me.btnConfirm.UseVisualStyleBackColor = True
        '
        'txtCuy
        '
        Me.txtCuy.BackColor = System.Drawing.Color.White
        Me.txtCuy.Enabled = False
        Me.txtCuy.Location = New System.Drawing.Point(65, 41)
        Me.txtCuy.Name = "txtCuy"
        Me.txtCuy.Size = New System.Drawing.Size(197, 21)
        Me.txtCuy.TabIndex = 27
        '
        'FrmCNDayJournalReportChoose
        '
        Me.AcceptButton = Me.btnConfirm
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(276, 245)
        Me.Controls.Add(Me.txtCuy)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnConfirm)
        Me.Controls.Add(Me.gbFilter)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbAcct)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNDayJournalReportChoose"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "现金日记账统计"
        Me.gbFilter.ResumeLayout(False)
        Me.gbFilter.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbFilter As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents dtpDateBeg As System.Windows.Forms.DateTimePicker
    Friend WithEvents dtpDateEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbDate As System.Windows.Forms.RadioButton
    Friend WithEvents dptEnd As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents dptBeg As System.Windows.Forms.DateTimePicker
    Friend WithEvents rbPeroid As System.Windows.Forms.RadioButton
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbAcct As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnConfirm As System.Windows.Forms.Button
    Friend WithEvents txtCuy As System.Windows.Forms.TextBox
End Class
