<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmDBDel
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

    Friend WithEvents cmbDel As System.Windows.Forms.Button
    Friend WithEvents StopCopy As System.Windows.Forms.Button
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents rbndbDel3 As System.Windows.Forms.RadioButton
    Friend WithEvents rbndbDel6 As System.Windows.Forms.RadioButton
    Friend WithEvents rbndbDel12 As System.Windows.Forms.RadioButton
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPath = New System.Windows.Forms.Button
        Me.cmbDel = New System.Windows.Forms.Button
        Me.StopCopy = New System.Windows.Forms.Button
        Me.labName = New System.Windows.Forms.Label
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.rbndbDel3 = New System.Windows.Forms.RadioButton
        Me.rbndbDel6 = New System.Windows.Forms.RadioButton
        Me.rbndbDel12 = New System.Windows.Forms.RadioButton
        Me.Label3 = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(374, 187)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(33, 22)
        Me.btnPath.TabIndex = 3
        Me.btnPath.Text = "..."
        Me.btnPath.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cmbDel
        '
        Me.cmbDel.Location = New System.Drawing.Point(190, 225)
        Me.cmbDel.Name = "cmbDel"
        Me.cmbDel.Size = New System.Drawing.Size(80, 23)
        Me.cmbDel.TabIndex = 6
        Me.cmbDel.Text = "清理(&D)"
        '
        'StopCopy
        '
        Me.StopCopy.Location = New System.Drawing.Point(327, 225)
        Me.StopCopy.Name = "StopCopy"
        Me.StopCopy.Size = New System.Drawing.Size(80, 23)
        Me.StopCopy.TabIndex = 7
        Me.StopCopy.Text = "取消(&C)"
        '
        'labName
        '
        Me.labName.AutoSize = True
        Me.labName.Location = New System.Drawing.Point(20, 191)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(89, 12)
        Me.labName.TabIndex = 8
        Me.labName.Text = "备份文件目录："
        Me.labName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(115, 187)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(260, 21)
        Me.txtPath.TabIndex = 9
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("宋体", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.Label1.Location = New System.Drawing.Point(18, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(98, 21)
        Me.Label1.TabIndex = 12
        Me.Label1.Text = "数据清理"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(20, 40)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(392, 38)
        Me.Label2.TabIndex = 13
        Me.Label2.Text = "软件的速度变慢，可能是由于数据太多造成，此时需要对数据进行清理，删除大量旧的开票数据。"
        '
        'rbndbDel3
        '
        Me.rbndbDel3.AutoSize = True
        Me.rbndbDel3.Location = New System.Drawing.Point(24, 81)
        Me.rbndbDel3.Name = "rbndbDel3"
        Me.rbndbDel3.Size = New System.Drawing.Size(299, 16)
        Me.rbndbDel3.TabIndex = 14
        Me.rbndbDel3.Text = "删除三个月前的开票数据，保留最近三个月的数据。"
        Me.rbndbDel3.UseVisualStyleBackColor = True
        '
        'rbndbDel6
        '
        Me.rbndbDel6.AutoSize = True
        Me.rbndbDel6.Location = New System.Drawing.Point(24, 108)
        Me.rbndbDel6.Name = "rbndbDel6"
        Me.rbndbDel6.Size = New System.Drawing.Size(263, 16)
        Me.rbndbDel6.TabIndex = 15
        Me.rbndbDel6.Text = "删除半年前开票数据，保留最近半年的数据。"
        Me.rbndbDel6.UseVisualStyleBackColor = True
        '
        'rbndbDel12
        '
        Me.rbndbDel12.AutoSize = True
        Me.rbndbDel12.Checked = True
        Me.rbndbDel12.Location = New System.Drawing.Point(24, 135)
        Me.rbndbDel12.Name = "rbndbDel12"
        Me.rbndbDel12.Size = New System.Drawing.Size(299, 16)
        Me.rbndbDel12.TabIndex = 16
        Me.rbndbDel12.Text = "删除上年及以前年份的开票数据，保留本年的数据。"
        Me.rbndbDel12.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(20, 163)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(125, 12)
        Me.Label3.TabIndex = 17
        Me.Label3.Text = "清理前将数据备份至："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmDBDel
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(424, 263)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.rbndbDel12)
        Me.Controls.Add(Me.rbndbDel6)
        Me.Controls.Add(Me.rbndbDel3)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.StopCopy)
        Me.Controls.Add(Me.cmbDel)
        Me.Controls.Add(Me.btnPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmDBDel"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "数据清理"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
