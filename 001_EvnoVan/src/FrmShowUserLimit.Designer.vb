<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmShowUserLimit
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
        Me.btnClose = New System.Windows.Forms.Button
        Me.gbUseSet = New System.Windows.Forms.GroupBox
        Me.cbBill = New System.Windows.Forms.CheckBox
        Me.cbRule = New System.Windows.Forms.CheckBox
        Me.cbNoteSet = New System.Windows.Forms.CheckBox
        Me.cbBillNew = New System.Windows.Forms.CheckBox
        Me.cbShowOwnBill = New System.Windows.Forms.CheckBox
        Me.cbCancelBill = New System.Windows.Forms.CheckBox
        Me.cbPrint = New System.Windows.Forms.CheckBox
        Me.cbChooseAll = New System.Windows.Forms.CheckBox
        Me.cbDeleteNote = New System.Windows.Forms.CheckBox
        Me.cbDeleteBill = New System.Windows.Forms.CheckBox
        Me.cbNewNote = New System.Windows.Forms.CheckBox
        Me.cbBillUpdate = New System.Windows.Forms.CheckBox
        Me.cbUpdateNote = New System.Windows.Forms.CheckBox
        Me.cbBuyBill = New System.Windows.Forms.CheckBox
        Me.cbDeleteRule = New System.Windows.Forms.CheckBox
        Me.cbFilterRule = New System.Windows.Forms.CheckBox
        Me.cbNewRule = New System.Windows.Forms.CheckBox
        Me.cbUpdateRule = New System.Windows.Forms.CheckBox
        Me.gbAll = New System.Windows.Forms.GroupBox
        Me.cbBalanceReport = New System.Windows.Forms.CheckBox
        Me.cbAccountNotReach = New System.Windows.Forms.CheckBox
        Me.cbDayNoteReport = New System.Windows.Forms.CheckBox
        Me.cbCashReport = New System.Windows.Forms.CheckBox
        Me.cbUnclose = New System.Windows.Forms.CheckBox
        Me.cbClose = New System.Windows.Forms.CheckBox
        Me.cbBankStatement = New System.Windows.Forms.CheckBox
        Me.cbCash = New System.Windows.Forms.CheckBox
        Me.cbCNPrint = New System.Windows.Forms.CheckBox
        Me.cbDayNoteCheck = New System.Windows.Forms.CheckBox
        Me.cbDayNoteDel = New System.Windows.Forms.CheckBox
        Me.cbDayNoteEdit = New System.Windows.Forms.CheckBox
        Me.cbDayNoteAdd = New System.Windows.Forms.CheckBox
        Me.gbUseSet.SuspendLayout()
        Me.gbAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(339, 357)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 20
        Me.btnClose.Text = "关闭(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'gbUseSet
        '
        Me.gbUseSet.Controls.Add(Me.cbBill)
        Me.gbUseSet.Controls.Add(Me.cbRule)
        Me.gbUseSet.Controls.Add(Me.cbNoteSet)
        Me.gbUseSet.Controls.Add(Me.cbBillNew)
        Me.gbUseSet.Controls.Add(Me.cbShowOwnBill)
        Me.gbUseSet.Controls.Add(Me.cbCancelBill)
        Me.gbUseSet.Controls.Add(Me.cbPrint)
        Me.gbUseSet.Controls.Add(Me.cbChooseAll)
        Me.gbUseSet.Controls.Add(Me.cbDeleteNote)
        Me.gbUseSet.Controls.Add(Me.cbDeleteBill)
        Me.gbUseSet.Controls.Add(Me.cbNewNote)
        Me.gbUseSet.Controls.Add(Me.cbBillUpdate)
        Me.gbUseSet.Controls.Add(Me.cbUpdateNote)
        Me.gbUseSet.Controls.Add(Me.cbBuyBill)
        Me.gbUseSet.Controls.Add(Me.cbDeleteRule)
        Me.gbUseSet.Controls.Add(Me.cbFilterRule)
        Me.gbUseSet.Controls.Add(Me.cbNewRule)
        Me.gbUseSet.Controls.Add(Me.cbUpdateRule)
        Me.gbUseSet.Enabled = False
        Me.gbUseSet.Location = New System.Drawing.Point(5, 5)
        Me.gbUseSet.Name = "gbUseSet"
        Me.gbUseSet.Size = New System.Drawing.Size(409, 186)
        Me.gbUseSet.TabIndex = 22
        Me.gbUseSet.TabStop = False
        '
        'cbBill
        '
        Me.cbBill.AutoSize = True
        Me.cbBill.Location = New System.Drawing.Point(22, 117)
        Me.cbBill.Margin = New System.Windows.Forms.Padding(0)
        Me.cbBill.Name = "cbBill"
        Me.cbBill.Size = New System.Drawing.Size(72, 16)
        Me.cbBill.TabIndex = 24
        Me.cbBill.Text = "单据操作"
        Me.cbBill.UseVisualStyleBackColor = True
        '
        'cbRule
        '
        Me.cbRule.AutoSize = True
        Me.cbRule.Location = New System.Drawing.Point(22, 69)
        Me.cbRule.Margin = New System.Windows.Forms.Padding(0)
        Me.cbRule.Name = "cbRule"
        Me.cbRule.Size = New System.Drawing.Size(72, 16)
        Me.cbRule.TabIndex = 23
        Me.cbRule.Text = "规则操作"
        Me.cbRule.UseVisualStyleBackColor = True
        '
        'cbNoteSet
        '
        Me.cbNoteSet.AutoSize = True
        Me.cbNoteSet.Location = New System.Drawing.Point(22, 40)
        Me.cbNoteSet.Margin = New System.Windows.Forms.Padding(0)
        Me.cbNoteSet.Name = "cbNoteSet"
        Me.cbNoteSet.Size = New System.Drawing.Size(72, 16)
        Me.cbNoteSet.TabIndex = 22
        Me.cbNoteSet.Text = "模板操作"
        Me.cbNoteSet.UseVisualStyleBackColor = True
        '
        'cbBillNew
        '
        Me.cbBillNew.AutoSize = True
        Me.cbBillNew.Location = New System.Drawing.Point(109, 117)
        Me.cbBillNew.Name = "cbBillNew"
        Me.cbBillNew.Size = New System.Drawing.Size(72, 16)
        Me.cbBillNew.TabIndex = 21
        Me.cbBillNew.Text = "新增单据"
        Me.cbBillNew.UseVisualStyleBackColor = True
        '
        'cbShowOwnBill
        '
        Me.cbShowOwnBill.AutoSize = True
        Me.cbShowOwnBill.Location = New System.Drawing.Point(22, 162)
        Me.cbShowOwnBill.Margin = New System.Windows.Forms.Padding(0)
        Me.cbShowOwnBill.Name = "cbShowOwnBill"
        Me.cbShowOwnBill.Size = New System.Drawing.Size(96, 16)
        Me.cbShowOwnBill.TabIndex = 20
        Me.cbShowOwnBill.Text = "查看他人数据"
        Me.cbShowOwnBill.UseVisualStyleBackColor = True
        '
        'cbCancelBill
        '
        Me.cbCancelBill.AutoSize = True
        Me.cbCancelBill.Location = New System.Drawing.Point(310, 141)
        Me.cbCancelBill.Name = "cbCancelBill"
        Me.cbCancelBill.Size = New System.Drawing.Size(72, 16)
        Me.cbCancelBill.TabIndex = 18
        Me.cbCancelBill.Text = "单据作废"
        Me.cbCancelBill.UseVisualStyleBackColor = True
        '
        'cbPrint
        '
        Me.cbPrint.AutoSize = True
        Me.cbPrint.Location = New System.Drawing.Point(210, 141)
        Me.cbPrint.Name = "cbPrint"
        Me.cbPrint.Size = New System.Drawing.Size(72, 16)
        Me.cbPrint.TabIndex = 17
        Me.cbPrint.Text = "打印单据"
        Me.cbPrint.UseVisualStyleBackColor = True
        '
        'cbChooseAll
        '
        Me.cbChooseAll.AutoSize = True
        Me.cbChooseAll.Location = New System.Drawing.Point(22, 19)
        Me.cbChooseAll.Margin = New System.Windows.Forms.Padding(0)
        Me.cbChooseAll.Name = "cbChooseAll"
        Me.cbChooseAll.Size = New System.Drawing.Size(48, 16)
        Me.cbChooseAll.TabIndex = 6
        Me.cbChooseAll.Text = "全选"
        Me.cbChooseAll.UseVisualStyleBackColor = True
        '
        'cbDeleteNote
        '
        Me.cbDeleteNote.AutoSize = True
        Me.cbDeleteNote.Location = New System.Drawing.Point(310, 40)
        Me.cbDeleteNote.Name = "cbDeleteNote"
        Me.cbDeleteNote.Size = New System.Drawing.Size(72, 16)
        Me.cbDeleteNote.TabIndex = 9
        Me.cbDeleteNote.Text = "删除模板"
        Me.cbDeleteNote.UseVisualStyleBackColor = True
        '
        'cbDeleteBill
        '
        Me.cbDeleteBill.AutoSize = True
        Me.cbDeleteBill.Location = New System.Drawing.Point(310, 117)
        Me.cbDeleteBill.Name = "cbDeleteBill"
        Me.cbDeleteBill.Size = New System.Drawing.Size(72, 16)
        Me.cbDeleteBill.TabIndex = 16
        Me.cbDeleteBill.Text = "删除单据"
        Me.cbDeleteBill.UseVisualStyleBackColor = True
        '
        'cbNewNote
        '
        Me.cbNewNote.AutoSize = True
        Me.cbNewNote.Location = New System.Drawing.Point(109, 40)
        Me.cbNewNote.Name = "cbNewNote"
        Me.cbNewNote.Size = New System.Drawing.Size(72, 16)
        Me.cbNewNote.TabIndex = 7
        Me.cbNewNote.Text = "新建模板"
        Me.cbNewNote.UseVisualStyleBackColor = True
        '
        'cbBillUpdate
        '
        Me.cbBillUpdate.AutoSize = True
        Me.cbBillUpdate.Location = New System.Drawing.Point(210, 117)
        Me.cbBillUpdate.Name = "cbBillUpdate"
        Me.cbBillUpdate.Size = New System.Drawing.Size(72, 16)
        Me.cbBillUpdate.TabIndex = 15
        Me.cbBillUpdate.Text = "修改单据"
        Me.cbBillUpdate.UseVisualStyleBackColor = True
        '
        'cbUpdateNote
        '
        Me.cbUpdateNote.AutoSize = True
        Me.cbUpdateNote.Location = New System.Drawing.Point(210, 40)
        Me.cbUpdateNote.Name = "cbUpdateNote"
        Me.cbUpdateNote.Size = New System.Drawing.Size(72, 16)
        Me.cbUpdateNote.TabIndex = 8
        Me.cbUpdateNote.Text = "修改模板"
        Me.cbUpdateNote.UseVisualStyleBackColor = True
        '
        'cbBuyBill
        '
        Me.cbBuyBill.AutoSize = True
        Me.cbBuyBill.Location = New System.Drawing.Point(109, 141)
        Me.cbBuyBill.Name = "cbBuyBill"
        Me.cbBuyBill.Size = New System.Drawing.Size(72, 16)
        Me.cbBuyBill.TabIndex = 14
        Me.cbBuyBill.Text = "购置单据"
        Me.cbBuyBill.UseVisualStyleBackColor = True
        '
        'cbDeleteRule
        '
        Me.cbDeleteRule.AutoSize = True
        Me.cbDeleteRule.Location = New System.Drawing.Point(109, 91)
        Me.cbDeleteRule.Name = "cbDeleteRule"
        Me.cbDeleteRule.Size = New System.Drawing.Size(96, 16)
        Me.cbDeleteRule.TabIndex = 12
        Me.cbDeleteRule.Text = "删除票据规则"
        Me.cbDeleteRule.UseVisualStyleBackColor = True
        '
        'cbFilterRule
        '
        Me.cbFilterRule.AutoSize = True
        Me.cbFilterRule.Location = New System.Drawing.Point(210, 91)
        Me.cbFilterRule.Name = "cbFilterRule"
        Me.cbFilterRule.Size = New System.Drawing.Size(96, 16)
        Me.cbFilterRule.TabIndex = 13
        Me.cbFilterRule.Text = "过滤票据规则"
        Me.cbFilterRule.UseVisualStyleBackColor = True
        '
        'cbNewRule
        '
        Me.cbNewRule.AutoSize = True
        Me.cbNewRule.Location = New System.Drawing.Point(109, 69)
        Me.cbNewRule.Name = "cbNewRule"
        Me.cbNewRule.Size = New System.Drawing.Size(96, 16)
        Me.cbNewRule.TabIndex = 10
        Me.cbNewRule.Text = "新建票据规则"
        Me.cbNewRule.UseVisualStyleBackColor = True
        '
        'cbUpdateRule
        '
        Me.cbUpdateRule.AutoSize = True
        Me.cbUpdateRule.Location = New System.Drawing.Point(210, 69)
        Me.cbUpdateRule.Name = "cbUpdateRule"
        Me.cbUpdateRule.Size = New System.Drawing.Size(96, 16)
        Me.cbUpdateRule.TabIndex = 11
        Me.cbUpdateRule.Text = "修改票据规则"
        Me.cbUpdateRule.UseVisualStyleBackColor = True
        '
        'gbAll
        '
        Me.gbAll.Controls.Add(Me.cbBalanceReport)
        Me.gbAll.Controls.Add(Me.cbAccountNotReach)
        Me.gbAll.Controls.Add(Me.cbDayNoteReport)
        Me.gbAll.Controls.Add(Me.cbCashReport)
        Me.gbAll.Controls.Add(Me.cbUnclose)
        Me.gbAll.Controls.Add(Me.cbClose)
        Me.gbAll.Controls.Add(Me.cbBankStatement)
        Me.gbAll.Controls.Add(Me.cbCash)
        Me.gbAll.Controls.Add(Me.cbCNPrint)
        Me.gbAll.Controls.Add(Me.cbDayNoteCheck)
        Me.gbAll.Controls.Add(Me.cbDayNoteDel)
        Me.gbAll.Controls.Add(Me.cbDayNoteEdit)
        Me.gbAll.Controls.Add(Me.cbDayNoteAdd)
        Me.gbAll.Enabled = False
        Me.gbAll.Location = New System.Drawing.Point(5, 197)
        Me.gbAll.Name = "gbAll"
        Me.gbAll.Size = New System.Drawing.Size(409, 146)
        Me.gbAll.TabIndex = 23
        Me.gbAll.TabStop = False
        Me.gbAll.Text = "出纳管理权限"
        '
        'cbBalanceReport
        '
        Me.cbBalanceReport.AutoSize = True
        Me.cbBalanceReport.Location = New System.Drawing.Point(221, 89)
        Me.cbBalanceReport.Name = "cbBalanceReport"
        Me.cbBalanceReport.Size = New System.Drawing.Size(84, 16)
        Me.cbBalanceReport.TabIndex = 12
        Me.cbBalanceReport.Text = "余额调节表"
        Me.cbBalanceReport.UseVisualStyleBackColor = True
        '
        'cbAccountNotReach
        '
        Me.cbAccountNotReach.AutoSize = True
        Me.cbAccountNotReach.Location = New System.Drawing.Point(121, 89)
        Me.cbAccountNotReach.Name = "cbAccountNotReach"
        Me.cbAccountNotReach.Size = New System.Drawing.Size(84, 16)
        Me.cbAccountNotReach.TabIndex = 11
        Me.cbAccountNotReach.Text = "长期未达账"
        Me.cbAccountNotReach.UseVisualStyleBackColor = True
        '
        'cbDayNoteReport
        '
        Me.cbDayNoteReport.AutoSize = True
        Me.cbDayNoteReport.Location = New System.Drawing.Point(310, 58)
        Me.cbDayNoteReport.Name = "cbDayNoteReport"
        Me.cbDayNoteReport.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteReport.TabIndex = 10
        Me.cbDayNoteReport.Text = "日记账报表"
        Me.cbDayNoteReport.UseVisualStyleBackColor = True
        '
        'cbCashReport
        '
        Me.cbCashReport.AutoSize = True
        Me.cbCashReport.Location = New System.Drawing.Point(20, 89)
        Me.cbCashReport.Name = "cbCashReport"
        Me.cbCashReport.Size = New System.Drawing.Size(72, 16)
        Me.cbCashReport.TabIndex = 9
        Me.cbCashReport.Text = "资金报表"
        Me.cbCashReport.UseVisualStyleBackColor = True
        '
        'cbUnclose
        '
        Me.cbUnclose.AutoSize = True
        Me.cbUnclose.Location = New System.Drawing.Point(121, 115)
        Me.cbUnclose.Name = "cbUnclose"
        Me.cbUnclose.Size = New System.Drawing.Size(60, 16)
        Me.cbUnclose.TabIndex = 8
        Me.cbUnclose.Text = "反结账"
        Me.cbUnclose.UseVisualStyleBackColor = True
        '
        'cbClose
        '
        Me.cbClose.AutoSize = True
        Me.cbClose.Location = New System.Drawing.Point(20, 115)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(48, 16)
        Me.cbClose.TabIndex = 7
        Me.cbClose.Text = "结账"
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'cbBankStatement
        '
        Me.cbBankStatement.AutoSize = True
        Me.cbBankStatement.Location = New System.Drawing.Point(221, 58)
        Me.cbBankStatement.Name = "cbBankStatement"
        Me.cbBankStatement.Size = New System.Drawing.Size(60, 16)
        Me.cbBankStatement.TabIndex = 6
        Me.cbBankStatement.Text = "对账单"
        Me.cbBankStatement.UseVisualStyleBackColor = True
        '
        'cbCash
        '
        Me.cbCash.AutoSize = True
        Me.cbCash.Location = New System.Drawing.Point(121, 58)
        Me.cbCash.Name = "cbCash"
        Me.cbCash.Size = New System.Drawing.Size(72, 16)
        Me.cbCash.TabIndex = 5
        Me.cbCash.Text = "现金盘点"
        Me.cbCash.UseVisualStyleBackColor = True
        '
        'cbCNPrint
        '
        Me.cbCNPrint.AutoSize = True
        Me.cbCNPrint.Location = New System.Drawing.Point(20, 58)
        Me.cbCNPrint.Name = "cbCNPrint"
        Me.cbCNPrint.Size = New System.Drawing.Size(72, 16)
        Me.cbCNPrint.TabIndex = 4
        Me.cbCNPrint.Text = "打印导出"
        Me.cbCNPrint.UseVisualStyleBackColor = True
        '
        'cbDayNoteCheck
        '
        Me.cbDayNoteCheck.AutoSize = True
        Me.cbDayNoteCheck.Location = New System.Drawing.Point(310, 26)
        Me.cbDayNoteCheck.Name = "cbDayNoteCheck"
        Me.cbDayNoteCheck.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteCheck.TabIndex = 3
        Me.cbDayNoteCheck.Text = "日记账查询"
        Me.cbDayNoteCheck.UseVisualStyleBackColor = True
        '
        'cbDayNoteDel
        '
        Me.cbDayNoteDel.AutoSize = True
        Me.cbDayNoteDel.Location = New System.Drawing.Point(221, 26)
        Me.cbDayNoteDel.Name = "cbDayNoteDel"
        Me.cbDayNoteDel.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteDel.TabIndex = 2
        Me.cbDayNoteDel.Text = "日记账删除"
        Me.cbDayNoteDel.UseVisualStyleBackColor = True
        '
        'cbDayNoteEdit
        '
        Me.cbDayNoteEdit.AutoSize = True
        Me.cbDayNoteEdit.Location = New System.Drawing.Point(121, 26)
        Me.cbDayNoteEdit.Name = "cbDayNoteEdit"
        Me.cbDayNoteEdit.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteEdit.TabIndex = 1
        Me.cbDayNoteEdit.Text = "日记账编辑"
        Me.cbDayNoteEdit.UseVisualStyleBackColor = True
        '
        'cbDayNoteAdd
        '
        Me.cbDayNoteAdd.AutoSize = True
        Me.cbDayNoteAdd.Location = New System.Drawing.Point(20, 26)
        Me.cbDayNoteAdd.Name = "cbDayNoteAdd"
        Me.cbDayNoteAdd.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteAdd.TabIndex = 0
        Me.cbDayNoteAdd.Text = "日记账增加"
        Me.cbDayNoteAdd.UseVisualStyleBackColor = True
        '
        'FrmShowUserLimit
        '
        Me.AcceptButton = Me.btnClose
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(423, 390)
        Me.Controls.Add(Me.gbAll)
        Me.Controls.Add(Me.gbUseSet)
        Me.Controls.Add(Me.btnClose)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmShowUserLimit"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "权限查看"
        Me.gbUseSet.ResumeLayout(False)
        Me.gbUseSet.PerformLayout()
        Me.gbAll.ResumeLayout(False)
        Me.gbAll.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents gbUseSet As System.Windows.Forms.GroupBox
    Friend WithEvents cbBill As System.Windows.Forms.CheckBox
    Friend WithEvents cbRule As System.Windows.Forms.CheckBox
    Friend WithEvents cbNoteSet As System.Windows.Forms.CheckBox
    Friend WithEvents cbBillNew As System.Windows.Forms.CheckBox
    Friend WithEvents cbShowOwnBill As System.Windows.Forms.CheckBox
    Friend WithEvents cbCancelBill As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrint As System.Windows.Forms.CheckBox
    Friend WithEvents cbChooseAll As System.Windows.Forms.CheckBox
    Friend WithEvents cbDeleteNote As System.Windows.Forms.CheckBox
    Friend WithEvents cbDeleteBill As System.Windows.Forms.CheckBox
    Friend WithEvents cbNewNote As System.Windows.Forms.CheckBox
    Friend WithEvents cbBillUpdate As System.Windows.Forms.CheckBox
    Friend WithEvents cbUpdateNote As System.Windows.Forms.CheckBox
    Friend WithEvents cbBuyBill As System.Windows.Forms.CheckBox
    Friend WithEvents cbDeleteRule As System.Windows.Forms.CheckBox
    Friend WithEvents cbFilterRule As System.Windows.Forms.CheckBox
    Friend WithEvents cbNewRule As System.Windows.Forms.CheckBox
    Friend WithEvents cbUpdateRule As System.Windows.Forms.CheckBox
    Friend WithEvents gbAll As System.Windows.Forms.GroupBox
    Friend WithEvents cbBalanceReport As System.Windows.Forms.CheckBox
    Friend WithEvents cbAccountNotReach As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteReport As System.Windows.Forms.CheckBox
    Friend WithEvents cbCashReport As System.Windows.Forms.CheckBox
    Friend WithEvents cbUnclose As System.Windows.Forms.CheckBox
    Friend WithEvents cbClose As System.Windows.Forms.CheckBox
    Friend WithEvents cbBankStatement As System.Windows.Forms.CheckBox
    Friend WithEvents cbCash As System.Windows.Forms.CheckBox
    Friend WithEvents cbCNPrint As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteDel As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteEdit As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteAdd As System.Windows.Forms.CheckBox
End Class
