<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmLogFilter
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
        Me.txtBegin = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.btnBegin = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.txtEnd = New System.Windows.Forms.TextBox()
        Me.btnEnd = New System.Windows.Forms.Button()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cbxUser = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cbxStatus = New System.Windows.Forms.ComboBox()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.mcdEndDate = New System.Windows.Forms.MonthCalendar()
        Me.mcdBeginDate = New System.Windows.Forms.MonthCalendar()
        Me.SuspendLayout()
        '
        'txtBegin
        '
        Me.txtBegin.BackColor = System.Drawing.Color.White
        Me.txtBegin.Enabled = False
        Me.txtBegin.Location = New System.Drawing.Point(71, 9)
        Me.txtBegin.MaxLength = 20
        Me.txtBegin.Name = "txtBegin"
        Me.txtBegin.Size = New System.Drawing.Size(128, 21)
        Me.txtBegin.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 12)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "日期从："
        '
        'btnBegin
        '
        Me.btnBegin.Location = New System.Drawing.Point(199, 8)
        Me.btnBegin.Name = "btnBegin"
        Me.btnBegin.Size = New System.Drawing.Size(32, 23)
        Me.btnBegin.TabIndex = 2
        Me.btnBegin.Text = "..."
        Me.btnBegin.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 39)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "至："
        '
        'txtEnd
        '
        Me.txtEnd.BackColor = System.Drawing.Color.White
        Me.txtEnd.Enabled = False
        Me.txtEnd.Location = New System.Drawing.Point(71, 36)
        Me.txtEnd.MaxLength = 20
        Me.txtEnd.Name = "txtEnd"
        Me.txtEnd.Size = New System.Drawing.Size(128, 21)
        Me.txtEnd.TabIndex = 3
        '
        'btnEnd
        '
        Me.btnEnd.Location = New System.Drawing.Point(199, 35)
        Me.btnEnd.Name = "btnEnd"
        Me.btnEnd.Size = New System.Drawing.Size(32, 23)
        Me.btnEnd.TabIndex = 4
        Me.btnEnd.Text = "..."
        Me.btnEnd.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 67)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "用户名："
        '
        'cbxUser
        '
        Me.cbxUser.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxUser.FormattingEnabled = True
        Me.cbxUser.Location = New System.Drawing.Point(71, 64)
        Me.cbxUser.Name = "cbxUser"
        Me.cbxUser.Size = New System.Drawing.Size(159, 20)
        Me.cbxUser.TabIndex = 5
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 93)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 6
        Me.Label5.Text = "状态："
        '
        'cbxStatus
        '
        Me.cbxStatus.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxStatus.FormattingEnabled = True
        Me.cbxStatus.Items.AddRange(New Object() {"-----未选择-----", "操作成功", "操作失败"})
        Me.cbxStatus.Location = New System.Drawing.Point(71, 90)
        Me.cbxStatus.Name = "cbxStatus"
        Me.cbxStatus.Size = New System.Drawing.Size(159, 20)
        Me.cbxStatus.TabIndex = 6
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(267, 67)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(82, 22)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "取消(&C)"
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(267, 29)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 22)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "确定(&O)"
        '
        'mcdEndDate
        '
        Me.mcdEndDate.Location = New System.Drawing.Point(3, -2)
        Me.mcdEndDate.MaxSelectionCount = 1
        Me.mcdEndDate.Name = "mcdEndDate"
        Me.mcdEndDate.TabIndex = 10
        Me.mcdEndDate.Visible = False
        '
        'mcdBeginDate
        '
        Me.mcdBeginDate.Location = New System.Drawing.Point(3, -2)
        Me.mcdBeginDate.MaxSelectionCount = 1
        Me.mcdBeginDate.Name = "mcdBeginDate"
        Me.mcdBeginDate.TabIndex = 9
        Me.mcdBeginDate.Visible = False
        '
        'FrmLogFilter
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnCancel
        Me.ClientSize = New System.Drawing.Size(355, 146)
        Me.Controls.Add(Me.mcdEndDate)
        Me.Controls.Add(Me.mcdBeginDate)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbxStatus)
        Me.Controls.Add(Me.cbxUser)
        Me.Controls.Add(Me.btnEnd)
        Me.Controls.Add(Me.btnBegin)
        Me.Controls.Add(Me.txtEnd)
        Me.Controls.Add(Me.txtBegin)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmLogFilter"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "上机日志过滤"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents txtBegin As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnBegin As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtEnd As System.Windows.Forms.TextBox
    Friend WithEvents btnEnd As System.Windows.Forms.Button
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents cbxUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cbxStatus As System.Windows.Forms.ComboBox
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents mcdEndDate As System.Windows.Forms.MonthCalendar
    Friend WithEvents mcdBeginDate As System.Windows.Forms.MonthCalendar
End Class
