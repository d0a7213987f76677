<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNConnectDB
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
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbSys = New System.Windows.Forms.ComboBox
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.lbl = New System.Windows.Forms.Label
        Me.txtServer = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDBName = New System.Windows.Forms.TextBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtSQLLoginName = New System.Windows.Forms.TextBox
        Me.txtSQLLoginPwd = New System.Windows.Forms.TextBox
        Me.gbSQL = New System.Windows.Forms.GroupBox
        Me.gbAccess = New System.Windows.Forms.GroupBox
        Me.btnPath = New System.Windows.Forms.Button
        Me.txtPath = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.gbSQL.SuspendLayout()
        Me.gbAccess.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(13, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(41, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "系统："
        '
        'cbSys
        '
        Me.cbSys.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbSys.FormattingEnabled = True
        Me.cbSys.Items.AddRange(New Object() {"Kis迷你版,Kis标准版(Access)9.1或以上", "Kis专业版(SQL)9.1或以上", "K3(SQL)", "EAS(SQL)"})
        Me.cbSys.Location = New System.Drawing.Point(59, 12)
        Me.cbSys.Name = "cbSys"
        Me.cbSys.Size = New System.Drawing.Size(232, 20)
        Me.cbSys.TabIndex = 1
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(120, 224)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "确定"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(225, 224)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'lbl
        '
        Me.lbl.AutoSize = True
        Me.lbl.Location = New System.Drawing.Point(10, 25)
        Me.lbl.Name = "lbl"
        Me.lbl.Size = New System.Drawing.Size(53, 12)
        Me.lbl.TabIndex = 4
        Me.lbl.Text = "服务器："
        '
        'txtServer
        '
        Me.txtServer.Location = New System.Drawing.Point(69, 20)
        Me.txtServer.MaxLength = 100
        Me.txtServer.Name = "txtServer"
        Me.txtServer.Size = New System.Drawing.Size(206, 21)
        Me.txtServer.TabIndex = 5
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(10, 63)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(53, 12)
        Me.Label3.TabIndex = 6
        Me.Label3.Text = "数据库："
        '
        'txtDBName
        '
        Me.txtDBName.Location = New System.Drawing.Point(69, 58)
        Me.txtDBName.MaxLength = 50
        Me.txtDBName.Name = "txtDBName"
        Me.txtDBName.Size = New System.Drawing.Size(206, 21)
        Me.txtDBName.TabIndex = 7
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 101)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 12)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "登录名："
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(22, 139)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(41, 12)
        Me.Label5.TabIndex = 9
        Me.Label5.Text = "密码："
        '
        'txtSQLLoginName
        '
        Me.txtSQLLoginName.Location = New System.Drawing.Point(69, 96)
        Me.txtSQLLoginName.MaxLength = 50
        Me.txtSQLLoginName.Name = "txtSQLLoginName"
        Me.txtSQLLoginName.Size = New System.Drawing.Size(206, 21)
        Me.txtSQLLoginName.TabIndex = 10
        '
        'txtSQLLoginPwd
        '
        Me.txtSQLLoginPwd.Location = New System.Drawing.Point(69, 134)
        Me.txtSQLLoginPwd.MaxLength = 50
        Me.txtSQLLoginPwd.Name = "txtSQLLoginPwd"
        Me.txtSQLLoginPwd.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtSQLLoginPwd.Size = New System.Drawing.Size(206, 21)
        Me.txtSQLLoginPwd.TabIndex = 11
        '
        'gbSQL
        '
        Me.gbSQL.Controls.Add(Me.txtSQLLoginPwd)
        Me.gbSQL.Controls.Add(Me.txtSQLLoginName)
        Me.gbSQL.Controls.Add(Me.Label5)
        Me.gbSQL.Controls.Add(Me.Label4)
        Me.gbSQL.Controls.Add(Me.txtDBName)
        Me.gbSQL.Controls.Add(Me.Label3)
        Me.gbSQL.Controls.Add(Me.txtServer)
        Me.gbSQL.Controls.Add(Me.lbl)
        Me.gbSQL.Location = New System.Drawing.Point(12, 38)
        Me.gbSQL.Name = "gbSQL"
        Me.gbSQL.Size = New System.Drawing.Size(289, 176)
        Me.gbSQL.TabIndex = 12
        Me.gbSQL.TabStop = False
        '
        'gbAccess
        '
        Me.gbAccess.Controls.Add(Me.btnPath)
        Me.gbAccess.Controls.Add(Me.txtPath)
        Me.gbAccess.Controls.Add(Me.Label2)
        Me.gbAccess.Location = New System.Drawing.Point(12, 40)
        Me.gbAccess.Name = "gbAccess"
        Me.gbAccess.Size = New System.Drawing.Size(288, 174)
        Me.gbAccess.TabIndex = 14
        Me.gbAccess.TabStop = False
        '
        'btnPath
        '
        Me.btnPath.Location = New System.Drawing.Point(253, 29)
        Me.btnPath.Name = "btnPath"
        Me.btnPath.Size = New System.Drawing.Size(26, 23)
        Me.btnPath.TabIndex = 2
        Me.btnPath.Text = "..."
        Me.btnPath.UseVisualStyleBackColor = True
        '
        'txtPath
        '
        Me.txtPath.Location = New System.Drawing.Point(63, 29)
        Me.txtPath.Name = "txtPath"
        Me.txtPath.Size = New System.Drawing.Size(184, 21)
        Me.txtPath.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(13, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(41, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "路径："
        '
        'FrmCNConnectDB
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(313, 261)
        Me.Controls.Add(Me.gbAccess)
        Me.Controls.Add(Me.gbSQL)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbSys)
        Me.Controls.Add(Me.Label1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNConnectDB"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "挂接系统设置"
        Me.gbSQL.ResumeLayout(False)
        Me.gbSQL.PerformLayout()
        Me.gbAccess.ResumeLayout(False)
        Me.gbAccess.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbSys As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lbl As System.Windows.Forms.Label
    Friend WithEvents txtServer As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtDBName As System.Windows.Forms.TextBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtSQLLoginName As System.Windows.Forms.TextBox
    Friend WithEvents txtSQLLoginPwd As System.Windows.Forms.TextBox
    Friend WithEvents gbSQL As System.Windows.Forms.GroupBox
    Friend WithEvents gbAccess As System.Windows.Forms.GroupBox
    Friend WithEvents btnPath As System.Windows.Forms.Button
    Friend WithEvents txtPath As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
End Class
