<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class PrintSet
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(PrintSet))
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnCancel = New System.Windows.Forms.Button
        Me.ckbIsApp = New System.Windows.Forms.CheckBox
        Me.tpPrintOffSet = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.GroupBox12 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.NumtxtHeight = New EvnoVan.NumericTextBox
        Me.NumtxtWidth = New EvnoVan.NumericTextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.cbxSizeType = New System.Windows.Forms.ComboBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.PictureBox2 = New System.Windows.Forms.PictureBox
        Me.NumUpDoCop = New System.Windows.Forms.NumericUpDown
        Me.cbxPrinter = New System.Windows.Forms.ComboBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.rdbHor = New System.Windows.Forms.RadioButton
        Me.pcbVer = New System.Windows.Forms.PictureBox
        Me.rdbVer = New System.Windows.Forms.RadioButton
        Me.pcbHor = New System.Windows.Forms.PictureBox
        Me.ckbDefaultPrint = New System.Windows.Forms.CheckBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.lblMivolix = New System.Windows.Forms.Label
        Me.NumTxtBoxV = New EvnoVan.NumericTextBox
        Me.NumTxtBoxH = New EvnoVan.NumericTextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.tbPrintOffSet = New System.Windows.Forms.TabPage
        Me.GroupBox6 = New System.Windows.Forms.GroupBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.gbOffSet = New System.Windows.Forms.GroupBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.Label18 = New System.Windows.Forms.Label
        Me.numoffset = New System.Windows.Forms.NumericUpDown
        Me.Label17 = New System.Windows.Forms.Label
        Me.Label15 = New System.Windows.Forms.Label
        Me.txtPage = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.tpPrintOffSet.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.GroupBox12.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumUpDoCop, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.pcbVer, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pcbHor, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.tbPrintOffSet.SuspendLayout()
        Me.GroupBox6.SuspendLayout()
        Me.gbOffSet.SuspendLayout()
        CType(Me.numoffset, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(247, 317)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(72, 25)
        Me.btnOK.TabIndex = 12
        Me.btnOK.Text = "确定(&O)"
        '
        'btnCancel
        '
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Location = New System.Drawing.Point(343, 317)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(72, 25)
        Me.btnCancel.TabIndex = 13
        Me.btnCancel.Text = "取消(&C)"
        '
        'ckbIsApp
        '
        Me.ckbIsApp.Location = New System.Drawing.Point(8, 254)
        Me.ckbIsApp.Name = "ckbIsApp"
        Me.ckbIsApp.Size = New System.Drawing.Size(208, 24)
        Me.ckbIsApp.TabIndex = 11
        Me.ckbIsApp.Text = "打印偏移应用到所有模板"
        '
        'tpPrintOffSet
        '
        Me.tpPrintOffSet.Controls.Add(Me.TabPage1)
        Me.tpPrintOffSet.Controls.Add(Me.TabPage2)
        Me.tpPrintOffSet.Controls.Add(Me.tbPrintOffSet)
        Me.tpPrintOffSet.Location = New System.Drawing.Point(3, 1)
        Me.tpPrintOffSet.Name = "tpPrintOffSet"
        Me.tpPrintOffSet.SelectedIndex = 0
        Me.tpPrintOffSet.Size = New System.Drawing.Size(416, 310)
        Me.tpPrintOffSet.TabIndex = 7
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.GroupBox12)
        Me.TabPage1.Location = New System.Drawing.Point(4, 21)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(408, 285)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "打印机"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'GroupBox12
        '
        Me.GroupBox12.Controls.Add(Me.GroupBox5)
        Me.GroupBox12.Controls.Add(Me.GroupBox4)
        Me.GroupBox12.Controls.Add(Me.cbxPrinter)
        Me.GroupBox12.Controls.Add(Me.GroupBox1)
        Me.GroupBox12.Controls.Add(Me.ckbDefaultPrint)
        Me.GroupBox12.Controls.Add(Me.Label1)
        Me.GroupBox12.Location = New System.Drawing.Point(8, 12)
        Me.GroupBox12.Name = "GroupBox12"
        Me.GroupBox12.Size = New System.Drawing.Size(392, 270)
        Me.GroupBox12.TabIndex = 6
        Me.GroupBox12.TabStop = False
        Me.GroupBox12.Text = "选择打印机"
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label13)
        Me.GroupBox5.Controls.Add(Me.Label12)
        Me.GroupBox5.Controls.Add(Me.Label11)
        Me.GroupBox5.Controls.Add(Me.NumtxtHeight)
        Me.GroupBox5.Controls.Add(Me.NumtxtWidth)
        Me.GroupBox5.Controls.Add(Me.Label10)
        Me.GroupBox5.Controls.Add(Me.cbxSizeType)
        Me.GroupBox5.Controls.Add(Me.Label9)
        Me.GroupBox5.Location = New System.Drawing.Point(12, 68)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(368, 82)
        Me.GroupBox5.TabIndex = 9
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = "纸张大小"
        '
        'Label13
        '
        Me.Label13.Location = New System.Drawing.Point(257, 48)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(32, 24)
        Me.Label13.TabIndex = 15
        Me.Label13.Text = "厘米"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label12
        '
        Me.Label12.Location = New System.Drawing.Point(111, 48)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(32, 24)
        Me.Label12.TabIndex = 14
        Me.Label12.Text = "厘米"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(152, 48)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(42, 24)
        Me.Label11.TabIndex = 13
        Me.Label11.Text = "高度："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'NumtxtHeight
        '
        Me.NumtxtHeight.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumtxtHeight.Digits = 1
        Me.NumtxtHeight.Enabled = False
        Me.NumtxtHeight.IsNegative = False
        Me.NumtxtHeight.Location = New System.Drawing.Point(200, 48)
        Me.NumtxtHeight.Name = "NumtxtHeight"
        Me.NumtxtHeight.Size = New System.Drawing.Size(52, 21)
        Me.NumtxtHeight.TabIndex = 5
        Me.NumtxtHeight.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumtxtWidth
        '
        Me.NumtxtWidth.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumtxtWidth.Digits = 1
        Me.NumtxtWidth.Enabled = False
        Me.NumtxtWidth.IsNegative = False
        Me.NumtxtWidth.Location = New System.Drawing.Point(55, 48)
        Me.NumtxtWidth.Name = "NumtxtWidth"
        Me.NumtxtWidth.Size = New System.Drawing.Size(52, 21)
        Me.NumtxtWidth.TabIndex = 4
        Me.NumtxtWidth.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label10
        '
        Me.Label10.Location = New System.Drawing.Point(6, 47)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(42, 24)
        Me.Label10.TabIndex = 10
        Me.Label10.Text = "宽度："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'cbxSizeType
        '
        Me.cbxSizeType.BackColor = System.Drawing.Color.White
        Me.cbxSizeType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxSizeType.Location = New System.Drawing.Point(55, 20)
        Me.cbxSizeType.Name = "cbxSizeType"
        Me.cbxSizeType.Size = New System.Drawing.Size(161, 20)
        Me.cbxSizeType.TabIndex = 3
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(6, 17)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(42, 24)
        Me.Label9.TabIndex = 8
        Me.Label9.Text = "型号："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.PictureBox2)
        Me.GroupBox4.Controls.Add(Me.NumUpDoCop)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.ControlText
        Me.GroupBox4.Location = New System.Drawing.Point(243, 156)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(137, 108)
        Me.GroupBox4.TabIndex = 7
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "份数"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(6, 22)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(59, 12)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "份数(&C)："
        '
        'PictureBox2
        '
        Me.PictureBox2.Image = CType(resources.GetObject("PictureBox2.Image"), System.Drawing.Image)
        Me.PictureBox2.Location = New System.Drawing.Point(8, 47)
        Me.PictureBox2.Name = "PictureBox2"
        Me.PictureBox2.Size = New System.Drawing.Size(116, 57)
        Me.PictureBox2.TabIndex = 3
        Me.PictureBox2.TabStop = False
        '
        'NumUpDoCop
        '
        Me.NumUpDoCop.Location = New System.Drawing.Point(71, 20)
        Me.NumUpDoCop.Maximum = New Decimal(New Integer() {999, 0, 0, 0})
        Me.NumUpDoCop.Minimum = New Decimal(New Integer() {1, 0, 0, 0})
        Me.NumUpDoCop.Name = "NumUpDoCop"
        Me.NumUpDoCop.Size = New System.Drawing.Size(53, 21)
        Me.NumUpDoCop.TabIndex = 8
        Me.NumUpDoCop.Value = New Decimal(New Integer() {1, 0, 0, 0})
        '
        'cbxPrinter
        '
        Me.cbxPrinter.BackColor = System.Drawing.Color.White
        Me.cbxPrinter.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbxPrinter.Location = New System.Drawing.Point(12, 44)
        Me.cbxPrinter.Name = "cbxPrinter"
        Me.cbxPrinter.Size = New System.Drawing.Size(368, 20)
        Me.cbxPrinter.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.rdbHor)
        Me.GroupBox1.Controls.Add(Me.pcbVer)
        Me.GroupBox1.Controls.Add(Me.rdbVer)
        Me.GroupBox1.Controls.Add(Me.pcbHor)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 156)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(225, 108)
        Me.GroupBox1.TabIndex = 2
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "方向"
        '
        'rdbHor
        '
        Me.rdbHor.Checked = True
        Me.rdbHor.Location = New System.Drawing.Point(16, 20)
        Me.rdbHor.Name = "rdbHor"
        Me.rdbHor.Size = New System.Drawing.Size(80, 24)
        Me.rdbHor.TabIndex = 7
        Me.rdbHor.TabStop = True
        Me.rdbHor.Text = "横向进纸"
        '
        'pcbVer
        '
        Me.pcbVer.Image = CType(resources.GetObject("pcbVer.Image"), System.Drawing.Image)
        Me.pcbVer.Location = New System.Drawing.Point(134, 10)
        Me.pcbVer.Name = "pcbVer"
        Me.pcbVer.Size = New System.Drawing.Size(66, 92)
        Me.pcbVer.TabIndex = 5
        Me.pcbVer.TabStop = False
        '
        'rdbVer
        '
        Me.rdbVer.Location = New System.Drawing.Point(16, 50)
        Me.rdbVer.Name = "rdbVer"
        Me.rdbVer.Size = New System.Drawing.Size(72, 24)
        Me.rdbVer.TabIndex = 6
        Me.rdbVer.Text = "纵向进纸"
        '
        'pcbHor
        '
        Me.pcbHor.Image = CType(resources.GetObject("pcbHor.Image"), System.Drawing.Image)
        Me.pcbHor.Location = New System.Drawing.Point(110, 18)
        Me.pcbHor.Name = "pcbHor"
        Me.pcbHor.Size = New System.Drawing.Size(106, 76)
        Me.pcbHor.TabIndex = 4
        Me.pcbHor.TabStop = False
        '
        'ckbDefaultPrint
        '
        Me.ckbDefaultPrint.Location = New System.Drawing.Point(274, 17)
        Me.ckbDefaultPrint.Name = "ckbDefaultPrint"
        Me.ckbDefaultPrint.Size = New System.Drawing.Size(112, 24)
        Me.ckbDefaultPrint.TabIndex = 1
        Me.ckbDefaultPrint.Text = "使用默认打印机"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(10, 17)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 24)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "打印机名称："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Controls.Add(Me.ckbIsApp)
        Me.TabPage2.Controls.Add(Me.GroupBox2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 21)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(408, 285)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "模板偏移"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Location = New System.Drawing.Point(8, 184)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(392, 64)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(8, 16)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(376, 16)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "说明：水平(X)值为正时，内容向右移动，为负时，内容向左移动。"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(8, 40)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(376, 16)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "      垂直(Y)值为正时，内容向下移动，为负时，内容向上移动。"
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.lblMivolix)
        Me.GroupBox2.Controls.Add(Me.NumTxtBoxV)
        Me.GroupBox2.Controls.Add(Me.NumTxtBoxH)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.PictureBox1)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label2)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Location = New System.Drawing.Point(8, 15)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(392, 163)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "模板水平垂直偏移"
        '
        'lblMivolix
        '
        Me.lblMivolix.AutoSize = True
        Me.lblMivolix.ForeColor = System.Drawing.Color.Red
        Me.lblMivolix.Location = New System.Drawing.Point(15, 110)
        Me.lblMivolix.Name = "lblMivolix"
        Me.lblMivolix.Size = New System.Drawing.Size(53, 12)
        Me.lblMivolix.TabIndex = 11
        Me.lblMivolix.Text = "建议偏移"
        Me.lblMivolix.Visible = False
        '
        'NumTxtBoxV
        '
        Me.NumTxtBoxV.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumTxtBoxV.Digits = 1
        Me.NumTxtBoxV.IsNegative = True
        Me.NumTxtBoxV.Location = New System.Drawing.Point(98, 57)
        Me.NumTxtBoxV.Name = "NumTxtBoxV"
        Me.NumTxtBoxV.Size = New System.Drawing.Size(64, 21)
        Me.NumTxtBoxV.TabIndex = 10
        Me.NumTxtBoxV.Text = "0.00"
        Me.NumTxtBoxV.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'NumTxtBoxH
        '
        Me.NumTxtBoxH.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumTxtBoxH.Digits = 1
        Me.NumTxtBoxH.IsNegative = True
        Me.NumTxtBoxH.Location = New System.Drawing.Point(98, 28)
        Me.NumTxtBoxH.Name = "NumTxtBoxH"
        Me.NumTxtBoxH.Size = New System.Drawing.Size(64, 21)
        Me.NumTxtBoxH.TabIndex = 9
        Me.NumTxtBoxH.Text = "0.00"
        Me.NumTxtBoxH.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(182, 24)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(56, 16)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "示意图："
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(181, 45)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(200, 108)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(10, 85)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(128, 16)
        Me.Label4.TabIndex = 1
        Me.Label4.Text = "偏移设置单位：毫米"
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(10, 33)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(88, 16)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "水平方向(X)："
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(10, 61)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(88, 16)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "垂直方向(Y)："
        '
        'tbPrintOffSet
        '
        Me.tbPrintOffSet.Controls.Add(Me.GroupBox6)
        Me.tbPrintOffSet.Controls.Add(Me.gbOffSet)
        Me.tbPrintOffSet.Location = New System.Drawing.Point(4, 21)
        Me.tbPrintOffSet.Name = "tbPrintOffSet"
        Me.tbPrintOffSet.Padding = New System.Windows.Forms.Padding(3)
        Me.tbPrintOffSet.Size = New System.Drawing.Size(408, 285)
        Me.tbPrintOffSet.TabIndex = 2
        Me.tbPrintOffSet.Text = "走纸偏移"
        Me.tbPrintOffSet.UseVisualStyleBackColor = True
        '
        'GroupBox6
        '
        Me.GroupBox6.Controls.Add(Me.Label16)
        Me.GroupBox6.Location = New System.Drawing.Point(13, 207)
        Me.GroupBox6.Name = "GroupBox6"
        Me.GroupBox6.Size = New System.Drawing.Size(384, 63)
        Me.GroupBox6.TabIndex = 1
        Me.GroupBox6.TabStop = False
        '
        'Label16
        '
        Me.Label16.Location = New System.Drawing.Point(17, 17)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(361, 35)
        Me.Label16.TabIndex = 0
        Me.Label16.Text = "说明：不同纸张不同打印机可能有不同的调整值。这与打印机走纸精度与纸张的高度精度有关。走纸调整对非针式打印机无效。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
        '
        'gbOffSet
        '
        Me.gbOffSet.Controls.Add(Me.Label19)
        Me.gbOffSet.Controls.Add(Me.Label18)
        Me.gbOffSet.Controls.Add(Me.numoffset)
        Me.gbOffSet.Controls.Add(Me.Label17)
        Me.gbOffSet.Controls.Add(Me.Label15)
        Me.gbOffSet.Controls.Add(Me.txtPage)
        Me.gbOffSet.Controls.Add(Me.Label14)
        Me.gbOffSet.Location = New System.Drawing.Point(13, 7)
        Me.gbOffSet.Name = "gbOffSet"
        Me.gbOffSet.Size = New System.Drawing.Size(385, 194)
        Me.gbOffSet.TabIndex = 0
        Me.gbOffSet.TabStop = False
        Me.gbOffSet.Text = "针式打印机连打走纸偏差"
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Location = New System.Drawing.Point(14, 141)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(353, 24)
        Me.Label19.TabIndex = 6
        Me.Label19.Text = "输入值为正数时打印内容向上移动，为负数时打印内容向下移动。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "0为正常走纸。"
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Location = New System.Drawing.Point(140, 98)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(47, 12)
        Me.Label18.TabIndex = 5
        Me.Label18.Text = "个0.1mm"
        '
        'numoffset
        '
        Me.numoffset.Location = New System.Drawing.Point(60, 96)
        Me.numoffset.Maximum = New Decimal(New Integer() {200, 0, 0, 0})
        Me.numoffset.Minimum = New Decimal(New Integer() {200, 0, 0, -2147483648})
        Me.numoffset.Name = "numoffset"
        Me.numoffset.Size = New System.Drawing.Size(75, 21)
        Me.numoffset.TabIndex = 4
        Me.numoffset.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Location = New System.Drawing.Point(23, 98)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(29, 12)
        Me.Label17.TabIndex = 3
        Me.Label17.Text = "调整"
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Location = New System.Drawing.Point(140, 55)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(17, 12)
        Me.Label15.TabIndex = 2
        Me.Label15.Text = "页"
        '
        'txtPage
        '
        Me.txtPage.Location = New System.Drawing.Point(59, 51)
        Me.txtPage.MaxLength = 2
        Me.txtPage.Name = "txtPage"
        Me.txtPage.Size = New System.Drawing.Size(74, 21)
        Me.txtPage.TabIndex = 1
        Me.txtPage.Text = "0"
        Me.txtPage.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Location = New System.Drawing.Point(35, 55)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(17, 12)
        Me.Label14.TabIndex = 0
        Me.Label14.Text = "每"
        '
        'PrintSet
        '
        Me.AcceptButton = Me.btnOK
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.Control
        Me.ClientSize = New System.Drawing.Size(423, 348)
        Me.Controls.Add(Me.tpPrintOffSet)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "PrintSet"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "打印设置"
        Me.tpPrintOffSet.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.GroupBox12.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        CType(Me.PictureBox2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumUpDoCop, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        CType(Me.pcbVer, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pcbHor, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.tbPrintOffSet.ResumeLayout(False)
        Me.GroupBox6.ResumeLayout(False)
        Me.gbOffSet.ResumeLayout(False)
        Me.gbOffSet.PerformLayout()
        CType(Me.numoffset, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents ckbIsApp As System.Windows.Forms.CheckBox
    Friend WithEvents tpPrintOffSet As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox12 As System.Windows.Forms.GroupBox
    Friend WithEvents pcbVer As System.Windows.Forms.PictureBox
    Friend WithEvents pcbHor As System.Windows.Forms.PictureBox
    Friend WithEvents cbxPrinter As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents rdbHor As System.Windows.Forms.RadioButton
    Friend WithEvents rdbVer As System.Windows.Forms.RadioButton
    Friend WithEvents ckbDefaultPrint As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents PictureBox2 As System.Windows.Forms.PictureBox
    Friend WithEvents NumUpDoCop As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents NumtxtHeight As EvnoVan.NumericTextBox
    Friend WithEvents NumtxtWidth As EvnoVan.NumericTextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents cbxSizeType As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents NumTxtBoxH As EvnoVan.NumericTextBox
    Friend WithEvents NumTxtBoxV As EvnoVan.NumericTextBox
    Friend WithEvents lblMivolix As System.Windows.Forms.Label
    Friend WithEvents tbPrintOffSet As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox6 As System.Windows.Forms.GroupBox
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents gbOffSet As System.Windows.Forms.GroupBox
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents numoffset As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents txtPage As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
End Class
