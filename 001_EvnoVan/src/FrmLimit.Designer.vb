<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLimit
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
        Me.gbUseSet = New System.Windows.Forms.GroupBox()
        Me.cbBill = New System.Windows.Forms.CheckBox()
        Me.cbRule = New System.Windows.Forms.CheckBox()
        Me.cbNoteSet = New System.Windows.Forms.CheckBox()
        Me.cbBillNew = New System.Windows.Forms.CheckBox()
        Me.cbShowOwnBill = New System.Windows.Forms.CheckBox()
        Me.cbCancelBill = New System.Windows.Forms.CheckBox()
        Me.cbPrint = New System.Windows.Forms.CheckBox()
        Me.cbChooseAll = New System.Windows.Forms.CheckBox()
        Me.cbDeleteNote = New System.Windows.Forms.CheckBox()
        Me.cbDeleteBill = New System.Windows.Forms.CheckBox()
        Me.cbNewNote = New System.Windows.Forms.CheckBox()
        Me.cbBillUpdate = New System.Windows.Forms.CheckBox()
        Me.cbUpdateNote = New System.Windows.Forms.CheckBox()
        Me.cbBuyBill = New System.Windows.Forms.CheckBox()
        Me.cbDeleteRule = New System.Windows.Forms.CheckBox()
        Me.cbFilterRule = New System.Windows.Forms.CheckBox()
        Me.cbNewRule = New System.Windows.Forms.CheckBox()
        Me.cbUpdateRule = New System.Windows.Forms.CheckBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gbUseSet.SuspendLayout()
        Me.SuspendLayout()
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
        Me.gbUseSet.Location = New System.Drawing.Point(12, 12)
        Me.gbUseSet.Name = "gbUseSet"
        Me.gbUseSet.Size = New System.Drawing.Size(460, 248)
        Me.gbUseSet.TabIndex = 6
        Me.gbUseSet.TabStop = False
        Me.gbUseSet.Text = "权限设置"
        '
        'cbBill
        '
        Me.cbBill.AutoSize = True
        Me.cbBill.Location = New System.Drawing.Point(21, 147)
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
        Me.cbRule.Location = New System.Drawing.Point(21, 98)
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
        Me.cbNoteSet.Location = New System.Drawing.Point(21, 50)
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
        Me.cbBillNew.Location = New System.Drawing.Point(56, 169)
        Me.cbBillNew.Name = "cbBillNew"
        Me.cbBillNew.Size = New System.Drawing.Size(72, 16)
        Me.cbBillNew.TabIndex = 21
        Me.cbBillNew.Text = "新增单据"
        Me.cbBillNew.UseVisualStyleBackColor = True
        '
        'cbShowOwnBill
        '
        Me.cbShowOwnBill.AutoSize = True
        Me.cbShowOwnBill.Location = New System.Drawing.Point(21, 222)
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
        Me.cbCancelBill.Location = New System.Drawing.Point(257, 193)
        Me.cbCancelBill.Name = "cbCancelBill"
        Me.cbCancelBill.Size = New System.Drawing.Size(72, 16)
        Me.cbCancelBill.TabIndex = 18
        Me.cbCancelBill.Text = "单据作废"
        Me.cbCancelBill.UseVisualStyleBackColor = True
        '
        'cbPrint
        '
        Me.cbPrint.AutoSize = True
        Me.cbPrint.Location = New System.Drawing.Point(157, 193)
        Me.cbPrint.Name = "cbPrint"
        Me.cbPrint.Size = New System.Drawing.Size(72, 16)
        Me.cbPrint.TabIndex = 17
        Me.cbPrint.Text = "打印单据"
        Me.cbPrint.UseVisualStyleBackColor = True
        '
        'cbChooseAll
        '
        Me.cbChooseAll.AutoSize = True
        Me.cbChooseAll.Location = New System.Drawing.Point(21, 24)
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
        Me.cbDeleteNote.Location = New System.Drawing.Point(212, 72)
        Me.cbDeleteNote.Name = "cbDeleteNote"
        Me.cbDeleteNote.Size = New System.Drawing.Size(72, 16)
        Me.cbDeleteNote.TabIndex = 9
        Me.cbDeleteNote.Text = "删除模板"
        Me.cbDeleteNote.UseVisualStyleBackColor = True
        '
        'cbDeleteBill
        '
        Me.cbDeleteBill.AutoSize = True
        Me.cbDeleteBill.Location = New System.Drawing.Point(257, 169)
        Me.cbDeleteBill.Name = "cbDeleteBill"
        Me.cbDeleteBill.Size = New System.Drawing.Size(72, 16)
        Me.cbDeleteBill.TabIndex = 16
        Me.cbDeleteBill.Text = "删除单据"
        Me.cbDeleteBill.UseVisualStyleBackColor = True
        '
        'cbNewNote
        '
        Me.cbNewNote.AutoSize = True
        Me.cbNewNote.Location = New System.Drawing.Point(56, 72)
        Me.cbNewNote.Name = "cbNewNote"
        Me.cbNewNote.Size = New System.Drawing.Size(72, 16)
        Me.cbNewNote.TabIndex = 7
        Me.cbNewNote.Text = "新建模板"
        Me.cbNewNote.UseVisualStyleBackColor = True
        '
        'cbBillUpdate
        '
        Me.cbBillUpdate.AutoSize = True
        Me.cbBillUpdate.Location = New System.Drawing.Point(157, 169)
        Me.cbBillUpdate.Name = "cbBillUpdate"
        Me.cbBillUpdate.Size = New System.Drawing.Size(72, 16)
        Me.cbBillUpdate.TabIndex = 15
        Me.cbBillUpdate.Text = "修改单据"
        Me.cbBillUpdate.UseVisualStyleBackColor = True
        '
        'cbUpdateNote
        '
        Me.cbUpdateNote.AutoSize = True
        Me.cbUpdateNote.Location = New System.Drawing.Point(134, 72)
        Me.cbUpdateNote.Name = "cbUpdateNote"
        Me.cbUpdateNote.Size = New System.Drawing.Size(72, 16)
        Me.cbUpdateNote.TabIndex = 8
        Me.cbUpdateNote.Text = "修改模板"
        Me.cbUpdateNote.UseVisualStyleBackColor = True
        '
        'cbBuyBill
        '
        Me.cbBuyBill.AutoSize = True
        Me.cbBuyBill.Location = New System.Drawing.Point(56, 193)
        Me.cbBuyBill.Name = "cbBuyBill"
        Me.cbBuyBill.Size = New System.Drawing.Size(72, 16)
        Me.cbBuyBill.TabIndex = 14
        Me.cbBuyBill.Text = "购置单据"
        Me.cbBuyBill.UseVisualStyleBackColor = True
        '
        'cbDeleteRule
        '
        Me.cbDeleteRule.AutoSize = True
        Me.cbDeleteRule.Location = New System.Drawing.Point(255, 120)
        Me.cbDeleteRule.Name = "cbDeleteRule"
        Me.cbDeleteRule.Size = New System.Drawing.Size(96, 16)
        Me.cbDeleteRule.TabIndex = 12
        Me.cbDeleteRule.Text = "删除票据规则"
        Me.cbDeleteRule.UseVisualStyleBackColor = True
        '
        'cbFilterRule
        '
        Me.cbFilterRule.AutoSize = True
        Me.cbFilterRule.Location = New System.Drawing.Point(354, 120)
        Me.cbFilterRule.Name = "cbFilterRule"
        Me.cbFilterRule.Size = New System.Drawing.Size(96, 16)
        Me.cbFilterRule.TabIndex = 13
        Me.cbFilterRule.Text = "过滤票据规则"
        Me.cbFilterRule.UseVisualStyleBackColor = True
        '
        'cbNewRule
        '
        Me.cbNewRule.AutoSize = True
        Me.cbNewRule.Location = New System.Drawing.Point(56, 120)
        Me.cbNewRule.Name = "cbNewRule"
        Me.cbNewRule.Size = New System.Drawing.Size(96, 16)
        Me.cbNewRule.TabIndex = 10
        Me.cbNewRule.Text = "新建票据规则"
        Me.cbNewRule.UseVisualStyleBackColor = True
        '
        'cbUpdateRule
        '
        Me.cbUpdateRule.AutoSize = True
        Me.cbUpdateRule.Location = New System.Drawing.Point(155, 120)
        Me.cbUpdateRule.Name = "cbUpdateRule"
        Me.cbUpdateRule.Size = New System.Drawing.Size(96, 16)
        Me.cbUpdateRule.TabIndex = 11
        Me.cbUpdateRule.Text = "修改票据规则"
        Me.cbUpdateRule.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(316, 266)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 7
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(399, 266)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 8
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmLimit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(486, 297)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbUseSet)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLimit"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "授权"
        Me.gbUseSet.ResumeLayout(False)
        Me.gbUseSet.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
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
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
