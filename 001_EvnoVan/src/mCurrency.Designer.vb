<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class mCurrency
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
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
    '可以使用 Windows 窗体设计器修改它
    '请勿使用代码编辑器修改它
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.LH10 = New System.Windows.Forms.Label
        Me.LH9 = New System.Windows.Forms.Label
        Me.LH8 = New System.Windows.Forms.Label
        Me.LH7 = New System.Windows.Forms.Label
        Me.LH6 = New System.Windows.Forms.Label
        Me.LH5 = New System.Windows.Forms.Label
        Me.LH4 = New System.Windows.Forms.Label
        Me.LH3 = New System.Windows.Forms.Label
        Me.LH2 = New System.Windows.Forms.Label
        Me.LH1 = New System.Windows.Forms.Label
        Me.LH0 = New System.Windows.Forms.Label
        Me.Digit10 = New System.Windows.Forms.Label
        Me.Digit9 = New System.Windows.Forms.Label
        Me.Digit8 = New System.Windows.Forms.Label
        Me.Digit7 = New System.Windows.Forms.Label
        Me.Digit6 = New System.Windows.Forms.Label
        Me.Digit5 = New System.Windows.Forms.Label
        Me.Digit4 = New System.Windows.Forms.Label
        Me.Digit3 = New System.Windows.Forms.Label
        Me.Digit2 = New System.Windows.Forms.Label
        Me.Digit1 = New System.Windows.Forms.Label
        Me.Digit0 = New System.Windows.Forms.Label
        Me.TableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel.CellBorderStyle = System.Windows.Forms.TableLayoutPanelCellBorderStyle.[Single]
        Me.TableLayoutPanel.ColumnCount = 11
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.091001!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.089922!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.092846!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.090163!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.090163!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 9.090909!))
        Me.TableLayoutPanel.Controls.Add(Me.LH10, 10, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH9, 9, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH8, 8, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH7, 7, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH6, 6, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH5, 5, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH4, 4, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH3, 3, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH2, 2, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH1, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LH0, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.Digit10, 10, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit9, 9, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit8, 8, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit7, 7, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit6, 6, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit5, 5, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit4, 4, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit3, 3, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit2, 2, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit1, 1, 1)
        Me.TableLayoutPanel.Controls.Add(Me.Digit0, 0, 1)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 2
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Absolute, 15.0!))
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(189, 38)
        Me.TableLayoutPanel.TabIndex = 16
        '
        'LH10
        '
        Me.LH10.BackColor = System.Drawing.Color.Transparent
        Me.LH10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH10.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH10.Location = New System.Drawing.Point(171, 1)
        Me.LH10.Margin = New System.Windows.Forms.Padding(0)
        Me.LH10.Name = "LH10"
        Me.LH10.Size = New System.Drawing.Size(17, 15)
        Me.LH10.TabIndex = 17
        Me.LH10.Text = "分"
        Me.LH10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH9
        '
        Me.LH9.BackColor = System.Drawing.Color.Transparent
        Me.LH9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH9.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH9.Location = New System.Drawing.Point(154, 1)
        Me.LH9.Margin = New System.Windows.Forms.Padding(0)
        Me.LH9.Name = "LH9"
        Me.LH9.Size = New System.Drawing.Size(16, 15)
        Me.LH9.TabIndex = 16
        Me.LH9.Text = "角"
        Me.LH9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH8
        '
        Me.LH8.BackColor = System.Drawing.Color.Transparent
        Me.LH8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH8.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH8.Location = New System.Drawing.Point(137, 1)
        Me.LH8.Margin = New System.Windows.Forms.Padding(0)
        Me.LH8.Name = "LH8"
        Me.LH8.Size = New System.Drawing.Size(16, 15)
        Me.LH8.TabIndex = 18
        Me.LH8.Text = "元"
        Me.LH8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH7
        '
        Me.LH7.BackColor = System.Drawing.Color.Transparent
        Me.LH7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH7.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH7.Location = New System.Drawing.Point(120, 1)
        Me.LH7.Margin = New System.Windows.Forms.Padding(0)
        Me.LH7.Name = "LH7"
        Me.LH7.Size = New System.Drawing.Size(16, 15)
        Me.LH7.TabIndex = 15
        Me.LH7.Text = "十"
        Me.LH7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH6
        '
        Me.LH6.BackColor = System.Drawing.Color.Transparent
        Me.LH6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH6.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH6.Location = New System.Drawing.Point(103, 1)
        Me.LH6.Margin = New System.Windows.Forms.Padding(0)
        Me.LH6.Name = "LH6"
        Me.LH6.Size = New System.Drawing.Size(16, 15)
        Me.LH6.TabIndex = 20
        Me.LH6.Text = "百"
        Me.LH6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH5
        '
        Me.LH5.BackColor = System.Drawing.Color.Transparent
        Me.LH5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH5.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH5.Location = New System.Drawing.Point(86, 1)
        Me.LH5.Margin = New System.Windows.Forms.Padding(0)
        Me.LH5.Name = "LH5"
        Me.LH5.Size = New System.Drawing.Size(16, 15)
        Me.LH5.TabIndex = 19
        Me.LH5.Text = "千"
        Me.LH5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH4
        '
        Me.LH4.BackColor = System.Drawing.Color.Transparent
        Me.LH4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH4.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH4.Location = New System.Drawing.Point(69, 1)
        Me.LH4.Margin = New System.Windows.Forms.Padding(0)
        Me.LH4.Name = "LH4"
        Me.LH4.Size = New System.Drawing.Size(16, 15)
        Me.LH4.TabIndex = 14
        Me.LH4.Text = "万"
        Me.LH4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH3
        '
        Me.LH3.BackColor = System.Drawing.Color.Transparent
        Me.LH3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH3.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH3.Location = New System.Drawing.Point(52, 1)
        Me.LH3.Margin = New System.Windows.Forms.Padding(0)
        Me.LH3.Name = "LH3"
        Me.LH3.Size = New System.Drawing.Size(16, 15)
        Me.LH3.TabIndex = 21
        Me.LH3.Text = "十"
        Me.LH3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH2
        '
        Me.LH2.BackColor = System.Drawing.Color.Transparent
        Me.LH2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH2.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH2.Location = New System.Drawing.Point(35, 1)
        Me.LH2.Margin = New System.Windows.Forms.Padding(0)
        Me.LH2.Name = "LH2"
        Me.LH2.Size = New System.Drawing.Size(16, 15)
        Me.LH2.TabIndex = 23
        Me.LH2.Text = "百"
        Me.LH2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH1
        '
        Me.LH1.BackColor = System.Drawing.Color.Transparent
        Me.LH1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH1.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH1.Location = New System.Drawing.Point(18, 1)
        Me.LH1.Margin = New System.Windows.Forms.Padding(0)
        Me.LH1.Name = "LH1"
        Me.LH1.Size = New System.Drawing.Size(16, 15)
        Me.LH1.TabIndex = 22
        Me.LH1.Text = "千"
        Me.LH1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LH0
        '
        Me.LH0.BackColor = System.Drawing.Color.Transparent
        Me.LH0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LH0.Font = New System.Drawing.Font("宋体", 8.0!)
        Me.LH0.Location = New System.Drawing.Point(1, 1)
        Me.LH0.Margin = New System.Windows.Forms.Padding(0)
        Me.LH0.Name = "LH0"
        Me.LH0.Size = New System.Drawing.Size(16, 15)
        Me.LH0.TabIndex = 24
        Me.LH0.Text = "亿"
        Me.LH0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit10
        '
        Me.Digit10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit10.Location = New System.Drawing.Point(171, 17)
        Me.Digit10.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit10.Name = "Digit10"
        Me.Digit10.Size = New System.Drawing.Size(17, 20)
        Me.Digit10.TabIndex = 35
        Me.Digit10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit9
        '
        Me.Digit9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit9.Location = New System.Drawing.Point(154, 17)
        Me.Digit9.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit9.Name = "Digit9"
        Me.Digit9.Size = New System.Drawing.Size(16, 20)
        Me.Digit9.TabIndex = 34
        Me.Digit9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit8
        '
        Me.Digit8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit8.Location = New System.Drawing.Point(137, 17)
        Me.Digit8.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit8.Name = "Digit8"
        Me.Digit8.Size = New System.Drawing.Size(16, 20)
        Me.Digit8.TabIndex = 33
        Me.Digit8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit7
        '
        Me.Digit7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit7.Location = New System.Drawing.Point(120, 17)
        Me.Digit7.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit7.Name = "Digit7"
        Me.Digit7.Size = New System.Drawing.Size(16, 20)
        Me.Digit7.TabIndex = 32
        Me.Digit7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit6
        '
        Me.Digit6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit6.Location = New System.Drawing.Point(103, 17)
        Me.Digit6.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit6.Name = "Digit6"
        Me.Digit6.Size = New System.Drawing.Size(16, 20)
        Me.Digit6.TabIndex = 31
        Me.Digit6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit5
        '
        Me.Digit5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit5.Location = New System.Drawing.Point(86, 17)
        Me.Digit5.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit5.Name = "Digit5"
        Me.Digit5.Size = New System.Drawing.Size(16, 20)
        Me.Digit5.TabIndex = 30
        Me.Digit5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit4
        '
        Me.Digit4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit4.Location = New System.Drawing.Point(69, 17)
        Me.Digit4.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit4.Name = "Digit4"
        Me.Digit4.Size = New System.Drawing.Size(16, 20)
        Me.Digit4.TabIndex = 29
        Me.Digit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit3
        '
        Me.Digit3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit3.Location = New System.Drawing.Point(52, 17)
        Me.Digit3.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit3.Name = "Digit3"
        Me.Digit3.Size = New System.Drawing.Size(16, 20)
        Me.Digit3.TabIndex = 28
        Me.Digit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit2
        '
        Me.Digit2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit2.Location = New System.Drawing.Point(35, 17)
        Me.Digit2.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit2.Name = "Digit2"
        Me.Digit2.Size = New System.Drawing.Size(16, 20)
        Me.Digit2.TabIndex = 27
        Me.Digit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit1
        '
        Me.Digit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit1.Location = New System.Drawing.Point(18, 17)
        Me.Digit1.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit1.Name = "Digit1"
        Me.Digit1.Size = New System.Drawing.Size(16, 20)
        Me.Digit1.TabIndex = 26
        Me.Digit1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Digit0
        '
        Me.Digit0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Digit0.Location = New System.Drawing.Point(1, 17)
        Me.Digit0.Margin = New System.Windows.Forms.Padding(0)
        Me.Digit0.Name = "Digit0"
        Me.Digit0.Size = New System.Drawing.Size(16, 20)
        Me.Digit0.TabIndex = 25
        Me.Digit0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mCurrency
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.Name = "mCurrency"
        Me.Size = New System.Drawing.Size(189, 38)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LH0 As System.Windows.Forms.Label
    Friend WithEvents LH9 As System.Windows.Forms.Label
    Friend WithEvents LH10 As System.Windows.Forms.Label
    Friend WithEvents LH8 As System.Windows.Forms.Label
    Friend WithEvents LH7 As System.Windows.Forms.Label
    Friend WithEvents LH6 As System.Windows.Forms.Label
    Friend WithEvents LH5 As System.Windows.Forms.Label
    Friend WithEvents LH4 As System.Windows.Forms.Label
    Friend WithEvents LH3 As System.Windows.Forms.Label
    Friend WithEvents LH1 As System.Windows.Forms.Label
    Friend WithEvents LH2 As System.Windows.Forms.Label
    Friend WithEvents Digit0 As System.Windows.Forms.Label
    Friend WithEvents Digit10 As System.Windows.Forms.Label
    Friend WithEvents Digit9 As System.Windows.Forms.Label
    Friend WithEvents Digit8 As System.Windows.Forms.Label
    Friend WithEvents Digit7 As System.Windows.Forms.Label
    Friend WithEvents Digit6 As System.Windows.Forms.Label
    Friend WithEvents Digit5 As System.Windows.Forms.Label
    Friend WithEvents Digit4 As System.Windows.Forms.Label
    Friend WithEvents Digit3 As System.Windows.Forms.Label
    Friend WithEvents Digit2 As System.Windows.Forms.Label
    Friend WithEvents Digit1 As System.Windows.Forms.Label
End Class
