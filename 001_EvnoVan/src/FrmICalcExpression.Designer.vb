<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmICalcExpression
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

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmICalcExpression))
        Me.webICalc = New System.Windows.Forms.WebBrowser()
        Me.SuspendLayout()
        '
        'webICalc
        '
        Me.webICalc.Dock = System.Windows.Forms.DockStyle.Fill
        Me.webICalc.Location = New System.Drawing.Point(0, 0)
        Me.webICalc.Margin = New System.Windows.Forms.Padding(0)
        Me.webICalc.MinimumSize = New System.Drawing.Size(20, 20)
        Me.webICalc.Name = "webICalc"
        Me.webICalc.ScrollBarsEnabled = False
        Me.webICalc.Size = New System.Drawing.Size(541, 526)
        Me.webICalc.TabIndex = 0
        '
        'FrmICalcExpression
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(541, 526)
        Me.Controls.Add(Me.webICalc)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmICalcExpression"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "单位计算器"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents webICalc As System.Windows.Forms.WebBrowser
End Class
