<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class BillManager
    Inherits System.Windows.Forms.UserControl

    'UserControl overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgvManager = New System.Windows.Forms.DataGridView
        CType(Me.dgvManager, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'dgvManager
        '
        Me.dgvManager.AllowUserToAddRows = False
        Me.dgvManager.AllowUserToDeleteRows = False
        Me.dgvManager.AllowUserToResizeColumns = False
        Me.dgvManager.AllowUserToResizeRows = False
        Me.dgvManager.BackgroundColor = System.Drawing.Color.Snow
        Me.dgvManager.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.dgvManager.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.SingleHorizontal
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Snow
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.Color.Snow
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManager.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvManager.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.Color.Snow
        DataGridViewCellStyle2.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.Color.Snow
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvManager.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvManager.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvManager.GridColor = System.Drawing.SystemColors.ControlLight
        Me.dgvManager.Location = New System.Drawing.Point(0, 0)
        Me.dgvManager.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvManager.MultiSelect = False
        Me.dgvManager.Name = "dgvManager"
        Me.dgvManager.ReadOnly = True
        DataGridViewCellStyle3.BackColor = System.Drawing.Color.Snow
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.Color.SteelBlue
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.Color.Snow
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvManager.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvManager.RowHeadersWidth = 30
        Me.dgvManager.RowTemplate.Height = 40
        Me.dgvManager.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.dgvManager.ShowCellErrors = False
        Me.dgvManager.ShowCellToolTips = False
        Me.dgvManager.ShowEditingIcon = False
        Me.dgvManager.ShowRowErrors = False
        Me.dgvManager.Size = New System.Drawing.Size(413, 258)
        Me.dgvManager.TabIndex = 0
        Me.dgvManager.TabStop = False
        '
        'BillManager
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.dgvManager)
        Me.Name = "BillManager"
        Me.Size = New System.Drawing.Size(413, 258)
        CType(Me.dgvManager, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgvManager As System.Windows.Forms.DataGridView

End Class
