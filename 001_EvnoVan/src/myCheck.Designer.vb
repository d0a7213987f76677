<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class myCheck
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
        Me.lblmylabel = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'lblmylabel
        '
        Me.lblmylabel.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblmylabel.BackColor = System.Drawing.Color.Transparent
        Me.lblmylabel.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblmylabel.ForeColor = System.Drawing.Color.Black
        Me.lblmylabel.Location = New System.Drawing.Point(0, 0)
        Me.lblmylabel.Margin = New System.Windows.Forms.Padding(0)
        Me.lblmylabel.Name = "lblmylabel"
        Me.lblmylabel.Size = New System.Drawing.Size(10, 10)
        Me.lblmylabel.TabIndex = 0
        Me.lblmylabel.Text = "√"
        Me.lblmylabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'myCheck
        '
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.None
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblmylabel)
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(10, 10)
        Me.Name = "myCheck"
        Me.Size = New System.Drawing.Size(10, 10)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblmylabel As System.Windows.Forms.Label

End Class
