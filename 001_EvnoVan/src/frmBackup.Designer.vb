<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBackup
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

    Friend WithEvents StartCopy As System.Windows.Forms.Button
    Friend WithEvents StopCopy As System.Windows.Forms.Button
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents rbnNote As System.Windows.Forms.RadioButton
    Friend WithEvents rbnData As System.Windows.Forms.RadioButton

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
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.rbnNote = New System.Windows.Forms.RadioButton
        Me.rbnData = New System.Windows.Forms.RadioButton
        Me.SuspendLayout()
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(328, 11)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(55, 22)
        Me.btnPath.TabIndex = 3
        Me.btnPath.Text = "选择..."
        '
        'StartCopy
        '
        Me.StartCopy.Location = New System.Drawing.Point(395, 6)
        Me.StartCopy.Name = "StartCopy"
        Me.StartCopy.Size = New System.Drawing.Size(68, 23)
        Me.StartCopy.TabIndex = 6
        Me.StartCopy.Text = "确定"
        '
        'StopCopy
        '
        Me.StopCopy.Location = New System.Drawing.Point(395, 40)
        Me.StopCopy.Name = "StopCopy"
        Me.StopCopy.Size = New System.Drawing.Size(68, 23)
        Me.StopCopy.TabIndex = 7
        Me.StopCopy.Text = "取消(&C)"
        '
        'labName
        '
        Me.labName.Location = New System.Drawing.Point(9, 11)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(72, 23)
        Me.labName.TabIndex = 8
        Me.labName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPath
        '
        Me.txtPath.BackColor = System.Drawing.Color.White
        Me.txtPath.Location = New System.Drawing.Point(81, 11)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.ReadOnly = True
        Me.txtPath.Size = New System.Drawing.Size(246, 21)
        Me.txtPath.TabIndex = 9
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(8, 62)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(375, 16)
        Me.ProgressBar1.TabIndex = 10
        '
        'lblStatus
        '
        Me.lblStatus.AutoSize = True
        Me.lblStatus.Location = New System.Drawing.Point(196, 40)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(0, 12)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'rbnNote
        '
        Me.rbnNote.AutoSize = True
        Me.rbnNote.Checked = True
        Me.rbnNote.Location = New System.Drawing.Point(12, 38)
        Me.rbnNote.Name = "rbnNote"
        Me.rbnNote.Size = New System.Drawing.Size(95, 16)
        Me.rbnNote.TabIndex = 12
        Me.rbnNote.TabStop = True
        Me.rbnNote.Text = "备份所有模板"
        Me.rbnNote.UseVisualStyleBackColor = True
        '
        'rbnData
        '
        Me.rbnData.AutoSize = True
        Me.rbnData.Location = New System.Drawing.Point(116, 38)
        Me.rbnData.Name = "rbnData"
        Me.rbnData.Size = New System.Drawing.Size(71, 16)
        Me.rbnData.TabIndex = 13
        Me.rbnData.Text = "备份数据"
        Me.rbnData.UseVisualStyleBackColor = True
        '
        'frmBackup
        '
        Me.AcceptButton = Me.StartCopy
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(469, 83)
        Me.Controls.Add(Me.rbnData)
        Me.Controls.Add(Me.rbnNote)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.StopCopy)
        Me.Controls.Add(Me.StartCopy)
        Me.Controls.Add(Me.btnPath)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBackup"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
