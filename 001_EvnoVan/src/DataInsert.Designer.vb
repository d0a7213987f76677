<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class DataInsert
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
        Me.txtFile = New System.Windows.Forms.TextBox
        Me.btnBrowse = New System.Windows.Forms.Button
        Me.Label2 = New System.Windows.Forms.Label
        Me.cbSheet = New System.Windows.Forms.ComboBox
        Me.dgvMap = New System.Windows.Forms.DataGridView
        Me.colField = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.colExcel = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        CType(Me.dgvMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Text = "Excel文件："
        Me.txtFile.Location = New System.Drawing.Point(84, 13)
        Me.txtFile.Name = "txtFile"
        Me.txtFile.ReadOnly = True
        Me.txtFile.Size = New System.Drawing.Size(258, 21)
        Me.btnBrowse.Location = New System.Drawing.Point(346, 12)
        Me.btnBrowse.Name = "btnBrowse"
        Me.btnBrowse.Size = New System.Drawing.Size(30, 23)
        Me.btnBrowse.Text = "..."
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(12, 47)
        Me.Label2.Name = "Label2"
        Me.Label2.Text = "工作表："
        Me.cbSheet.Location = New System.Drawing.Point(84, 43)
        Me.cbSheet.Name = "cbSheet"
        Me.cbSheet.Size = New System.Drawing.Size(292, 20)
        Me.dgvMap.AllowUserToAddRows = False
        Me.dgvMap.AllowUserToDeleteRows = False
        Me.dgvMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvMap.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.colField, Me.colExcel})
        Me.dgvMap.Location = New System.Drawing.Point(14, 73)
        Me.dgvMap.Name = "dgvMap"
        Me.dgvMap.RowHeadersVisible = False
        Me.dgvMap.Size = New System.Drawing.Size(362, 220)
        Me.colField.HeaderText = "导入字段"
        Me.colField.Name = "colField"
        Me.colField.ReadOnly = True
        Me.colField.Width = 160
        Me.colExcel.HeaderText = "Excel列"
        Me.colExcel.Name = "colExcel"
        Me.colExcel.Width = 180
        Me.btnOK.Location = New System.Drawing.Point(220, 303)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.Text = "导入(&O)"
        Me.btnCancel.Location = New System.Drawing.Point(301, 303)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.Text = "取消(&C)"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(390, 337)
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.txtFile)
        Me.Controls.Add(Me.btnBrowse)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.cbSheet)
        Me.Controls.Add(Me.dgvMap)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataInsert"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据导入"
        CType(Me.dgvMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtFile As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowse As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbSheet As System.Windows.Forms.ComboBox
    Friend WithEvents dgvMap As System.Windows.Forms.DataGridView
    Friend WithEvents colField As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents colExcel As System.Windows.Forms.DataGridViewComboBoxColumn
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
