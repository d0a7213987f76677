<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNManager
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
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbAll = New System.Windows.Forms.GroupBox
        Me.cbBalanceReport = New System.Windows.Forms.CheckBox
        Me.cbAccountNotReach = New System.Windows.Forms.CheckBox
        Me.cbDayNoteReport = New System.Windows.Forms.CheckBox
        Me.cbCashReport = New System.Windows.Forms.CheckBox
        Me.cbUnclose = New System.Windows.Forms.CheckBox
        Me.cbClose = New System.Windows.Forms.CheckBox
        Me.cbBankStatement = New System.Windows.Forms.CheckBox
        Me.cbCash = New System.Windows.Forms.CheckBox
        Me.cbPrint = New System.Windows.Forms.CheckBox
        Me.cbDayNoteCheck = New System.Windows.Forms.CheckBox
        Me.cbDayNoteDel = New System.Windows.Forms.CheckBox
        Me.cbDayNoteEdit = New System.Windows.Forms.CheckBox
        Me.cbDayNoteAdd = New System.Windows.Forms.CheckBox
        Me.cbALL = New System.Windows.Forms.CheckBox
        Me.gbAll.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(196, 219)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(286, 219)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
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
        Me.gbAll.Controls.Add(Me.cbPrint)
        Me.gbAll.Controls.Add(Me.cbDayNoteCheck)
        Me.gbAll.Controls.Add(Me.cbDayNoteDel)
        Me.gbAll.Controls.Add(Me.cbDayNoteEdit)
        Me.gbAll.Controls.Add(Me.cbDayNoteAdd)
        Me.gbAll.Location = New System.Drawing.Point(12, 2)
        Me.gbAll.Name = "gbAll"
        Me.gbAll.Size = New System.Drawing.Size(350, 190)
        Me.gbAll.TabIndex = 2
        Me.gbAll.TabStop = False
        '
        'cbBalanceReport
        '
        Me.cbBalanceReport.AutoSize = True
        Me.cbBalanceReport.Location = New System.Drawing.Point(20, 163)
        Me.cbBalanceReport.Name = "cbBalanceReport"
        Me.cbBalanceReport.Size = New System.Drawing.Size(84, 16)
        Me.cbBalanceReport.TabIndex = 12
        Me.cbBalanceReport.Text = "余额调节表"
        Me.cbBalanceReport.UseVisualStyleBackColor = True
        '
        'cbAccountNotReach
        '
        Me.cbAccountNotReach.AutoSize = True
        Me.cbAccountNotReach.Location = New System.Drawing.Point(239, 128)
        Me.cbAccountNotReach.Name = "cbAccountNotReach"
        Me.cbAccountNotReach.Size = New System.Drawing.Size(84, 16)
        Me.cbAccountNotReach.TabIndex = 11
        Me.cbAccountNotReach.Text = "长期未达账"
        Me.cbAccountNotReach.UseVisualStyleBackColor = True
        '
        'cbDayNoteReport
        '
        Me.cbDayNoteReport.AutoSize = True
        Me.cbDayNoteReport.Location = New System.Drawing.Point(129, 128)
        Me.cbDayNoteReport.Name = "cbDayNoteReport"
        Me.cbDayNoteReport.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteReport.TabIndex = 10
        Me.cbDayNoteReport.Text = "日记账报表"
        Me.cbDayNoteReport.UseVisualStyleBackColor = True
        '
        'cbCashReport
        '
        Me.cbCashReport.AutoSize = True
        Me.cbCashReport.Location = New System.Drawing.Point(20, 128)
        Me.cbCashReport.Name = "cbCashReport"
        Me.cbCashReport.Size = New System.Drawing.Size(72, 16)
        Me.cbCashReport.TabIndex = 9
        Me.cbCashReport.Text = "资金报表"
        Me.cbCashReport.UseVisualStyleBackColor = True
        '
        'cbUnclose
        '
        Me.cbUnclose.AutoSize = True
        Me.cbUnclose.Location = New System.Drawing.Point(239, 92)
        Me.cbUnclose.Name = "cbUnclose"
        Me.cbUnclose.Size = New System.Drawing.Size(60, 16)
        Me.cbUnclose.TabIndex = 8
        Me.cbUnclose.Text = "反结账"
        Me.cbUnclose.UseVisualStyleBackColor = True
        '
        'cbClose
        '
        Me.cbClose.AutoSize = True
        Me.cbClose.Location = New System.Drawing.Point(129, 92)
        Me.cbClose.Name = "cbClose"
        Me.cbClose.Size = New System.Drawing.Size(48, 16)
        Me.cbClose.TabIndex = 7
        Me.cbClose.Text = "结账"
        Me.cbClose.UseVisualStyleBackColor = True
        '
        'cbBankStatement
        '
        Me.cbBankStatement.AutoSize = True
        Me.cbBankStatement.Location = New System.Drawing.Point(20, 92)
        Me.cbBankStatement.Name = "cbBankStatement"
        Me.cbBankStatement.Size = New System.Drawing.Size(60, 16)
        Me.cbBankStatement.TabIndex = 6
        Me.cbBankStatement.Text = "对账单"
        Me.cbBankStatement.UseVisualStyleBackColor = True
        '
        'cbCash
        '
        Me.cbCash.AutoSize = True
        Me.cbCash.Location = New System.Drawing.Point(239, 58)
        Me.cbCash.Name = "cbCash"
        Me.cbCash.Size = New System.Drawing.Size(72, 16)
        Me.cbCash.TabIndex = 5
        Me.cbCash.Text = "现金盘点"
        Me.cbCash.UseVisualStyleBackColor = True
        '
        'cbPrint
        '
        Me.cbPrint.AutoSize = True
        Me.cbPrint.Location = New System.Drawing.Point(129, 58)
        Me.cbPrint.Name = "cbPrint"
        Me.cbPrint.Size = New System.Drawing.Size(72, 16)
        Me.cbPrint.TabIndex = 4
        Me.cbPrint.Text = "打印导出"
        Me.cbPrint.UseVisualStyleBackColor = True
        '
        'cbDayNoteCheck
        '
        Me.cbDayNoteCheck.AutoSize = True
        Me.cbDayNoteCheck.Location = New System.Drawing.Point(20, 58)
        Me.cbDayNoteCheck.Name = "cbDayNoteCheck"
        Me.cbDayNoteCheck.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteCheck.TabIndex = 3
        Me.cbDayNoteCheck.Text = "日记账查询"
        Me.cbDayNoteCheck.UseVisualStyleBackColor = True
        '
        'cbDayNoteDel
        '
        Me.cbDayNoteDel.AutoSize = True
        Me.cbDayNoteDel.Location = New System.Drawing.Point(239, 26)
        Me.cbDayNoteDel.Name = "cbDayNoteDel"
        Me.cbDayNoteDel.Size = New System.Drawing.Size(84, 16)
        Me.cbDayNoteDel.TabIndex = 2
        Me.cbDayNoteDel.Text = "日记账删除"
        Me.cbDayNoteDel.UseVisualStyleBackColor = True
        '
        'cbDayNoteEdit
        '
        Me.cbDayNoteEdit.AutoSize = True
        Me.cbDayNoteEdit.Location = New System.Drawing.Point(129, 26)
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
        'cbALL
        '
        Me.cbALL.AutoSize = True
        Me.cbALL.Location = New System.Drawing.Point(12, 199)
        Me.cbALL.Name = "cbALL"
        Me.cbALL.Size = New System.Drawing.Size(78, 16)
        Me.cbALL.TabIndex = 3
        Me.cbALL.Text = "全选/反选"
        Me.cbALL.UseVisualStyleBackColor = True
        '
        'FrmCNManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(374, 253)
        Me.Controls.Add(Me.cbALL)
        Me.Controls.Add(Me.gbAll)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNManager"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "出纳管理权限"
        Me.gbAll.ResumeLayout(False)
        Me.gbAll.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents gbAll As System.Windows.Forms.GroupBox
    Friend WithEvents cbALL As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteAdd As System.Windows.Forms.CheckBox
    Friend WithEvents cbCash As System.Windows.Forms.CheckBox
    Friend WithEvents cbPrint As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteCheck As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteDel As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteEdit As System.Windows.Forms.CheckBox
    Friend WithEvents cbClose As System.Windows.Forms.CheckBox
    Friend WithEvents cbBankStatement As System.Windows.Forms.CheckBox
    Friend WithEvents cbUnclose As System.Windows.Forms.CheckBox
    Friend WithEvents cbBalanceReport As System.Windows.Forms.CheckBox
    Friend WithEvents cbAccountNotReach As System.Windows.Forms.CheckBox
    Friend WithEvents cbDayNoteReport As System.Windows.Forms.CheckBox
    Friend WithEvents cbCashReport As System.Windows.Forms.CheckBox
End Class
