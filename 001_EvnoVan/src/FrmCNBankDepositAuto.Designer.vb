<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNBankDepositAuto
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
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.cbDate = New System.Windows.Forms.CheckBox
        Me.cbSummary = New System.Windows.Forms.CheckBox
        Me.cbBankSettlement = New System.Windows.Forms.CheckBox
        Me.cbSettleNum = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.GroupBox1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(135, 252)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 0
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        Me.btnClose.Location = New System.Drawing.Point(226, 252)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "取消(&C)"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.cbSettleNum)
        Me.GroupBox1.Controls.Add(Me.cbBankSettlement)
        Me.GroupBox1.Controls.Add(Me.cbSummary)
        Me.GroupBox1.Controls.Add(Me.cbDate)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 7)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(289, 129)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "自动对账条件"
        '
        'cbDate
        '
        Me.cbDate.AutoSize = True
        Me.cbDate.Location = New System.Drawing.Point(20, 31)
        Me.cbDate.Name = "cbDate"
        Me.cbDate.Size = New System.Drawing.Size(72, 16)
        Me.cbDate.TabIndex = 0
        Me.cbDate.Text = "日期相同"
        Me.cbDate.UseVisualStyleBackColor = True
        '
        'cbSummary
        '
        Me.cbSummary.AutoSize = True
        Me.cbSummary.Location = New System.Drawing.Point(20, 53)
        Me.cbSummary.Name = "cbSummary"
        Me.cbSummary.Size = New System.Drawing.Size(72, 16)
        Me.cbSummary.TabIndex = 1
        Me.cbSummary.Text = "摘要相同"
        Me.cbSummary.UseVisualStyleBackColor = True
        '
        'cbBankSettlement
        '
        Me.cbBankSettlement.AutoSize = True
        Me.cbBankSettlement.Location = New System.Drawing.Point(20, 75)
        Me.cbBankSettlement.Name = "cbBankSettlement"
        Me.cbBankSettlement.Size = New System.Drawing.Size(96, 16)
        Me.cbBankSettlement.TabIndex = 2
        Me.cbBankSettlement.Text = "结算方式相同"
        Me.cbBankSettlement.UseVisualStyleBackColor = True
        '
        'cbSettleNum
        '
        Me.cbSettleNum.AutoSize = True
        Me.cbSettleNum.Location = New System.Drawing.Point(20, 97)
        Me.cbSettleNum.Name = "cbSettleNum"
        Me.cbSettleNum.Size = New System.Drawing.Size(84, 16)
        Me.cbSettleNum.TabIndex = 3
        Me.cbSettleNum.Text = "结算号相同"
        Me.cbSettleNum.UseVisualStyleBackColor = True
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(23, 148)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(209, 12)
        Me.Label1.TabIndex = 3
        Me.Label1.Text = "说明：自动对账的基本条件是金额相等"
        '
        'Panel1
        '
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.GroupBox1)
        Me.Panel1.Location = New System.Drawing.Point(7, 4)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(302, 241)
        Me.Panel1.TabIndex = 4
        '
        'FrmCNBankDepositAuto
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 287)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNBankDepositAuto"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "自动对账设置"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents cbSettleNum As System.Windows.Forms.CheckBox
    Friend WithEvents cbBankSettlement As System.Windows.Forms.CheckBox
    Friend WithEvents cbSummary As System.Windows.Forms.CheckBox
    Friend WithEvents cbDate As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
