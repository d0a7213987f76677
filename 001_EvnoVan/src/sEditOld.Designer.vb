<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class sEditOld
    Inherits System.Windows.Forms.UserControl

    'UserControl1 overrides dispose to clean up the component list.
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

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LT10 = New System.Windows.Forms.Label
        Me.LT9 = New System.Windows.Forms.Label
        Me.LT0 = New System.Windows.Forms.Label
        Me.LT8 = New System.Windows.Forms.Label
        Me.LT1 = New System.Windows.Forms.Label
        Me.LT7 = New System.Windows.Forms.Label
        Me.LT6 = New System.Windows.Forms.Label
        Me.LT2 = New System.Windows.Forms.Label
        Me.LT5 = New System.Windows.Forms.Label
        Me.LT3 = New System.Windows.Forms.Label
        Me.LT4 = New System.Windows.Forms.Label
        Me.TableLayoutPanel = New System.Windows.Forms.TableLayoutPanel
        Me.LEdit10 = New System.Windows.Forms.Label
        Me.LEdit9 = New System.Windows.Forms.Label
        Me.LEdit8 = New System.Windows.Forms.Label
        Me.LEdit7 = New System.Windows.Forms.Label
        Me.LEdit6 = New System.Windows.Forms.Label
        Me.LEdit5 = New System.Windows.Forms.Label
        Me.LEdit4 = New System.Windows.Forms.Label
        Me.LEdit3 = New System.Windows.Forms.Label
        Me.LEdit2 = New System.Windows.Forms.Label
        Me.LEdit1 = New System.Windows.Forms.Label
        Me.LEdit0 = New System.Windows.Forms.Label
        Me.TableLayoutPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'LT10
        '
        Me.LT10.AutoSize = True
        Me.LT10.BackColor = System.Drawing.Color.Transparent
        Me.LT10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT10.Location = New System.Drawing.Point(425, 0)
        Me.LT10.Name = "LT10"
        Me.LT10.Size = New System.Drawing.Size(23, 23)
        Me.LT10.TabIndex = 60
        Me.LT10.Text = "分"
        Me.LT10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT9
        '
        Me.LT9.AutoSize = True
        Me.LT9.BackColor = System.Drawing.Color.Transparent
        Me.LT9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT9.Location = New System.Drawing.Point(385, 0)
        Me.LT9.Name = "LT9"
        Me.LT9.Size = New System.Drawing.Size(12, 23)
        Me.LT9.TabIndex = 58
        Me.LT9.Text = "角"
        Me.LT9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT0
        '
        Me.LT0.AutoSize = True
        Me.LT0.BackColor = System.Drawing.Color.Transparent
        Me.LT0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT0.Location = New System.Drawing.Point(25, 0)
        Me.LT0.Name = "LT0"
        Me.LT0.Size = New System.Drawing.Size(12, 23)
        Me.LT0.TabIndex = 40
        Me.LT0.Text = "亿"
        Me.LT0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT8
        '
        Me.LT8.AutoSize = True
        Me.LT8.BackColor = System.Drawing.Color.Transparent
        Me.LT8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT8.Location = New System.Drawing.Point(345, 0)
        Me.LT8.Name = "LT8"
        Me.LT8.Size = New System.Drawing.Size(12, 23)
        Me.LT8.TabIndex = 56
        Me.LT8.Text = "元"
        Me.LT8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT1
        '
        Me.LT1.AutoSize = True
        Me.LT1.BackColor = System.Drawing.Color.Transparent
        Me.LT1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT1.Location = New System.Drawing.Point(65, 0)
        Me.LT1.Name = "LT1"
        Me.LT1.Size = New System.Drawing.Size(12, 23)
        Me.LT1.TabIndex = 42
        Me.LT1.Text = "千"
        Me.LT1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT7
        '
        Me.LT7.AutoSize = True
        Me.LT7.BackColor = System.Drawing.Color.Transparent
        Me.LT7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT7.Location = New System.Drawing.Point(305, 0)
        Me.LT7.Name = "LT7"
        Me.LT7.Size = New System.Drawing.Size(12, 23)
        Me.LT7.TabIndex = 51
        Me.LT7.Text = "十"
        Me.LT7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT6
        '
        Me.LT6.AutoSize = True
        Me.LT6.BackColor = System.Drawing.Color.Transparent
        Me.LT6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT6.Location = New System.Drawing.Point(265, 0)
        Me.LT6.Name = "LT6"
        Me.LT6.Size = New System.Drawing.Size(12, 23)
        Me.LT6.TabIndex = 54
        Me.LT6.Text = "百"
        Me.LT6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT2
        '
        Me.LT2.AutoSize = True
        Me.LT2.BackColor = System.Drawing.Color.Transparent
        Me.LT2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT2.Location = New System.Drawing.Point(105, 0)
        Me.LT2.Name = "LT2"
        Me.LT2.Size = New System.Drawing.Size(12, 23)
        Me.LT2.TabIndex = 44
        Me.LT2.Text = "百"
        Me.LT2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT5
        '
        Me.LT5.AutoSize = True
        Me.LT5.BackColor = System.Drawing.Color.Transparent
        Me.LT5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT5.Location = New System.Drawing.Point(225, 0)
        Me.LT5.Name = "LT5"
        Me.LT5.Size = New System.Drawing.Size(12, 23)
        Me.LT5.TabIndex = 48
        Me.LT5.Text = "千"
        Me.LT5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT3
        '
        Me.LT3.AutoSize = True
        Me.LT3.BackColor = System.Drawing.Color.Transparent
        Me.LT3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT3.Location = New System.Drawing.Point(145, 0)
        Me.LT3.Name = "LT3"
        Me.LT3.Size = New System.Drawing.Size(12, 23)
        Me.LT3.TabIndex = 46
        Me.LT3.Text = "十"
        Me.LT3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LT4
        '
        Me.LT4.AutoSize = True
        Me.LT4.BackColor = System.Drawing.Color.Transparent
        Me.LT4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LT4.Location = New System.Drawing.Point(185, 0)
        Me.LT4.Name = "LT4"
        Me.LT4.Size = New System.Drawing.Size(12, 23)
        Me.LT4.TabIndex = 53
        Me.LT4.Text = "万"
        Me.LT4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TableLayoutPanel
        '
        Me.TableLayoutPanel.BackColor = System.Drawing.Color.Transparent
        Me.TableLayoutPanel.ColumnCount = 22
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.202997!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 4.940826!))
        Me.TableLayoutPanel.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 3.620954!))
        Me.TableLayoutPanel.Controls.Add(Me.LEdit10, 20, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit9, 18, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit8, 16, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit7, 14, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit6, 12, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit5, 10, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit4, 8, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit3, 6, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit2, 4, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit1, 2, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LEdit0, 0, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT10, 21, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT0, 1, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT1, 3, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT2, 5, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT9, 19, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT3, 7, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT4, 9, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT5, 11, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT8, 17, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT6, 13, 0)
        Me.TableLayoutPanel.Controls.Add(Me.LT7, 15, 0)
        Me.TableLayoutPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.TableLayoutPanel.Location = New System.Drawing.Point(0, 0)
        Me.TableLayoutPanel.Name = "TableLayoutPanel"
        Me.TableLayoutPanel.RowCount = 1
        Me.TableLayoutPanel.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.TableLayoutPanel.Size = New System.Drawing.Size(451, 23)
        Me.TableLayoutPanel.TabIndex = 61
        '
        'LEdit10
        '
        Me.LEdit10.AutoSize = True
        Me.LEdit10.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit10.Location = New System.Drawing.Point(403, 0)
        Me.LEdit10.Name = "LEdit10"
        Me.LEdit10.Size = New System.Drawing.Size(16, 23)
        Me.LEdit10.TabIndex = 72
        Me.LEdit10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit9
        '
        Me.LEdit9.AutoSize = True
        Me.LEdit9.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit9.Location = New System.Drawing.Point(363, 0)
        Me.LEdit9.Name = "LEdit9"
        Me.LEdit9.Size = New System.Drawing.Size(16, 23)
        Me.LEdit9.TabIndex = 71
        Me.LEdit9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit8
        '
        Me.LEdit8.AutoSize = True
        Me.LEdit8.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit8.Location = New System.Drawing.Point(323, 0)
        Me.LEdit8.Name = "LEdit8"
        Me.LEdit8.Size = New System.Drawing.Size(16, 23)
        Me.LEdit8.TabIndex = 70
        Me.LEdit8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit7
        '
        Me.LEdit7.AutoSize = True
        Me.LEdit7.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit7.Location = New System.Drawing.Point(283, 0)
        Me.LEdit7.Name = "LEdit7"
        Me.LEdit7.Size = New System.Drawing.Size(16, 23)
        Me.LEdit7.TabIndex = 69
        Me.LEdit7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit6
        '
        Me.LEdit6.AutoSize = True
        Me.LEdit6.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit6.Location = New System.Drawing.Point(243, 0)
        Me.LEdit6.Name = "LEdit6"
        Me.LEdit6.Size = New System.Drawing.Size(16, 23)
        Me.LEdit6.TabIndex = 68
        Me.LEdit6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit5
        '
        Me.LEdit5.AutoSize = True
        Me.LEdit5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit5.Location = New System.Drawing.Point(203, 0)
        Me.LEdit5.Name = "LEdit5"
        Me.LEdit5.Size = New System.Drawing.Size(16, 23)
        Me.LEdit5.TabIndex = 67
        Me.LEdit5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit4
        '
        Me.LEdit4.AutoSize = True
        Me.LEdit4.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit4.Location = New System.Drawing.Point(163, 0)
        Me.LEdit4.Name = "LEdit4"
        Me.LEdit4.Size = New System.Drawing.Size(16, 23)
        Me.LEdit4.TabIndex = 66
        Me.LEdit4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit3
        '
        Me.LEdit3.AutoSize = True
        Me.LEdit3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit3.Location = New System.Drawing.Point(123, 0)
        Me.LEdit3.Name = "LEdit3"
        Me.LEdit3.Size = New System.Drawing.Size(16, 23)
        Me.LEdit3.TabIndex = 65
        Me.LEdit3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit2
        '
        Me.LEdit2.AutoSize = True
        Me.LEdit2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit2.Location = New System.Drawing.Point(83, 0)
        Me.LEdit2.Name = "LEdit2"
        Me.LEdit2.Size = New System.Drawing.Size(16, 23)
        Me.LEdit2.TabIndex = 64
        Me.LEdit2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit1
        '
        Me.LEdit1.AutoSize = True
        Me.LEdit1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit1.Location = New System.Drawing.Point(43, 0)
        Me.LEdit1.Name = "LEdit1"
        Me.LEdit1.Size = New System.Drawing.Size(16, 23)
        Me.LEdit1.TabIndex = 63
        Me.LEdit1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'LEdit0
        '
        Me.LEdit0.AutoSize = True
        Me.LEdit0.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LEdit0.Location = New System.Drawing.Point(3, 0)
        Me.LEdit0.Name = "LEdit0"
        Me.LEdit0.Size = New System.Drawing.Size(16, 23)
        Me.LEdit0.TabIndex = 62
        Me.LEdit0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'sEdit
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoSize = True
        Me.BackColor = System.Drawing.Color.Transparent
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.TableLayoutPanel)
        Me.DoubleBuffered = True
        Me.Name = "sEdit"
        Me.Size = New System.Drawing.Size(451, 23)
        Me.TableLayoutPanel.ResumeLayout(False)
        Me.TableLayoutPanel.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LT10 As System.Windows.Forms.Label
    Friend WithEvents LT9 As System.Windows.Forms.Label
    Friend WithEvents LT0 As System.Windows.Forms.Label
    Friend WithEvents LT8 As System.Windows.Forms.Label
    Friend WithEvents LT1 As System.Windows.Forms.Label
    Friend WithEvents LT7 As System.Windows.Forms.Label
    Friend WithEvents LT6 As System.Windows.Forms.Label
    Friend WithEvents LT2 As System.Windows.Forms.Label
    Friend WithEvents LT5 As System.Windows.Forms.Label
    Friend WithEvents LT3 As System.Windows.Forms.Label
    Friend WithEvents LT4 As System.Windows.Forms.Label
    Friend WithEvents TableLayoutPanel As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents LEdit0 As System.Windows.Forms.Label
    Friend WithEvents LEdit10 As System.Windows.Forms.Label
    Friend WithEvents LEdit9 As System.Windows.Forms.Label
    Friend WithEvents LEdit8 As System.Windows.Forms.Label
    Friend WithEvents LEdit7 As System.Windows.Forms.Label
    Friend WithEvents LEdit6 As System.Windows.Forms.Label
    Friend WithEvents LEdit5 As System.Windows.Forms.Label
    Friend WithEvents LEdit4 As System.Windows.Forms.Label
    Friend WithEvents LEdit3 As System.Windows.Forms.Label
    Friend WithEvents LEdit2 As System.Windows.Forms.Label
    Friend WithEvents LEdit1 As System.Windows.Forms.Label
End Class
