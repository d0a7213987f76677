<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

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

    Friend WithEvents MainMenu As System.Windows.Forms.MainMenu
    Friend WithEvents tbStatus As System.Windows.Forms.StatusBar
    Friend WithEvents sbpDeveloper As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpTel As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpts As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpMSG As System.Windows.Forms.StatusBarPanel
    Friend WithEvents sbpUser As System.Windows.Forms.StatusBarPanel

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意:以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu = New System.Windows.Forms.MainMenu(Me.components)
        Me.tbStatus = New System.Windows.Forms.StatusBar
        Me.sbpDeveloper = New System.Windows.Forms.StatusBarPanel
        Me.sbpTel = New System.Windows.Forms.StatusBarPanel
        Me.sbpts = New System.Windows.Forms.StatusBarPanel
        Me.sbpMSG = New System.Windows.Forms.StatusBarPanel
        Me.sbpUser = New System.Windows.Forms.StatusBarPanel
        CType(Me.sbpDeveloper, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpTel, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpts, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpMSG, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.sbpUser, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'MainMenu
        '
        '
        'tbStatus
        '
        Me.tbStatus.Location = New System.Drawing.Point(0, 553)
        Me.tbStatus.Name = "tbStatus"
        Me.tbStatus.Panels.AddRange(New System.Windows.Forms.StatusBarPanel() {Me.sbpDeveloper, Me.sbpTel, Me.sbpts, Me.sbpMSG, Me.sbpUser})
        Me.tbStatus.ShowPanels = True
        Me.tbStatus.Size = New System.Drawing.Size(792, 20)
        Me.tbStatus.TabIndex = 3
        '
        'sbpDeveloper
        '
        Me.sbpDeveloper.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpDeveloper.Name = "sbpDeveloper"
        Me.sbpDeveloper.Text = "版权所有：示例科技有限公司"
        Me.sbpDeveloper.Width = 262
        '
        'sbpTel
        '
        Me.sbpTel.Name = "sbpTel"
        Me.sbpTel.Text = "电话：010-5555 0100"
        Me.sbpTel.Width = 135
        '
        'sbpts
        '
        Me.sbpts.Name = "sbpts"
        Me.sbpts.Text = "提示："
        Me.sbpts.Width = 45
        '
        'sbpMSG
        '
        Me.sbpMSG.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Contents
        Me.sbpMSG.Name = "sbpMSG"
        Me.sbpMSG.Text = "示例科技有限公司"
        Me.sbpMSG.Width = 200
        '
        'sbpUser
        '
        Me.sbpUser.AutoSize = System.Windows.Forms.StatusBarPanelAutoSize.Spring
        Me.sbpUser.Name = "sbpUser"
        Me.sbpUser.Text = "Admin"
        Me.sbpUser.Width = 134
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Snow
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Controls.Add(Me.tbStatus)
        Me.IsMdiContainer = True
        Me.Menu = Me.MainMenu
        Me.Name = "frmMain"
        Me.Text = "示例万能票据旗舰版"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.sbpDeveloper, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpTel, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpts, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpMSG, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.sbpUser, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
