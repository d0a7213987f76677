<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNDBSet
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
        Me.gbSet = New System.Windows.Forms.GroupBox
        Me.ckbcnbhAuto = New System.Windows.Forms.CheckBox
        Me.ckbhsxm = New System.Windows.Forms.CheckBox
        Me.ckbwldw = New System.Windows.Forms.CheckBox
        Me.ckbfkr = New System.Windows.Forms.CheckBox
        Me.ckbbm = New System.Windows.Forms.CheckBox
        Me.ckbzy = New System.Windows.Forms.CheckBox
        Me.ckbjsh = New System.Windows.Forms.CheckBox
        Me.ckbjsfs = New System.Windows.Forms.CheckBox
        Me.ckbcnbh = New System.Windows.Forms.CheckBox
        Me.ckbpzh = New System.Windows.Forms.CheckBox
        Me.ckbwldwlx = New System.Windows.Forms.CheckBox
        Me.ckbzhtsgz = New System.Windows.Forms.CheckBox
        Me.cbpz = New System.Windows.Forms.ComboBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.cbyhdzd = New System.Windows.Forms.ComboBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbcnbh = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.gbSet.SuspendLayout()
        Me.SuspendLayout()
        '
        'gbSet
        '
        Me.gbSet.Controls.Add(Me.ckbcnbhAuto)
        Me.gbSet.Controls.Add(Me.ckbhsxm)
        Me.gbSet.Controls.Add(Me.ckbwldw)
        Me.gbSet.Controls.Add(Me.ckbfkr)
        Me.gbSet.Controls.Add(Me.ckbbm)
        Me.gbSet.Controls.Add(Me.ckbzy)
        Me.gbSet.Controls.Add(Me.ckbjsh)
        Me.gbSet.Controls.Add(Me.ckbjsfs)
        Me.gbSet.Controls.Add(Me.ckbcnbh)
        Me.gbSet.Controls.Add(Me.ckbpzh)
        Me.gbSet.Controls.Add(Me.ckbwldwlx)
        Me.gbSet.Controls.Add(Me.ckbzhtsgz)
        Me.gbSet.Controls.Add(Me.cbpz)
        Me.gbSet.Controls.Add(Me.Label3)
        Me.gbSet.Controls.Add(Me.cbyhdzd)
        Me.gbSet.Controls.Add(Me.Label2)
        Me.gbSet.Controls.Add(Me.cbcnbh)
        Me.gbSet.Controls.Add(Me.Label1)
        Me.gbSet.Location = New System.Drawing.Point(10, 7)
        Me.gbSet.Name = "gbSet"
        Me.gbSet.Size = New System.Drawing.Size(487, 249)
        Me.gbSet.TabIndex = 0
        Me.gbSet.TabStop = False
        '
        'ckbcnbhAuto
        '
        Me.ckbcnbhAuto.AutoSize = True
        Me.ckbcnbhAuto.Location = New System.Drawing.Point(252, 215)
        Me.ckbcnbhAuto.Name = "ckbcnbhAuto"
        Me.ckbcnbhAuto.Size = New System.Drawing.Size(180, 16)
        Me.ckbcnbhAuto.TabIndex = 17
        Me.ckbcnbhAuto.Text = "日记账出纳编号是否自动增加"
        Me.ckbcnbhAuto.UseVisualStyleBackColor = True
        '
        'ckbhsxm
        '
        Me.ckbhsxm.AutoSize = True
        Me.ckbhsxm.Location = New System.Drawing.Point(252, 189)
        Me.ckbhsxm.Name = "ckbhsxm"
        Me.ckbhsxm.Size = New System.Drawing.Size(156, 16)
        Me.ckbhsxm.TabIndex = 16
        Me.ckbhsxm.Text = "日记账核算项目为必填项"
        Me.ckbhsxm.UseVisualStyleBackColor = True
        '
        'ckbwldw
        '
        Me.ckbwldw.AutoSize = True
        Me.ckbwldw.Location = New System.Drawing.Point(252, 163)
        Me.ckbwldw.Name = "ckbwldw"
        Me.ckbwldw.Size = New System.Drawing.Size(156, 16)
        Me.ckbwldw.TabIndex = 15
        Me.ckbwldw.Text = "日记账往来单位为必填项"
        Me.ckbwldw.UseVisualStyleBackColor = True
        '
        'ckbfkr
        '
        Me.ckbfkr.AutoSize = True
        Me.ckbfkr.Location = New System.Drawing.Point(252, 137)
        Me.ckbfkr.Name = "ckbfkr"
        Me.ckbfkr.Size = New System.Drawing.Size(174, 16)
        Me.ckbfkr.TabIndex = 14
        Me.ckbfkr.Text = "日记账报销/付款人为必填项"
        Me.ckbfkr.UseVisualStyleBackColor = True
        '
        'ckbbm
        '
        Me.ckbbm.AutoSize = True
        Me.ckbbm.Location = New System.Drawing.Point(252, 111)
        Me.ckbbm.Name = "ckbbm"
        Me.ckbbm.Size = New System.Drawing.Size(132, 16)
        Me.ckbbm.TabIndex = 13
        Me.ckbbm.Text = "日记账部门为必填项"
        Me.ckbbm.UseVisualStyleBackColor = True
        '
        'ckbzy
        '
        Me.ckbzy.AutoSize = True
        Me.ckbzy.Location = New System.Drawing.Point(252, 85)
        Me.ckbzy.Name = "ckbzy"
        Me.ckbzy.Size = New System.Drawing.Size(132, 16)
        Me.ckbzy.TabIndex = 12
        Me.ckbzy.Text = "日记账摘要为必填项"
        Me.ckbzy.UseVisualStyleBackColor = True
        '
        'ckbjsh
        '
        Me.ckbjsh.AutoSize = True
        Me.ckbjsh.Location = New System.Drawing.Point(17, 215)
        Me.ckbjsh.Name = "ckbjsh"
        Me.ckbjsh.Size = New System.Drawing.Size(144, 16)
        Me.ckbjsh.TabIndex = 11
        Me.ckbjsh.Text = "日记账结算号为必填项"
        Me.ckbjsh.UseVisualStyleBackColor = True
        '
        'ckbjsfs
        '
        Me.ckbjsfs.AutoSize = True
        Me.ckbjsfs.Location = New System.Drawing.Point(17, 189)
        Me.ckbjsfs.Name = "ckbjsfs"
        Me.ckbjsfs.Size = New System.Drawing.Size(156, 16)
        Me.ckbjsfs.TabIndex = 10
        Me.ckbjsfs.Text = "日记账结算方式为必填项"
        Me.ckbjsfs.UseVisualStyleBackColor = True
        '
        'ckbcnbh
        '
        Me.ckbcnbh.AutoSize = True
        Me.ckbcnbh.Location = New System.Drawing.Point(17, 163)
        Me.ckbcnbh.Name = "ckbcnbh"
        Me.ckbcnbh.Size = New System.Drawing.Size(156, 16)
        Me.ckbcnbh.TabIndex = 9
        Me.ckbcnbh.Text = "日记账出纳编号为必填项"
        Me.ckbcnbh.UseVisualStyleBackColor = True
        '
        'ckbpzh
        '
        Me.ckbpzh.AutoSize = True
        Me.ckbpzh.Location = New System.Drawing.Point(17, 137)
        Me.ckbpzh.Name = "ckbpzh"
        Me.ckbpzh.Size = New System.Drawing.Size(144, 16)
        Me.ckbpzh.TabIndex = 8
        Me.ckbpzh.Text = "日记账凭证号为必填项"
        Me.ckbpzh.UseVisualStyleBackColor = True
        '
        'ckbwldwlx
        '
        Me.ckbwldwlx.AutoSize = True
        Me.ckbwldwlx.Location = New System.Drawing.Point(17, 111)
        Me.ckbwldwlx.Name = "ckbwldwlx"
        Me.ckbwldwlx.Size = New System.Drawing.Size(180, 16)
        Me.ckbwldwlx.TabIndex = 7
        Me.ckbwldwlx.Text = "日记账往来单位类型为必填项"
        Me.ckbwldwlx.UseVisualStyleBackColor = True
        '
        'ckbzhtsgz
        '
        Me.ckbzhtsgz.AutoSize = True
        Me.ckbzhtsgz.Location = New System.Drawing.Point(17, 85)
        Me.ckbzhtsgz.Name = "ckbzhtsgz"
        Me.ckbzhtsgz.Size = New System.Drawing.Size(144, 16)
        Me.ckbzhtsgz.TabIndex = 6
        Me.ckbzhtsgz.Text = "所有账户必须同时结账"
        Me.ckbzhtsgz.UseVisualStyleBackColor = True
        '
        'cbpz
        '
        Me.cbpz.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbpz.FormattingEnabled = True
        Me.cbpz.Items.AddRange(New Object() {"数字", "字符"})
        Me.cbpz.Location = New System.Drawing.Point(381, 14)
        Me.cbpz.Name = "cbpz"
        Me.cbpz.Size = New System.Drawing.Size(99, 20)
        Me.cbpz.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(250, 19)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 12)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "日记账出纳凭证类型："
        '
        'cbyhdzd
        '
        Me.cbyhdzd.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbyhdzd.FormattingEnabled = True
        Me.cbyhdzd.Items.AddRange(New Object() {"借", "贷"})
        Me.cbyhdzd.Location = New System.Drawing.Point(143, 45)
        Me.cbyhdzd.Name = "cbyhdzd"
        Me.cbyhdzd.Size = New System.Drawing.Size(99, 20)
        Me.cbyhdzd.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(8, 49)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(125, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "银行对账单方向余额："
        '
        'cbcnbh
        '
        Me.cbcnbh.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbcnbh.FormattingEnabled = True
        Me.cbcnbh.Items.AddRange(New Object() {"数字", "字符"})
        Me.cbcnbh.Location = New System.Drawing.Point(143, 14)
        Me.cbcnbh.Name = "cbcnbh"
        Me.cbcnbh.Size = New System.Drawing.Size(99, 20)
        Me.cbcnbh.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(8, 19)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(125, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "日记账出纳编号类型："
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(319, 269)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(422, 269)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmCNDBSet
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(509, 306)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gbSet)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNDBSet"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "出纳系统参数"
        Me.gbSet.ResumeLayout(False)
        Me.gbSet.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents gbSet As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents cbpz As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbyhdzd As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbcnbh As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ckbzhtsgz As System.Windows.Forms.CheckBox
    Friend WithEvents ckbcnbhAuto As System.Windows.Forms.CheckBox
    Friend WithEvents ckbhsxm As System.Windows.Forms.CheckBox
    Friend WithEvents ckbwldw As System.Windows.Forms.CheckBox
    Friend WithEvents ckbfkr As System.Windows.Forms.CheckBox
    Friend WithEvents ckbbm As System.Windows.Forms.CheckBox
    Friend WithEvents ckbzy As System.Windows.Forms.CheckBox
    Friend WithEvents ckbjsh As System.Windows.Forms.CheckBox
    Friend WithEvents ckbjsfs As System.Windows.Forms.CheckBox
    Friend WithEvents ckbcnbh As System.Windows.Forms.CheckBox
    Friend WithEvents ckbpzh As System.Windows.Forms.CheckBox
    Friend WithEvents ckbwldwlx As System.Windows.Forms.CheckBox
End Class
