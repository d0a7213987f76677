Partial Class FrmTempBackRest
    Inherits System.Windows.Forms.Form

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        Me.Icon = CommonClass.ModCommon.GetIcon()
    End Sub

    'Form 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    Friend WithEvents StartCopy As System.Windows.Forms.Button
    Friend WithEvents StopCopy As System.Windows.Forms.Button
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents ProgressBar1 As System.Windows.Forms.ProgressBar
    Friend WithEvents labName As System.Windows.Forms.Label
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.btnPath = New System.Windows.Forms.Button
        Me.StartCopy = New System.Windows.Forms.Button
        Me.StopCopy = New System.Windows.Forms.Button
        Me.labName = New System.Windows.Forms.Label
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.ProgressBar1 = New System.Windows.Forms.ProgressBar
        Me.lblStatus = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(360, 16)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(64, 22)
        Me.btnPath.TabIndex = 3
        Me.btnPath.Text = "选择..."
        '
        'StartCopy
        '
        Me.StartCopy.Location = New System.Drawing.Point(266, 70)
        Me.StartCopy.Name = "StartCopy"
        Me.StartCopy.TabIndex = 6
        Me.StartCopy.Text = "确定"
        '
        'StopCopy
        '
        Me.StopCopy.Location = New System.Drawing.Point(350, 70)
        Me.StopCopy.Name = "StopCopy"
        Me.StopCopy.TabIndex = 7
        Me.StopCopy.Text = "取消(&C)"
        '
        'labName
        '
        Me.labName.Location = New System.Drawing.Point(8, 16)
        Me.labName.Name = "labName"
        Me.labName.Size = New System.Drawing.Size(72, 23)
        Me.labName.TabIndex = 8
        Me.labName.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(80, 16)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(280, 21)
        Me.txtPath.TabIndex = 9
        Me.txtPath.Text = ""
        '
        'ProgressBar1
        '
        Me.ProgressBar1.Location = New System.Drawing.Point(7, 48)
        Me.ProgressBar1.Name = "ProgressBar1"
        Me.ProgressBar1.Size = New System.Drawing.Size(416, 16)
        Me.ProgressBar1.TabIndex = 10
        '
        'lblStatus
        '
        Me.lblStatus.Location = New System.Drawing.Point(8, 72)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(240, 23)
        Me.lblStatus.TabIndex = 11
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FrmTempBackRest
        '
        Me.AutoScaleBaseSize = New System.Drawing.Size(6, 14)
        Me.ClientSize = New System.Drawing.Size(432, 94)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.ProgressBar1)
        Me.Controls.Add(Me.txtPath)
        Me.Controls.Add(Me.labName)
        Me.Controls.Add(Me.StopCopy)
        Me.Controls.Add(Me.StartCopy)
        Me.Controls.Add(Me.btnPath)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmTempBackRest"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.ResumeLayout(False)

    End Sub

#End Region

End Class
