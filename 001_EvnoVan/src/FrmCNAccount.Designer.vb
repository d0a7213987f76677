<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCNAccount
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.cbAcct = New System.Windows.Forms.ComboBox
        Me.lblPeriod = New System.Windows.Forms.Label
        Me.btnClose = New System.Windows.Forms.Button
        Me.btnUnClose = New System.Windows.Forms.Button
        Me.btnExit = New System.Windows.Forms.Button
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 18)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "账户："
        Me.cbAcct.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbAcct.Location = New System.Drawing.Point(59, 14)
        Me.cbAcct.Name = "cbAcct"
        Me.cbAcct.Size = New System.Drawing.Size(240, 20)
        Me.cbAcct.TabIndex = 0
        Me.lblPeriod.AutoSize = True
        Me.lblPeriod.Location = New System.Drawing.Point(12, 50)
        Me.lblPeriod.Name = "lblPeriod"
        Me.btnClose.Location = New System.Drawing.Point(62, 80)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnClose.TabIndex = 1
        Me.btnClose.Text = "结账(&J)"
        Me.btnUnClose.Location = New System.Drawing.Point(143, 80)
        Me.btnUnClose.Name = "btnUnClose"
        Me.btnUnClose.Size = New System.Drawing.Size(75, 23)
        Me.btnUnClose.TabIndex = 2
        Me.btnUnClose.Text = "反结账(&F)"
        Me.btnExit.Location = New System.Drawing.Point(224, 80)
        Me.btnExit.Name = "btnExit"
        Me.btnExit.Size = New System.Drawing.Size(75, 23)
        Me.btnExit.TabIndex = 3
        Me.btnExit.Text = "关闭(&C)"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(314, 115)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.cbAcct)
        Me.Controls.Add(Me.lblPeriod)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnUnClose)
        Me.Controls.Add(Me.btnExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCNAccount"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "出纳结账"
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cbAcct As System.Windows.Forms.ComboBox
    Friend WithEvents lblPeriod As System.Windows.Forms.Label
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnUnClose As System.Windows.Forms.Button
    Friend WithEvents btnExit As System.Windows.Forms.Button
End Class
