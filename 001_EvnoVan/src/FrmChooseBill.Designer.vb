<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmChooseBill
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.gpboxShow = New System.Windows.Forms.GroupBox()
        Me.dgvShowBill = New System.Windows.Forms.DataGridView()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.gpboxShow.SuspendLayout()
        CType(Me.dgvShowBill, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpboxShow
        '
        Me.gpboxShow.Controls.Add(Me.dgvShowBill)
        Me.gpboxShow.Location = New System.Drawing.Point(5, 9)
        Me.gpboxShow.Margin = New System.Windows.Forms.Padding(0)
        Me.gpboxShow.Name = "gpboxShow"
        Me.gpboxShow.Size = New System.Drawing.Size(277, 247)
        Me.gpboxShow.TabIndex = 1
        Me.gpboxShow.TabStop = False
        Me.gpboxShow.Text = "票据模板"
        '
        'dgvShowBill
        '
        Me.dgvShowBill.AllowUserToAddRows = False
        Me.dgvShowBill.AllowUserToDeleteRows = False
        Me.dgvShowBill.AllowUserToResizeColumns = False
        Me.dgvShowBill.AllowUserToResizeRows = False
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.MenuHighlight
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.ControlText
        Me.dgvShowBill.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvShowBill.BackgroundColor = System.Drawing.SystemColors.ButtonHighlight
        Me.dgvShowBill.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.Raised
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.GradientActiveCaption
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvShowBill.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle2
        Me.dgvShowBill.ColumnHeadersHeight = 20
        Me.dgvShowBill.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.DisableResizing
        Me.dgvShowBill.Cursor = System.Windows.Forms.Cursors.Arrow
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Info
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvShowBill.DefaultCellStyle = DataGridViewCellStyle3
        Me.dgvShowBill.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.dgvShowBill.Location = New System.Drawing.Point(10, 17)
        Me.dgvShowBill.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvShowBill.MultiSelect = False
        Me.dgvShowBill.Name = "dgvShowBill"
        Me.dgvShowBill.ReadOnly = True
        Me.dgvShowBill.RowHeadersVisible = False
        Me.dgvShowBill.RowHeadersWidth = 5
        Me.dgvShowBill.RowTemplate.Height = 23
        Me.dgvShowBill.RowTemplate.ReadOnly = True
        Me.dgvShowBill.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvShowBill.ShowCellErrors = False
        Me.dgvShowBill.ShowCellToolTips = False
        Me.dgvShowBill.ShowEditingIcon = False
        Me.dgvShowBill.ShowRowErrors = False
        Me.dgvShowBill.Size = New System.Drawing.Size(257, 223)
        Me.dgvShowBill.TabIndex = 0
        Me.dgvShowBill.TabStop = False
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(108, 262)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.TabIndex = 2
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(207, 262)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'FrmChooseBill
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(287, 296)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gpboxShow)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmChooseBill"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "选择票据模板"
        Me.gpboxShow.ResumeLayout(False)
        CType(Me.dgvShowBill, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents gpboxShow As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents dgvShowBill As System.Windows.Forms.DataGridView
End Class
