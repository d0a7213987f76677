<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class CNLdg
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
        Me.lklNew = New System.Windows.Forms.LinkLabel
        Me.lklUpdate = New System.Windows.Forms.LinkLabel
        Me.lklDel = New System.Windows.Forms.LinkLabel
        Me.lklFilter = New System.Windows.Forms.LinkLabel
        Me.lklNewBill = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'lklNew
        '
        Me.lklNew.AutoSize = True
        Me.lklNew.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lklNew.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lklNew.Location = New System.Drawing.Point(27, 17)
        Me.lklNew.Margin = New System.Windows.Forms.Padding(0)
        Me.lklNew.Name = "lklNew"
        Me.lklNew.Size = New System.Drawing.Size(65, 12)
        Me.lklNew.TabIndex = 0
        Me.lklNew.TabStop = True
        Me.lklNew.Text = "现金日报表"
        '
        'lklUpdate
        '
        Me.lklUpdate.AutoSize = True
        Me.lklUpdate.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lklUpdate.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lklUpdate.Location = New System.Drawing.Point(27, 51)
        Me.lklUpdate.Name = "lklUpdate"
        Me.lklUpdate.Size = New System.Drawing.Size(89, 12)
        Me.lklUpdate.TabIndex = 1
        Me.lklUpdate.TabStop = True
        Me.lklUpdate.Text = "银行存款日报表"
        '
        'lklDel
        '
        Me.lklDel.AutoSize = True
        Me.lklDel.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lklDel.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lklDel.Location = New System.Drawing.Point(27, 85)
        Me.lklDel.Name = "lklDel"
        Me.lklDel.Size = New System.Drawing.Size(53, 12)
        Me.lklDel.TabIndex = 2
        Me.lklDel.TabStop = True
        Me.lklDel.Text = "资金报表"
        '
        'lklFilter
        '
        Me.lklFilter.AutoSize = True
        Me.lklFilter.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lklFilter.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lklFilter.Location = New System.Drawing.Point(27, 119)
        Me.lklFilter.Name = "lklFilter"
        Me.lklFilter.Size = New System.Drawing.Size(65, 12)
        Me.lklFilter.TabIndex = 3
        Me.lklFilter.TabStop = True
        Me.lklFilter.Text = "余额调节表"
        '
        'lklNewBill
        '
        Me.lklNewBill.AutoSize = True
        Me.lklNewBill.LinkBehavior = System.Windows.Forms.LinkBehavior.NeverUnderline
        Me.lklNewBill.LinkColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(78, Byte), Integer), CType(CType(152, Byte), Integer))
        Me.lklNewBill.Location = New System.Drawing.Point(27, 153)
        Me.lklNewBill.Name = "lklNewBill"
        Me.lklNewBill.Size = New System.Drawing.Size(65, 12)
        Me.lklNewBill.TabIndex = 4
        Me.lklNewBill.TabStop = True
        Me.lklNewBill.Text = "长期未达账"
        '
        'CNLdg
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lklNewBill)
        Me.Controls.Add(Me.lklFilter)
        Me.Controls.Add(Me.lklDel)
        Me.Controls.Add(Me.lklUpdate)
        Me.Controls.Add(Me.lklNew)
        Me.Name = "CNLdg"
        Me.Size = New System.Drawing.Size(128, 262)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lklNew As System.Windows.Forms.LinkLabel
    Friend WithEvents lklUpdate As System.Windows.Forms.LinkLabel
    Friend WithEvents lklDel As System.Windows.Forms.LinkLabel
    Friend WithEvents lklFilter As System.Windows.Forms.LinkLabel
    Friend WithEvents lklNewBill As System.Windows.Forms.LinkLabel

End Class
