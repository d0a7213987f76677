<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNJournalAdd
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.SuspendLayout()
        Me.Label1 = New System.Windows.Forms.Label
        Me.dtpTime = New System.Windows.Forms.DateTimePicker
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "日期："
        Me.dtpTime.Location = New System.Drawing.Point(90, 14)
        Me.dtpTime.Name = "dtpTime"
        Me.dtpTime.Size = New System.Drawing.Size(170, 21)
        Me.dtpTime.TabIndex = 0
        Me.dtpTime.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.Label2 = New System.Windows.Forms.Label
        Me.txtCashierNum = New System.Windows.Forms.TextBox
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(302, 18)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "出纳编号："
        Me.txtCashierNum.Location = New System.Drawing.Point(380, 14)
        Me.txtCashierNum.Name = "txtCashierNum"
        Me.txtCashierNum.Size = New System.Drawing.Size(170, 21)
        Me.txtCashierNum.TabIndex = 1
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtVoucherNum = New System.Windows.Forms.TextBox
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Text = "凭证号："
        Me.txtVoucherNum.Location = New System.Drawing.Point(90, 44)
        Me.txtVoucherNum.Name = "txtVoucherNum"
        Me.txtVoucherNum.Size = New System.Drawing.Size(170, 21)
        Me.txtVoucherNum.TabIndex = 2
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtOpposite = New System.Windows.Forms.TextBox
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(302, 48)
        Me.Label4.Name = "Label4"
        Me.Label4.Text = "对方科目："
        Me.txtOpposite.Location = New System.Drawing.Point(380, 44)
        Me.txtOpposite.Name = "txtOpposite"
        Me.txtOpposite.Size = New System.Drawing.Size(170, 21)
        Me.txtOpposite.TabIndex = 3
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSettlement = New System.Windows.Forms.TextBox
        Me.btnSettlement = New System.Windows.Forms.Button
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 78)
        Me.Label5.Name = "Label5"
        Me.Label5.Text = "结算方式："
        Me.txtSettlement.Location = New System.Drawing.Point(90, 74)
        Me.txtSettlement.Name = "txtSettlement"
        Me.txtSettlement.Size = New System.Drawing.Size(140, 21)
        Me.txtSettlement.TabIndex = 4
        Me.btnSettlement.Location = New System.Drawing.Point(232, 73)
        Me.btnSettlement.Name = "btnSettlement"
        Me.btnSettlement.Size = New System.Drawing.Size(26, 23)
        Me.btnSettlement.TabStop = False
        Me.btnSettlement.Text = "..."
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtSettlementNum = New System.Windows.Forms.TextBox
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(302, 78)
        Me.Label6.Name = "Label6"
        Me.Label6.Text = "结算号："
        Me.txtSettlementNum.Location = New System.Drawing.Point(380, 74)
        Me.txtSettlementNum.Name = "txtSettlementNum"
        Me.txtSettlementNum.Size = New System.Drawing.Size(170, 21)
        Me.txtSettlementNum.TabIndex = 5
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtDebitMoney = New System.Windows.Forms.TextBox
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(12, 108)
        Me.Label7.Name = "Label7"
        Me.Label7.Text = "借方金额："
        Me.txtDebitMoney.Location = New System.Drawing.Point(90, 104)
        Me.txtDebitMoney.Name = "txtDebitMoney"
        Me.txtDebitMoney.Size = New System.Drawing.Size(170, 21)
        Me.txtDebitMoney.TabIndex = 6
        Me.txtDebitMoney.Text = "0.00"
        Me.txtDebitMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label8 = New System.Windows.Forms.Label
        Me.txtCreditMoney = New System.Windows.Forms.TextBox
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(302, 108)
        Me.Label8.Name = "Label8"
        Me.Label8.Text = "贷方金额："
        Me.txtCreditMoney.Location = New System.Drawing.Point(380, 104)
        Me.txtCreditMoney.Name = "txtCreditMoney"
        Me.txtCreditMoney.Size = New System.Drawing.Size(170, 21)
        Me.txtCreditMoney.TabIndex = 7
        Me.txtCreditMoney.Text = "0.00"
        Me.txtCreditMoney.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        Me.Label9 = New System.Windows.Forms.Label
        Me.txtDepartMent = New System.Windows.Forms.TextBox
        Me.btnDepartMent = New System.Windows.Forms.Button
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(12, 138)
        Me.Label9.Name = "Label9"
        Me.Label9.Text = "部门："
        Me.txtDepartMent.Location = New System.Drawing.Point(90, 134)
        Me.txtDepartMent.Name = "txtDepartMent"
        Me.txtDepartMent.Size = New System.Drawing.Size(140, 21)
        Me.txtDepartMent.TabIndex = 8
        Me.btnDepartMent.Location = New System.Drawing.Point(232, 133)
        Me.btnDepartMent.Name = "btnDepartMent"
        Me.btnDepartMent.Size = New System.Drawing.Size(26, 23)
        Me.btnDepartMent.TabStop = False
        Me.btnDepartMent.Text = "..."
        Me.Label10 = New System.Windows.Forms.Label
        Me.txtPersonnel = New System.Windows.Forms.TextBox
        Me.btnPersonnel = New System.Windows.Forms.Button
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(302, 138)
        Me.Label10.Name = "Label10"
        Me.Label10.Text = "职员："
        Me.txtPersonnel.Location = New System.Drawing.Point(380, 134)
        Me.txtPersonnel.Name = "txtPersonnel"
        Me.txtPersonnel.Size = New System.Drawing.Size(140, 21)
        Me.txtPersonnel.TabIndex = 9
        Me.btnPersonnel.Location = New System.Drawing.Point(522, 133)
        Me.btnPersonnel.Name = "btnPersonnel"
        Me.btnPersonnel.Size = New System.Drawing.Size(26, 23)
        Me.btnPersonnel.TabStop = False
        Me.btnPersonnel.Text = "..."
        Me.Label11 = New System.Windows.Forms.Label
        Me.txtCheckProject = New System.Windows.Forms.TextBox
        Me.btnCheckProject = New System.Windows.Forms.Button
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(12, 168)
        Me.Label11.Name = "Label11"
        Me.Label11.Text = "核算项目："
        Me.txtCheckProject.Location = New System.Drawing.Point(90, 164)
        Me.txtCheckProject.Name = "txtCheckProject"
        Me.txtCheckProject.Size = New System.Drawing.Size(140, 21)
        Me.txtCheckProject.TabIndex = 10
        Me.btnCheckProject.Location = New System.Drawing.Point(232, 163)
        Me.btnCheckProject.Name = "btnCheckProject"
        Me.btnCheckProject.Size = New System.Drawing.Size(26, 23)
        Me.btnCheckProject.TabStop = False
        Me.btnCheckProject.Text = "..."
        Me.Label12 = New System.Windows.Forms.Label
        Me.txtBType = New System.Windows.Forms.TextBox
        Me.Label12.AutoSize = True
        Me.Label12.Location = New System.Drawing.Point(302, 168)
        Me.Label12.Name = "Label12"
        Me.Label12.Text = "往来单位："
        Me.txtBType.Location = New System.Drawing.Point(380, 164)
        Me.txtBType.Name = "txtBType"
        Me.txtBType.Size = New System.Drawing.Size(170, 21)
        Me.txtBType.TabIndex = 11
        Me.Label13 = New System.Windows.Forms.Label
        Me.txtFjzs = New System.Windows.Forms.TextBox
        Me.Label13.AutoSize = True
        Me.Label13.Location = New System.Drawing.Point(12, 198)
        Me.Label13.Name = "Label13"
        Me.Label13.Text = "附件张数："
        Me.txtFjzs.Location = New System.Drawing.Point(90, 194)
        Me.txtFjzs.Name = "txtFjzs"
        Me.txtFjzs.Size = New System.Drawing.Size(170, 21)
        Me.txtFjzs.TabIndex = 12
        Me.Label14 = New System.Windows.Forms.Label
        Me.txtSummary = New System.Windows.Forms.TextBox
        Me.btnSummary = New System.Windows.Forms.Button
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(12, 228)
        Me.Label14.Name = "Label14"
        Me.Label14.Text = "摘要："
        Me.txtSummary.Location = New System.Drawing.Point(90, 224)
        Me.txtSummary.Name = "txtSummary"
        Me.txtSummary.Size = New System.Drawing.Size(430, 21)
        Me.txtSummary.TabIndex = 13
        Me.txtSummary.MaxLength = 255
        Me.btnSummary.Location = New System.Drawing.Point(522, 223)
        Me.btnSummary.Name = "btnSummary"
        Me.btnSummary.Size = New System.Drawing.Size(26, 23)
        Me.btnSummary.TabStop = False
        Me.btnSummary.Text = "..."
        Me.cbContine = New System.Windows.Forms.CheckBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.cbContine.AutoSize = True
        Me.cbContine.Location = New System.Drawing.Point(14, 268)
        Me.cbContine.Name = "cbContine"
        Me.cbContine.Text = "连续新增"
        Me.btnOK.Location = New System.Drawing.Point(410, 264)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 14
        Me.btnOK.Text = "确定(&O)"
        Me.btnClose.Location = New System.Drawing.Point(491, 264)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 15
        Me.btnClose.Text = "关闭(&C)"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(580, 300)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.dtpTime)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtCashierNum)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtVoucherNum)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.txtOpposite)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.txtSettlement)
        Me.Controls.Add(Me.btnSettlement)
        Me.Controls.Add(Me.Label6)
        Me.Controls.Add(Me.txtSettlementNum)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.txtDebitMoney)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.txtCreditMoney)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.txtDepartMent)
        Me.Controls.Add(Me.btnDepartMent)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.txtPersonnel)
        Me.Controls.Add(Me.btnPersonnel)
        Me.Controls.Add(Me.Label11)
        Me.Controls.Add(Me.txtCheckProject)
        Me.Controls.Add(Me.btnCheckProject)
        Me.Controls.Add(Me.Label12)
        Me.Controls.Add(Me.txtBType)
        Me.Controls.Add(Me.Label13)
        Me.Controls.Add(Me.txtFjzs)
        Me.Controls.Add(Me.Label14)
        Me.Controls.Add(Me.txtSummary)
        Me.Controls.Add(Me.btnSummary)
        Me.Controls.Add(Me.cbContine)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnClose)
        Me.AcceptButton = Me.btnOK
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNJournalAdd"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "日记账"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents dtpTime As System.Windows.Forms.DateTimePicker
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtCashierNum As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtVoucherNum As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtOpposite As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSettlement As System.Windows.Forms.TextBox
    Friend WithEvents btnSettlement As System.Windows.Forms.Button
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtSettlementNum As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtDebitMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtCreditMoney As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtDepartMent As System.Windows.Forms.TextBox
    Friend WithEvents btnDepartMent As System.Windows.Forms.Button
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents txtPersonnel As System.Windows.Forms.TextBox
    Friend WithEvents btnPersonnel As System.Windows.Forms.Button
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents txtCheckProject As System.Windows.Forms.TextBox
    Friend WithEvents btnCheckProject As System.Windows.Forms.Button
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtBType As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtFjzs As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtSummary As System.Windows.Forms.TextBox
    Friend WithEvents btnSummary As System.Windows.Forms.Button
    Friend WithEvents cbContine As System.Windows.Forms.CheckBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
End Class
