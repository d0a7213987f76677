<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmNewBillRule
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOk = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.cbBillName = New System.Windows.Forms.ComboBox
        Me.lblLimitMoney = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbField = New System.Windows.Forms.ComboBox
        Me.rbnYes = New System.Windows.Forms.RadioButton
        Me.rbnNo = New System.Windows.Forms.RadioButton
        Me.ckbAll = New System.Windows.Forms.CheckBox
        Me.btnSelectType = New System.Windows.Forms.Button
        Me.txtNum = New EvnoVan.NumericTextBox
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(10, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "选择模板："
        '
        'btnOk
        '
        Me.btnOk.Location = New System.Drawing.Point(160, 119)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(76, 23)
        Me.btnOk.TabIndex = 8
        Me.btnOk.Text = "确定(&O)"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(275, 119)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(76, 23)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'cbBillName
        '
        Me.cbBillName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBillName.FormattingEnabled = True
        Me.cbBillName.Location = New System.Drawing.Point(80, 6)
        Me.cbBillName.Margin = New System.Windows.Forms.Padding(0)
        Me.cbBillName.Name = "cbBillName"
        Me.cbBillName.Size = New System.Drawing.Size(214, 20)
        Me.cbBillName.TabIndex = 1
        Me.cbBillName.TabStop = False
        '
        'lblLimitMoney
        '
        Me.lblLimitMoney.AutoSize = True
        Me.lblLimitMoney.Location = New System.Drawing.Point(10, 63)
        Me.lblLimitMoney.Margin = New System.Windows.Forms.Padding(0)
        Me.lblLimitMoney.Name = "lblLimitMoney"
        Me.lblLimitMoney.Size = New System.Drawing.Size(65, 12)
        Me.lblLimitMoney.TabIndex = 4
        Me.lblLimitMoney.Text = "票据限额："
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(10, 91)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "是否启用："
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 36)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(65, 12)
        Me.Label3.TabIndex = 9
        Me.Label3.Text = "字段选择："
        '
        'cbField
        '
        Me.cbField.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbField.FormattingEnabled = True
        Me.cbField.Location = New System.Drawing.Point(80, 32)
        Me.cbField.Name = "cbField"
        Me.cbField.Size = New System.Drawing.Size(214, 20)
        Me.cbField.TabIndex = 2
        '
        'rbnYes
        '
        Me.rbnYes.AutoSize = True
        Me.rbnYes.Checked = True
        Me.rbnYes.Location = New System.Drawing.Point(84, 91)
        Me.rbnYes.Name = "rbnYes"
        Me.rbnYes.Size = New System.Drawing.Size(35, 16)
        Me.rbnYes.TabIndex = 4
        Me.rbnYes.TabStop = True
        Me.rbnYes.Text = "是"
        Me.rbnYes.UseVisualStyleBackColor = True
        '
        'rbnNo
        '
        Me.rbnNo.AutoSize = True
        Me.rbnNo.Location = New System.Drawing.Point(162, 91)
        Me.rbnNo.Name = "rbnNo"
        Me.rbnNo.Size = New System.Drawing.Size(35, 16)
        Me.rbnNo.TabIndex = 5
        Me.rbnNo.Text = "否"
        Me.rbnNo.UseVisualStyleBackColor = True
        '
        'ckbAll
        '
        Me.ckbAll.AutoSize = True
        Me.ckbAll.Location = New System.Drawing.Point(300, 34)
        Me.ckbAll.Name = "ckbAll"
        Me.ckbAll.Size = New System.Drawing.Size(72, 16)
        Me.ckbAll.TabIndex = 10
        Me.ckbAll.Text = "限制全部"
        Me.ckbAll.UseVisualStyleBackColor = True
        '
        'btnSelectType
        '
        Me.btnSelectType.Location = New System.Drawing.Point(297, 5)
        Me.btnSelectType.Name = "btnSelectType"
        Me.btnSelectType.Size = New System.Drawing.Size(64, 21)
        Me.btnSelectType.TabIndex = 11
        Me.btnSelectType.Text = "选择..."
        Me.btnSelectType.TextAlign = System.Drawing.ContentAlignment.TopCenter
        '
        'txtNum
        '
        Me.txtNum.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNum.Digits = CType(1, Short)
        Me.txtNum.IsNegative = False
        Me.txtNum.Location = New System.Drawing.Point(80, 58)
        Me.txtNum.MaxLength = 12
        Me.txtNum.Name = "txtNum"
        Me.txtNum.Size = New System.Drawing.Size(214, 21)
        Me.txtNum.TabIndex = 3
        Me.txtNum.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'FrmNewBillRule
        '
        Me.AcceptButton = Me.btnOk
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLight
        Me.ClientSize = New System.Drawing.Size(379, 152)
        Me.Controls.Add(Me.btnSelectType)
        Me.Controls.Add(Me.ckbAll)
        Me.Controls.Add(Me.rbnYes)
        Me.Controls.Add(Me.txtNum)
        Me.Controls.Add(Me.rbnNo)
        Me.Controls.Add(Me.cbField)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.lblLimitMoney)
        Me.Controls.Add(Me.cbBillName)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmNewBillRule"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "新建票据规则"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
