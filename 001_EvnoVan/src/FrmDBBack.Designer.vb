<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDBBack
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents StartCopy As System.Windows.Forms.Button
    Friend WithEvents StopCopy As System.Windows.Forms.Button
    Friend WithEvents btnPath As System.Windows.Forms.Button

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPath = New System.Windows.Forms.Button
        Me.StartCopy = New System.Windows.Forms.Button
        Me.StopCopy = New System.Windows.Forms.Button
        Me.labName = New System.Windows.Forms.Label
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.rbcom = New System.Windows.Forms.RadioButton
        Me.rbnoCom = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(271, 26)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(33, 22)
        Me.btnPath.TabIndex = 3
        Me.btnPath.Text = "..."
        Me.btnPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'StartCopy
        '
        Me.StartCopy.Location = New System.Drawing.Point(157, 58)
        Me.StartCopy.Name = "StartCopy"
        Me.StartCopy.Size = New System.Drawing.Size(63, 23)
        Me.StartCopy.TabIndex = 6
        Me.StartCopy.Text = "备份(&B)"
        '
        'StopCopy
        '
        Me.StopCopy.Location = New System.Drawing.Point(241, 58)
        Me.StopCopy.Name = "StopCopy"
        Me.StopCopy.Size = New System.Drawing.Size(63, 23)
        Me.StopCopy.TabIndex = 7
        Me.StopCopy.Text = "取消(&C)"
        '
        'labName
        '
        Me.labName.AutoSize = True
        Me.labName.Location = New System.Drawing.Point(12, 7)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(113, 12)
        Me.labName.TabIndex = 8
        Me.labName.Text = "备份文件所在目录："
        Me.labName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(12, 26)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(260, 21)
        Me.txtPath.TabIndex = 9
        '
        'rbcom
        '
        Me.rbcom.AutoSize = True
        Me.rbcom.Checked = True
        Me.rbcom.Location = New System.Drawing.Point(12, 60)
        Me.rbcom.Name = "rbcom"
        Me.rbcom.Size = New System.Drawing.Size(47, 16)
        Me.rbcom.TabIndex = 10
        Me.rbcom.TabStop = True
        Me.rbcom.Text = "压缩"
        Me.rbcom.UseVisualStyleBackColor = True
        '
        'rbnoCom
        '
        Me.rbnoCom.AutoSize = True
        Me.rbnoCom.Location = New System.Drawing.Point(78, 60)
        Me.rbnoCom.Name = "rbnoCom"
        Me.rbnoCom.Size = New System.Drawing.Size(59, 16)
        Me.rbnoCom.TabIndex = 11
        Me.rbnoCom.Text = "不压缩"
        Me.rbnoCom.UseVisualStyleBackColor = True
        '
        'FrmDBBack
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(315, 88)
        Me.Controls.Add(Me.rbnoCom)
        Me.Controls.Add(Me.rbcom)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.StopCopy)
        Me.Controls.Add(Me.StartCopy)
        Me.Controls.Add(Me.btnPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDBBack"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "数据备份"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents rbcom As System.Windows.Forms.RadioButton
    Friend WithEvents rbnoCom As System.Windows.Forms.RadioButton
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
End Class
