<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataBridgeDataInsert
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.dgFieldMapData = New System.Windows.Forms.DataGridView
        Me.FieldTo = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        CType(Me.dgFieldMapData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgFieldMapData
        '
        Me.dgFieldMapData.AllowUserToAddRows = False
        Me.dgFieldMapData.AllowUserToDeleteRows = False
        Me.dgFieldMapData.AllowUserToResizeColumns = False
        Me.dgFieldMapData.AllowUserToResizeRows = False
        Me.dgFieldMapData.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFieldMapData.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgFieldMapData.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFieldMapData.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldTo})
        Me.dgFieldMapData.Location = New System.Drawing.Point(11, 17)
        Me.dgFieldMapData.Margin = New System.Windows.Forms.Padding(0)
        Me.dgFieldMapData.MultiSelect = False
        Me.dgFieldMapData.Name = "dgFieldMapData"
        Me.dgFieldMapData.RowHeadersVisible = False
        Me.dgFieldMapData.RowTemplate.Height = 23
        Me.dgFieldMapData.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgFieldMapData.ShowCellErrors = False
        Me.dgFieldMapData.ShowCellToolTips = False
        Me.dgFieldMapData.ShowEditingIcon = False
        Me.dgFieldMapData.ShowRowErrors = False
        Me.dgFieldMapData.Size = New System.Drawing.Size(341, 286)
        Me.dgFieldMapData.TabIndex = 2
        '
        'FieldTo
        '
        Me.FieldTo.HeaderText = "目的表字段"
        Me.FieldTo.Name = "FieldTo"
        Me.FieldTo.Width = 160
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(203, 314)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 3
        Me.btnOK.Text = "引入(&I)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(296, 314)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 4
        Me.btnCancel.Text = "退出(&E)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.dgFieldMapData)
        Me.GroupBox1.Location = New System.Drawing.Point(8, 2)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(363, 306)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "选择字段"
        '
        'DataBridgeDataInsert
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(379, 349)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataBridgeDataInsert"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        CType(Me.dgFieldMapData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents dgFieldMapData As System.Windows.Forms.DataGridView
    Friend WithEvents FieldTo As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
End Class
