<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmComfirm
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
        Me.lab1 = New System.Windows.Forms.Label
        Me.btnComfirm = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnInfo = New System.Windows.Forms.Button
        Me.labMsg = New System.Windows.Forms.Label
        Me.lab2 = New System.Windows.Forms.Label
        Me.labvalue = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lab1
        '
        Me.lab1.AutoSize = True
        Me.lab1.Location = New System.Drawing.Point(18, 11)
        Me.lab1.Name = "lab1"
        Me.lab1.Size = New System.Drawing.Size(11, 12)
        Me.lab1.TabIndex = 0
        Me.lab1.Text = "1"
        Me.lab1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'btnComfirm
        '
        Me.btnComfirm.Location = New System.Drawing.Point(11, 54)
        Me.btnComfirm.Name = "btnComfirm"
        Me.btnComfirm.Size = New System.Drawing.Size(58, 23)
        Me.btnComfirm.TabIndex = 1
        Me.btnComfirm.Text = "是(&Y)"
        Me.btnComfirm.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(91, 54)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(58, 23)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "否(&N)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnInfo
        '
        Me.btnInfo.Location = New System.Drawing.Point(171, 54)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(66, 23)
        Me.btnInfo.TabIndex = 3
        Me.btnInfo.Text = "查看(&M)"
        Me.btnInfo.UseVisualStyleBackColor = True
        '
        'labMsg
        '
        Me.labMsg.AutoSize = True
        Me.labMsg.Location = New System.Drawing.Point(9, 83)
        Me.labMsg.Name = "labMsg"
        Me.labMsg.Size = New System.Drawing.Size(0, 12)
        Me.labMsg.TabIndex = 5
        '
        'lab2
        '
        Me.lab2.AutoSize = True
        Me.lab2.Location = New System.Drawing.Point(18, 30)
        Me.lab2.Name = "lab2"
        Me.lab2.Size = New System.Drawing.Size(11, 12)
        Me.lab2.TabIndex = 6
        Me.lab2.Text = "1"
        Me.lab2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'labvalue
        '
        Me.labvalue.AutoSize = True
        Me.labvalue.Font = New System.Drawing.Font("宋体", 10.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.labvalue.ForeColor = System.Drawing.Color.Red
        Me.labvalue.Location = New System.Drawing.Point(131, 9)
        Me.labvalue.Name = "labvalue"
        Me.labvalue.Size = New System.Drawing.Size(14, 14)
        Me.labvalue.TabIndex = 7
        Me.labvalue.Text = "1"
        Me.labvalue.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmComfirm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(250, 105)
        Me.Controls.Add(Me.labvalue)
        Me.Controls.Add(Me.lab2)
        Me.Controls.Add(Me.labMsg)
        Me.Controls.Add(Me.btnInfo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnComfirm)
        Me.Controls.Add(Me.lab1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmComfirm"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "信息提示"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnComfirm As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnInfo As System.Windows.Forms.Button
    Public WithEvents lab1 As System.Windows.Forms.Label
    Friend WithEvents labMsg As System.Windows.Forms.Label
    Public WithEvents lab2 As System.Windows.Forms.Label
    Public WithEvents labvalue As System.Windows.Forms.Label

End Class
