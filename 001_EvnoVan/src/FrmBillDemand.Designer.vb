<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBillDemand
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
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnNewSolution = New System.Windows.Forms.Button()
        Me.btnSaveSolution = New System.Windows.Forms.Button()
        Me.btnDelSolution = New System.Windows.Forms.Button()
        Me.cbChooseSolution = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.DelColumn = New System.Windows.Forms.Button()
        Me.AddColumn = New System.Windows.Forms.Button()
        Me.dgvInfo = New System.Windows.Forms.DataGridView()
        Me.btnDelBill = New System.Windows.Forms.Button()
        Me.btnAddBill = New System.Windows.Forms.Button()
        Me.cbChooseALL = New System.Windows.Forms.CheckBox()
        Me.btnChoose = New System.Windows.Forms.Button()
        Me.cbBillName = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.btnNewSolution)
        Me.GroupBox1.Controls.Add(Me.btnSaveSolution)
        Me.GroupBox1.Controls.Add(Me.btnDelSolution)
        Me.GroupBox1.Controls.Add(Me.cbChooseSolution)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Location = New System.Drawing.Point(5, 5)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(649, 43)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'btnNewSolution
        '
        Me.btnNewSolution.Location = New System.Drawing.Point(326, 15)
        Me.btnNewSolution.Name = "btnNewSolution"
        Me.btnNewSolution.Size = New System.Drawing.Size(75, 23)
        Me.btnNewSolution.TabIndex = 9
        Me.btnNewSolution.Text = "创建方案"
        Me.btnNewSolution.UseVisualStyleBackColor = True
        '
        'btnSaveSolution
        '
        Me.btnSaveSolution.Location = New System.Drawing.Point(421, 15)
        Me.btnSaveSolution.Name = "btnSaveSolution"
        Me.btnSaveSolution.Size = New System.Drawing.Size(75, 23)
        Me.btnSaveSolution.TabIndex = 8
        Me.btnSaveSolution.Text = "保存方案"
        Me.btnSaveSolution.UseVisualStyleBackColor = True
        '
        'btnDelSolution
        '
        Me.btnDelSolution.Location = New System.Drawing.Point(516, 15)
        Me.btnDelSolution.Name = "btnDelSolution"
        Me.btnDelSolution.Size = New System.Drawing.Size(75, 23)
        Me.btnDelSolution.TabIndex = 7
        Me.btnDelSolution.Text = "删除方案"
        Me.btnDelSolution.UseVisualStyleBackColor = True
        '
        'cbChooseSolution
        '
        Me.cbChooseSolution.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbChooseSolution.FormattingEnabled = True
        Me.cbChooseSolution.Location = New System.Drawing.Point(75, 17)
        Me.cbChooseSolution.Name = "cbChooseSolution"
        Me.cbChooseSolution.Size = New System.Drawing.Size(245, 20)
        Me.cbChooseSolution.TabIndex = 6
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(6, 20)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(65, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "方案名称："
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.DelColumn)
        Me.GroupBox2.Controls.Add(Me.AddColumn)
        Me.GroupBox2.Controls.Add(Me.dgvInfo)
        Me.GroupBox2.Controls.Add(Me.btnDelBill)
        Me.GroupBox2.Controls.Add(Me.btnAddBill)
        Me.GroupBox2.Controls.Add(Me.cbChooseALL)
        Me.GroupBox2.Controls.Add(Me.btnChoose)
        Me.GroupBox2.Controls.Add(Me.cbBillName)
        Me.GroupBox2.Controls.Add(Me.Label1)
        Me.GroupBox2.Location = New System.Drawing.Point(6, 53)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(649, 312)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'DelColumn
        '
        Me.DelColumn.Location = New System.Drawing.Point(108, 282)
        Me.DelColumn.Name = "DelColumn"
        Me.DelColumn.Size = New System.Drawing.Size(86, 24)
        Me.DelColumn.TabIndex = 8
        Me.DelColumn.Text = "删除列"
        Me.DelColumn.UseVisualStyleBackColor = True
        '
        'AddColumn
        '
        Me.AddColumn.Location = New System.Drawing.Point(12, 282)
        Me.AddColumn.Name = "AddColumn"
        Me.AddColumn.Size = New System.Drawing.Size(86, 24)
        Me.AddColumn.TabIndex = 7
        Me.AddColumn.Text = "添加列"
        Me.AddColumn.UseVisualStyleBackColor = True
        '
        'dgvInfo
        '
        Me.dgvInfo.AllowUserToAddRows = False
        Me.dgvInfo.AllowUserToDeleteRows = False
        Me.dgvInfo.AllowUserToResizeRows = False
        Me.dgvInfo.BackgroundColor = System.Drawing.Color.White
        Me.dgvInfo.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgvInfo.ColumnHeadersVisible = False
        Me.dgvInfo.Location = New System.Drawing.Point(12, 43)
        Me.dgvInfo.Margin = New System.Windows.Forms.Padding(0)
        Me.dgvInfo.MultiSelect = False
        Me.dgvInfo.Name = "dgvInfo"
        Me.dgvInfo.RowHeadersVisible = False
        Me.dgvInfo.RowTemplate.Height = 23
        Me.dgvInfo.ShowCellErrors = False
        Me.dgvInfo.ShowCellToolTips = False
        Me.dgvInfo.ShowEditingIcon = False
        Me.dgvInfo.ShowRowErrors = False
        Me.dgvInfo.Size = New System.Drawing.Size(625, 233)
        Me.dgvInfo.TabIndex = 6
        '
        'btnDelBill
        '
        Me.btnDelBill.Location = New System.Drawing.Point(567, 14)
        Me.btnDelBill.Name = "btnDelBill"
        Me.btnDelBill.Size = New System.Drawing.Size(71, 25)
        Me.btnDelBill.TabIndex = 5
        Me.btnDelBill.Text = "删除票据"
        Me.btnDelBill.UseVisualStyleBackColor = True
        '
        'btnAddBill
        '
        Me.btnAddBill.Location = New System.Drawing.Point(490, 14)
        Me.btnAddBill.Name = "btnAddBill"
        Me.btnAddBill.Size = New System.Drawing.Size(71, 25)
        Me.btnAddBill.TabIndex = 4
        Me.btnAddBill.Text = "添加票据"
        Me.btnAddBill.UseVisualStyleBackColor = True
        '
        'cbChooseALL
        '
        Me.cbChooseALL.AutoSize = True
        Me.cbChooseALL.Location = New System.Drawing.Point(397, 20)
        Me.cbChooseALL.Name = "cbChooseALL"
        Me.cbChooseALL.Size = New System.Drawing.Size(84, 16)
        Me.cbChooseALL.TabIndex = 3
        Me.cbChooseALL.Text = "选择全部列"
        Me.cbChooseALL.UseVisualStyleBackColor = True
        '
        'btnChoose
        '
        Me.btnChoose.Location = New System.Drawing.Point(324, 14)
        Me.btnChoose.Name = "btnChoose"
        Me.btnChoose.Size = New System.Drawing.Size(60, 25)
        Me.btnChoose.TabIndex = 2
        Me.btnChoose.Text = "选择..."
        Me.btnChoose.UseVisualStyleBackColor = True
        '
        'cbBillName
        '
        Me.cbBillName.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbBillName.FormattingEnabled = True
        Me.cbBillName.Location = New System.Drawing.Point(75, 16)
        Me.cbBillName.Name = "cbBillName"
        Me.cbBillName.Size = New System.Drawing.Size(245, 20)
        Me.cbBillName.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(6, 20)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(65, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "票据名称："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(579, 372)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 3
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(473, 372)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(75, 23)
        Me.btnOK.TabIndex = 4
        Me.btnOK.Text = "确定(&O)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'FrmBillDemand
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(661, 402)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmBillDemand"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "票据联查方案"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.dgvInfo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnChoose As System.Windows.Forms.Button
    Friend WithEvents cbBillName As System.Windows.Forms.ComboBox
    Friend WithEvents cbChooseSolution As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnDelBill As System.Windows.Forms.Button
    Friend WithEvents btnAddBill As System.Windows.Forms.Button
    Friend WithEvents cbChooseALL As System.Windows.Forms.CheckBox
    Friend WithEvents btnDelSolution As System.Windows.Forms.Button
    Friend WithEvents dgvInfo As System.Windows.Forms.DataGridView
    Friend WithEvents DelColumn As System.Windows.Forms.Button
    Friend WithEvents AddColumn As System.Windows.Forms.Button
    Friend WithEvents btnSaveSolution As System.Windows.Forms.Button
    Friend WithEvents btnNewSolution As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
End Class
