<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewBill
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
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
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Label1 = New System.Windows.Forms.Label
        Me.txtNoteName = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.cmbType = New System.Windows.Forms.ComboBox
        Me.labColor = New System.Windows.Forms.Label
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnOK = New System.Windows.Forms.Button
        Me.Label7 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.labpic = New System.Windows.Forms.Label
        Me.txtColor = New System.Windows.Forms.TextBox
        Me.txtpic = New System.Windows.Forms.TextBox
        Me.btnpic = New System.Windows.Forms.Button
        Me.btnColor = New System.Windows.Forms.Button
        Me.BackColorDialog = New System.Windows.Forms.ColorDialog
        Me.PicOFileDialog = New System.Windows.Forms.OpenFileDialog
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.picbox = New System.Windows.Forms.PictureBox
        Me.btnicon = New System.Windows.Forms.Button
        Me.lstIcon = New System.Windows.Forms.ListView
        Me.labImgWH = New System.Windows.Forms.Label
        Me.txtHeight = New NumericTextBox
        Me.txtWidth = New NumericTextBox
        Me.GroupBox1.SuspendLayout()
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(17, 15)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(53, 12)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "票据名称"
        '
        'txtNoteName
        '
        Me.txtNoteName.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtNoteName.Location = New System.Drawing.Point(76, 12)
        Me.txtNoteName.MaxLength = 100
        Me.txtNoteName.Name = "txtNoteName"
        Me.txtNoteName.Size = New System.Drawing.Size(250, 21)
        Me.txtNoteName.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(17, 43)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(53, 12)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "票据大小"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(175, 77)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(29, 12)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "厘米"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(175, 104)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(29, 12)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "厘米"
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(17, 140)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(53, 12)
        Me.Label5.TabIndex = 7
        Me.Label5.Text = "背景类型"
        '
        'cmbType
        '
        Me.cmbType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbType.FormattingEnabled = True
        Me.cmbType.Items.AddRange(New Object() {"颜色", "图片"})
        Me.cmbType.Location = New System.Drawing.Point(76, 137)
        Me.cmbType.Name = "cmbType"
        Me.cmbType.Size = New System.Drawing.Size(95, 20)
        Me.cmbType.TabIndex = 3
        '
        'labColor
        '
        Me.labColor.AutoSize = True
        Me.labColor.Location = New System.Drawing.Point(17, 171)
        Me.labColor.Name = "labColor"
        Me.labColor.Size = New System.Drawing.Size(53, 12)
        Me.labColor.TabIndex = 9
        Me.labColor.Text = "背景颜色"
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(288, 215)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(63, 25)
        Me.btnCancel.TabIndex = 9
        Me.btnCancel.Text = "取消(&E)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(203, 215)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(63, 25)
        Me.btnOK.TabIndex = 8
        Me.btnOK.Text = "保存(&S)"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label7.Location = New System.Drawing.Point(76, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(150, 1)
        Me.Label7.TabIndex = 12
        '
        'Label8
        '
        Me.Label8.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Label8.Location = New System.Drawing.Point(1, 200)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(350, 1)
        Me.Label8.TabIndex = 13
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Location = New System.Drawing.Point(30, 77)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(41, 12)
        Me.Label9.TabIndex = 14
        Me.Label9.Text = "宽度："
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Location = New System.Drawing.Point(30, 104)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(41, 12)
        Me.Label10.TabIndex = 15
        Me.Label10.Text = "高度："
        '
        'labpic
        '
        Me.labpic.AutoSize = True
        Me.labpic.Location = New System.Drawing.Point(17, 171)
        Me.labpic.Name = "labpic"
        Me.labpic.Size = New System.Drawing.Size(53, 12)
        Me.labpic.TabIndex = 16
        Me.labpic.Text = "背景图片"
        '
        'txtColor
        '
        Me.txtColor.BackColor = System.Drawing.Color.White
        Me.txtColor.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtColor.Enabled = False
        Me.txtColor.Location = New System.Drawing.Point(76, 167)
        Me.txtColor.MaxLength = 100
        Me.txtColor.Name = "txtColor"
        Me.txtColor.Size = New System.Drawing.Size(61, 21)
        Me.txtColor.TabIndex = 4
        '
        'txtpic
        '
        Me.txtpic.BackColor = System.Drawing.Color.White
        Me.txtpic.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtpic.Enabled = False
        Me.txtpic.Location = New System.Drawing.Point(76, 167)
        Me.txtpic.MaxLength = 100
        Me.txtpic.Name = "txtpic"
        Me.txtpic.Size = New System.Drawing.Size(179, 21)
        Me.txtpic.TabIndex = 6
        '
        'btnpic
        '
        Me.btnpic.Location = New System.Drawing.Point(255, 167)
        Me.btnpic.Name = "btnpic"
        Me.btnpic.Size = New System.Drawing.Size(33, 21)
        Me.btnpic.TabIndex = 7
        Me.btnpic.Text = "..."
        Me.btnpic.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnpic.UseVisualStyleBackColor = True
        '
        'btnColor
        '
        Me.btnColor.Location = New System.Drawing.Point(138, 167)
        Me.btnColor.Name = "btnColor"
        Me.btnColor.Size = New System.Drawing.Size(33, 21)
        Me.btnColor.TabIndex = 5
        Me.btnColor.Text = "..."
        Me.btnColor.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnColor.UseVisualStyleBackColor = True
        '
        'PicOFileDialog
        '
        Me.PicOFileDialog.AddExtension = False
        Me.PicOFileDialog.Filter = "图像文件(*.bmp;*.jpg;*.tif;*.png;*.gif;*.jpeg)|*.bmp;*.jpg;*.tif;*.png;*.gif;*.jpeg"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.picbox)
        Me.GroupBox1.Controls.Add(Me.btnicon)
        Me.GroupBox1.Location = New System.Drawing.Point(234, 50)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(117, 102)
        Me.GroupBox1.TabIndex = 17
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "设置图标"
        '
        'picbox
        '
        Me.picbox.Location = New System.Drawing.Point(6, 20)
        Me.picbox.Name = "picbox"
        Me.picbox.Size = New System.Drawing.Size(105, 46)
        Me.picbox.TabIndex = 9
        Me.picbox.TabStop = False
        '
        'btnicon
        '
        Me.btnicon.Location = New System.Drawing.Point(27, 72)
        Me.btnicon.Name = "btnicon"
        Me.btnicon.Size = New System.Drawing.Size(65, 24)
        Me.btnicon.TabIndex = 8
        Me.btnicon.Text = "选择图标"
        Me.btnicon.UseVisualStyleBackColor = True
        '
        'lstIcon
        '
        Me.lstIcon.Location = New System.Drawing.Point(1, 5)
        Me.lstIcon.Name = "lstIcon"
        Me.lstIcon.Size = New System.Drawing.Size(360, 196)
        Me.lstIcon.TabIndex = 18
        Me.lstIcon.UseCompatibleStateImageBehavior = False
        '
        'labImgWH
        '
        Me.labImgWH.AutoSize = True
        Me.labImgWH.Location = New System.Drawing.Point(1, 215)
        Me.labImgWH.Name = "labImgWH"
        Me.labImgWH.Size = New System.Drawing.Size(65, 12)
        Me.labImgWH.TabIndex = 19
        Me.labImgWH.Text = "图大小：HW"
        '
        'txtHeight
        '
        Me.txtHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtHeight.Digits = 1
        Me.txtHeight.IsNegative = False
        Me.txtHeight.Location = New System.Drawing.Point(76, 99)
        Me.txtHeight.MaxLength = 10
        Me.txtHeight.Name = "txtHeight"
        Me.txtHeight.Size = New System.Drawing.Size(95, 21)
        Me.txtHeight.TabIndex = 2
        Me.txtHeight.Text = "8.00"
        Me.txtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'txtWidth
        '
        Me.txtWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.txtWidth.Digits = 1
        Me.txtWidth.IsNegative = False
        Me.txtWidth.Location = New System.Drawing.Point(76, 72)
        Me.txtWidth.MaxLength = 10
        Me.txtWidth.Name = "txtWidth"
        Me.txtWidth.Size = New System.Drawing.Size(95, 21)
        Me.txtWidth.TabIndex = 1
        Me.txtWidth.Text = "22.00"
        Me.txtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'frmNewBill
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(360, 247)
        Me.Controls.Add(Me.labImgWH)
        Me.Controls.Add(Me.lstIcon)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.btnColor)
        Me.Controls.Add(Me.btnpic)
        Me.Controls.Add(Me.txtpic)
        Me.Controls.Add(Me.txtColor)
        Me.Controls.Add(Me.labpic)
        Me.Controls.Add(Me.Label10)
        Me.Controls.Add(Me.Label9)
        Me.Controls.Add(Me.Label8)
        Me.Controls.Add(Me.Label7)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.labColor)
        Me.Controls.Add(Me.cmbType)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.Label4)
        Me.Controls.Add(Me.Label3)
        Me.Controls.Add(Me.txtHeight)
        Me.Controls.Add(Me.txtWidth)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.txtNoteName)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmNewBill"
        Me.ShowInTaskbar = False
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "新建票据"
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.picbox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtNoteName As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtWidth As EvnoVan.NumericTextBox
    Friend WithEvents txtHeight As EvnoVan.NumericTextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cmbType As System.Windows.Forms.ComboBox
    Friend WithEvents labColor As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents labpic As System.Windows.Forms.Label
    Friend WithEvents txtColor As System.Windows.Forms.TextBox
    Friend WithEvents txtpic As System.Windows.Forms.TextBox
    Friend WithEvents btnpic As System.Windows.Forms.Button
    Friend WithEvents btnColor As System.Windows.Forms.Button
    Friend WithEvents BackColorDialog As System.Windows.Forms.ColorDialog
    Friend WithEvents PicOFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents picbox As System.Windows.Forms.PictureBox
    Friend WithEvents btnicon As System.Windows.Forms.Button
    Friend WithEvents lstIcon As System.Windows.Forms.ListView
    Friend WithEvents labImgWH As System.Windows.Forms.Label
End Class
