<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNBankStateMentEdit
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
        Me.Label1 = New System.Windows.Forms.Label()
        Me.dtpTime = New System.Windows.Forms.DateTimePicker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.txtSummary = New System.Windows.Forms.TextBox()
        Me.btnSummary = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtRemarks = New System.Windows.Forms.TextBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.txtClearingForm = New System.Windows.Forms.TextBox()
        Me.btnSettlement = New System.Windows.Forms.Button()
        Me.txtSettlement = New System.Windows.Forms.TextBox()
        Me.txtDebitMoney = New System.Windows.Forms.TextBox()
        Me.txtCreditMoney = New System.Windows.Forms.TextBox()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(36, 32)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "日期："
        '
        'dtpTime
        '
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.dtpTime.Location = New System.Drawing.Point(85, 24)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.Size = New System.Drawing.Size(208, 21)
        Me.dtpTime.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(36, 59)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "摘要："
        '
        'txtSummary
        '
        Me.txtSummary.BackColor = System.Drawing.Color.White
        Me.txtSummary.Location = New System.Drawing.Point(85, 54)
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.Size = New System.Drawing.Size(173, 21)
        Me.txtSummary.TabIndex = 2
        '
        'btnSummary
        '
        Me.btnSummary.Location = New System.Drawing.Point(264, 54)
        Me.btnSummary.Name = "btnSummary"
        Me.btnSummary.Size = New System.Drawing.Size(29, 23)
        Me.btnSummary.TabIndex = 4
        Me.btnSummary.Text = ".."
        Me.btnSummary.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 86)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "结算方式："
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(24, 113)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "结算号："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(65, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "借方金额："
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 167)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(65, 12)
        Me.Label6.TabIndex = 8
        Me.Label6.Text = "贷方金额："
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(36, 194)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(41, 12)
        Me.Label7.TabIndex = 9
        Me.Label7.Text = "备注："
        '
        'txtRemarks
        '
        Me.txtRemarks.BackColor = System.Drawing.Color.White
        Me.txtRemarks.Location = New System.Drawing.Point(85, 191)
        Me.txtRemarks.Multiline = True
        Me.txtRemarks.Name = "txtRemarks"
        Me.txtRemarks.Size = New System.Drawing.Size(208, 57)
        Me.txtRemarks.TabIndex = 7
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(133, 260)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(223, 260)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 9
        Me.btnClose.Text = "取消(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'txtClearingForm
        '
        Me.txtClearingForm.BackColor = System.Drawing.Color.White
        Me.txtClearingForm.Location = New System.Drawing.Point(85, 82)
        Me.txtClearingForm.Name = "txtClearingForm"
        Me.txtClearingForm.Size = New System.Drawing.Size(173, 21)
        Me.txtClearingForm.TabIndex = 3
        '
        'btnSettlement
        '
        Me.btnSettlement.Location = New System.Drawing.Point(264, 80)
        Me.btnSettlement.Name = "btnSettlement"
        Me.btnSettlement.Size = New System.Drawing.Size(29, 23)
        Me.btnSettlement.TabIndex = 14
        Me.btnSettlement.Text = ".."
        Me.btnSettlement.UseVisualStyleBackColor = True
        '
        'txtSettlement
        '
        Me.txtSettlement.BackColor = System.Drawing.Color.White
        Me.txtSettlement.Location = New System.Drawing.Point(85, 110)
        Me.txtSettlement.Name = "txtSettlement"
        Me.txtSettlement.Size = New System.Drawing.Size(208, 21)
        Me.txtSettlement.TabIndex = 4
        '
        'txtDebitMoney
        '
        Me.txtDebitMoney.BackColor = System.Drawing.Color.White
        Me.txtDebitMoney.Location = New System.Drawing.Point(85, 137)
        Me.txtDebitMoney.Name = "txtDebitMoney"
        Me.txtDebitMoney.Size = New System.Drawing.Size(208, 21)
        Me.txtDebitMoney.TabIndex = 5
        Me.txtDebitMoney.Text = "0.00"
        Me.txtDebitMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtCreditMoney
        '
        Me.txtCreditMoney.BackColor = System.Drawing.Color.White
        Me.txtCreditMoney.Location = New System.Drawing.Point(85, 164)
        Me.txtCreditMoney.Name = "txtCreditMoney"
        Me.txtCreditMoney.Size = New System.Drawing.Size(208, 21)
        Me.txtCreditMoney.TabIndex = 6
        Me.txtCreditMoney.Text = "0.00"
        Me.txtCreditMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmCNBankStateMentEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(307, 296)
        Me.Controls.Add(Me.txtCreditMoney)
        Me.Controls.Add(Me.txtDebitMoney)
        Me.Controls.Add(Me.txtSettlement)
        Me.Controls.Add(Me.btnSettlement)
        Me.Controls.Add(Me.txtClearingForm)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.txtRemarks)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.btnSummary)
        Me.Controls.Add(Me.txtSummary)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.dtpTime)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNBankStateMentEdit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "银行对账单"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox
    Friend WithEvents btnSummary As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtRemarks As System.Windows.Forms.TextBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents txtClearingForm As System.Windows.Forms.TextBox
    Friend WithEvents btnSettlement As System.Windows.Forms.Button
    Friend WithEvents txtSettlement As System.Windows.Forms.TextBox
    Friend WithEvents txtDebitMoney As System.Windows.Forms.TextBox
    Friend WithEvents txtCreditMoney As System.Windows.Forms.TextBox
End Class
