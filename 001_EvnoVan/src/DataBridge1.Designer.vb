Partial Class DataBridge1
    Inherits System.Windows.Forms.Form

    'NOTE: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.gpbDataBase = New System.Windows.Forms.GroupBox
        Me.gbOracle = New System.Windows.Forms.GroupBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.cmbTableO = New System.Windows.Forms.ComboBox
        Me.labpw = New System.Windows.Forms.Label
        Me.txtPasswordO = New System.Windows.Forms.TextBox
        Me.labUs = New System.Windows.Forms.Label
        Me.txtUserO = New System.Windows.Forms.TextBox
        Me.labSer = New System.Windows.Forms.Label
        Me.txtDataName = New System.Windows.Forms.TextBox
        Me.txtServerO = New System.Windows.Forms.TextBox
        Me.LabDBNa = New System.Windows.Forms.Label
        Me.Labport = New System.Windows.Forms.Label
        Me.txtPort = New System.Windows.Forms.TextBox
        Me.gbAccess = New System.Windows.Forms.GroupBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.cmbTableA = New System.Windows.Forms.ComboBox
        Me.btnA = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.txtUserA = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.txtPasswordA = New System.Windows.Forms.TextBox
        Me.btnPathA = New System.Windows.Forms.Button
        Me.Label4 = New System.Windows.Forms.Label
        Me.txtPathA = New System.Windows.Forms.TextBox
        Me.gbSQLSev = New System.Windows.Forms.GroupBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.cmbTableS = New System.Windows.Forms.ComboBox
        Me.txtServerS = New System.Windows.Forms.TextBox
        Me.cmbDataBase = New System.Windows.Forms.ComboBox
        Me.btnR = New System.Windows.Forms.Button
        Me.Label10 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Radwindows = New System.Windows.Forms.RadioButton
        Me.Radsqlserver = New System.Windows.Forms.RadioButton
        Me.Label7 = New System.Windows.Forms.Label
        Me.txtPassWordS = New System.Windows.Forms.TextBox
        Me.labPad = New System.Windows.Forms.Label
        Me.txtUserS = New System.Windows.Forms.TextBox
        Me.labUsr = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.cmbDataBaseType = New System.Windows.Forms.ComboBox
        Me.gbExcel = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.cmbTableE = New System.Windows.Forms.ComboBox
        Me.btnPathE = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtPathE = New System.Windows.Forms.TextBox
        Me.tsb = New System.Windows.Forms.ToolStrip
        Me.tsbConnection = New System.Windows.Forms.ToolStripButton
        Me.tsbView = New System.Windows.Forms.ToolStripDropDownButton
        Me.tsMItemKDSQL = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV1 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV2 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV3 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV7 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV4 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV5 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsMItemV6 = New System.Windows.Forms.ToolStripMenuItem
        Me.tsEASPay = New System.Windows.Forms.ToolStripMenuItem
        Me.tsbSelAll = New System.Windows.Forms.ToolStripButton
        Me.tsbDelAll = New System.Windows.Forms.ToolStripButton
        Me.tssline = New System.Windows.Forms.ToolStripSeparator
        Me.tsFilter = New System.Windows.Forms.ToolStripButton
        Me.tsRefresh = New System.Windows.Forms.ToolStripButton
        Me.tsEdit = New System.Windows.Forms.ToolStripButton
        Me.tssline2 = New System.Windows.Forms.ToolStripSeparator
        Me.tsImport = New System.Windows.Forms.ToolStripButton
        Me.tsExcel = New System.Windows.Forms.ToolStripButton
        Me.tssline1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbPrintSet = New System.Windows.Forms.ToolStripButton
        Me.tsbPrintView = New System.Windows.Forms.ToolStripButton
        Me.tsbPrint = New System.Windows.Forms.ToolStripButton
        Me.btnCancel = New System.Windows.Forms.Button
        Me.btnNext = New System.Windows.Forms.Button
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.btnBack = New System.Windows.Forms.Button
        Me.gpbFieldMap = New System.Windows.Forms.GroupBox
        Me.dgFieldMap = New System.Windows.Forms.DataGridView
        Me.FieldTo = New System.Windows.Forms.DataGridViewComboBoxColumn
        Me.gpbData = New System.Windows.Forms.GroupBox
        Me.dgData = New System.Windows.Forms.DataGrid
        Me.btnOK = New System.Windows.Forms.Button
        Me.btnNext1 = New System.Windows.Forms.Button
        Me.btnBack1 = New System.Windows.Forms.Button
        Me.gpbDataBase.SuspendLayout()
        Me.gbOracle.SuspendLayout()
        Me.gbAccess.SuspendLayout()
        Me.gbSQLSev.SuspendLayout()
        Me.gbExcel.SuspendLayout()
        Me.tsb.SuspendLayout()
        Me.gpbFieldMap.SuspendLayout()
        CType(Me.dgFieldMap, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gpbData.SuspendLayout()
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'gpbDataBase
        '
        Me.gpbDataBase.Controls.Add(Me.gbOracle)
        Me.gpbDataBase.Controls.Add(Me.gbAccess)
        Me.gpbDataBase.Controls.Add(Me.gbSQLSev)
        Me.gpbDataBase.Controls.Add(Me.Label1)
        Me.gpbDataBase.Controls.Add(Me.cmbDataBaseType)
        Me.gpbDataBase.Controls.Add(Me.gbExcel)
        Me.gpbDataBase.Location = New System.Drawing.Point(8, 38)
        Me.gpbDataBase.Name = "gpbDataBase"
        Me.gpbDataBase.Size = New System.Drawing.Size(421, 270)
        Me.gpbDataBase.TabIndex = 0
        Me.gpbDataBase.TabStop = False
        Me.gpbDataBase.Text = "配置数据源"
        '
        'gbOracle
        '
        Me.gbOracle.Controls.Add(Me.Label9)
        Me.gbOracle.Controls.Add(Me.cmbTableO)
        Me.gbOracle.Controls.Add(Me.labpw)
        Me.gbOracle.Controls.Add(Me.txtPasswordO)
        Me.gbOracle.Controls.Add(Me.labUs)
        Me.gbOracle.Controls.Add(Me.txtUserO)
        Me.gbOracle.Controls.Add(Me.labSer)
        Me.gbOracle.Controls.Add(Me.txtDataName)
        Me.gbOracle.Controls.Add(Me.txtServerO)
        Me.gbOracle.Controls.Add(Me.LabDBNa)
        Me.gbOracle.Controls.Add(Me.Labport)
        Me.gbOracle.Controls.Add(Me.txtPort)
        Me.gbOracle.Location = New System.Drawing.Point(21, 46)
        Me.gbOracle.Name = "gbOracle"
        Me.gbOracle.Size = New System.Drawing.Size(280, 198)
        Me.gbOracle.TabIndex = 14
        Me.gbOracle.TabStop = False
        '
        'Label9
        '
        Me.Label9.Location = New System.Drawing.Point(27, 173)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(68, 12)
        Me.Label9.TabIndex = 22
        Me.Label9.Text = "数据表："
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbTableO
        '
        Me.cmbTableO.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableO.Location = New System.Drawing.Point(101, 169)
        Me.cmbTableO.Name = "cmbTableO"
        Me.cmbTableO.Size = New System.Drawing.Size(142, 20)
        Me.cmbTableO.TabIndex = 23
        '
        'labpw
        '
        Me.labpw.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.labpw.Location = New System.Drawing.Point(40, 143)
        Me.labpw.Name = "labpw"
        Me.labpw.Size = New System.Drawing.Size(55, 23)
        Me.labpw.TabIndex = 21
        Me.labpw.Text = "密码："
        Me.labpw.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPasswordO
        '
        Me.txtPasswordO.BackColor = System.Drawing.Color.White
        Me.txtPasswordO.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtPasswordO.Location = New System.Drawing.Point(101, 139)
        Me.txtPasswordO.Name = "txtPasswordO"
        Me.txtPasswordO.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordO.Size = New System.Drawing.Size(142, 21)
        Me.txtPasswordO.TabIndex = 16
        '
        'labUs
        '
        Me.labUs.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.labUs.Location = New System.Drawing.Point(38, 112)
        Me.labUs.Name = "labUs"
        Me.labUs.Size = New System.Drawing.Size(57, 23)
        Me.labUs.TabIndex = 20
        Me.labUs.Text = "用户名："
        Me.labUs.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserO
        '
        Me.txtUserO.BackColor = System.Drawing.Color.White
        Me.txtUserO.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtUserO.Location = New System.Drawing.Point(101, 109)
        Me.txtUserO.Name = "txtUserO"
        Me.txtUserO.Size = New System.Drawing.Size(142, 21)
        Me.txtUserO.TabIndex = 15
        '
        'labSer
        '
        Me.labSer.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.labSer.Location = New System.Drawing.Point(16, 17)
        Me.labSer.Name = "labSer"
        Me.labSer.Size = New System.Drawing.Size(79, 23)
        Me.labSer.TabIndex = 17
        Me.labSer.Text = "服务器地址："
        Me.labSer.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtDataName
        '
        Me.txtDataName.BackColor = System.Drawing.Color.White
        Me.txtDataName.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtDataName.Location = New System.Drawing.Point(101, 79)
        Me.txtDataName.Name = "txtDataName"
        Me.txtDataName.Size = New System.Drawing.Size(142, 21)
        Me.txtDataName.TabIndex = 14
        '
        'txtServerO
        '
        Me.txtServerO.BackColor = System.Drawing.Color.White
        Me.txtServerO.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtServerO.Location = New System.Drawing.Point(101, 19)
        Me.txtServerO.Name = "txtServerO"
        Me.txtServerO.Size = New System.Drawing.Size(142, 21)
        Me.txtServerO.TabIndex = 12
        '
        'LabDBNa
        '
        Me.LabDBNa.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.LabDBNa.Location = New System.Drawing.Point(16, 81)
        Me.LabDBNa.Name = "LabDBNa"
        Me.LabDBNa.Size = New System.Drawing.Size(79, 23)
        Me.LabDBNa.TabIndex = 19
        Me.LabDBNa.Text = "数据库名称："
        Me.LabDBNa.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Labport
        '
        Me.Labport.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Labport.Location = New System.Drawing.Point(25, 50)
        Me.Labport.Name = "Labport"
        Me.Labport.Size = New System.Drawing.Size(70, 23)
        Me.Labport.TabIndex = 18
        Me.Labport.Text = "监听端口："
        Me.Labport.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtPort
        '
        Me.txtPort.BackColor = System.Drawing.Color.White
        Me.txtPort.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtPort.Location = New System.Drawing.Point(101, 49)
        Me.txtPort.Name = "txtPort"
        Me.txtPort.Size = New System.Drawing.Size(142, 21)
        Me.txtPort.TabIndex = 13
        Me.txtPort.Text = "1521"
        '
        'gbAccess
        '
        Me.gbAccess.Controls.Add(Me.Label8)
        Me.gbAccess.Controls.Add(Me.cmbTableA)
        Me.gbAccess.Controls.Add(Me.btnA)
        Me.gbAccess.Controls.Add(Me.Label5)
        Me.gbAccess.Controls.Add(Me.txtUserA)
        Me.gbAccess.Controls.Add(Me.Label6)
        Me.gbAccess.Controls.Add(Me.txtPasswordA)
        Me.gbAccess.Controls.Add(Me.btnPathA)
        Me.gbAccess.Controls.Add(Me.Label4)
        Me.gbAccess.Controls.Add(Me.txtPathA)
        Me.gbAccess.Location = New System.Drawing.Point(21, 62)
        Me.gbAccess.Name = "gbAccess"
        Me.gbAccess.Size = New System.Drawing.Size(393, 124)
        Me.gbAccess.TabIndex = 12
        Me.gbAccess.TabStop = False
        '
        'Label8
        '
        Me.Label8.Location = New System.Drawing.Point(14, 97)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(68, 12)
        Me.Label8.TabIndex = 19
        Me.Label8.Text = "数据表："
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbTableA
        '
        Me.cmbTableA.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableA.Location = New System.Drawing.Point(88, 94)
        Me.cmbTableA.Name = "cmbTableA"
        Me.cmbTableA.Size = New System.Drawing.Size(148, 20)
        Me.cmbTableA.TabIndex = 20
        '
        'btnA
        '
        Me.btnA.Location = New System.Drawing.Point(242, 66)
        Me.btnA.Name = "btnA"
        Me.btnA.Size = New System.Drawing.Size(59, 23)
        Me.btnA.TabIndex = 18
        Me.btnA.Text = "高级(&A)"
        Me.btnA.UseVisualStyleBackColor = True
        '
        'Label5
        '
        Me.Label5.Location = New System.Drawing.Point(14, 43)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(68, 12)
        Me.Label5.TabIndex = 14
        Me.Label5.Text = "用户名："
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtUserA
        '
        Me.txtUserA.BackColor = System.Drawing.Color.White
        Me.txtUserA.Location = New System.Drawing.Point(88, 40)
        Me.txtUserA.Name = "txtUserA"
        Me.txtUserA.Size = New System.Drawing.Size(148, 21)
        Me.txtUserA.TabIndex = 15
        '
        'Label6
        '
        Me.Label6.Location = New System.Drawing.Point(14, 70)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(68, 12)
        Me.Label6.TabIndex = 16
        Me.Label6.Text = "密码："
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPasswordA
        '
        Me.txtPasswordA.BackColor = System.Drawing.Color.White
        Me.txtPasswordA.Location = New System.Drawing.Point(88, 67)
        Me.txtPasswordA.Name = "txtPasswordA"
        Me.txtPasswordA.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPasswordA.Size = New System.Drawing.Size(148, 21)
        Me.txtPasswordA.TabIndex = 17
        '
        'btnPathA
        '
        Me.btnPathA.Location = New System.Drawing.Point(351, 13)
        Me.btnPathA.Name = "btnPathA"
        Me.btnPathA.Size = New System.Drawing.Size(31, 22)
        Me.btnPathA.TabIndex = 13
        Me.btnPathA.Text = "..."
        Me.btnPathA.UseVisualStyleBackColor = True
        '
        'Label4
        '
        Me.Label4.Location = New System.Drawing.Point(14, 17)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 12)
        Me.Label4.TabIndex = 12
        Me.Label4.Text = "文件名："
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPathA
        '
        Me.txtPathA.BackColor = System.Drawing.Color.White
        Me.txtPathA.Location = New System.Drawing.Point(88, 13)
        Me.txtPathA.Name = "txtPathA"
        Me.txtPathA.Size = New System.Drawing.Size(262, 21)
        Me.txtPathA.TabIndex = 11
        '
        'gbSQLSev
        '
        Me.gbSQLSev.Controls.Add(Me.Label11)
        Me.gbSQLSev.Controls.Add(Me.cmbTableS)
        Me.gbSQLSev.Controls.Add(Me.txtServerS)
        Me.gbSQLSev.Controls.Add(Me.cmbDataBase)
        Me.gbSQLSev.Controls.Add(Me.btnR)
        Me.gbSQLSev.Controls.Add(Me.Label10)
        Me.gbSQLSev.Controls.Add(Me.GroupBox5)
        Me.gbSQLSev.Controls.Add(Me.Radwindows)
        Me.gbSQLSev.Controls.Add(Me.Radsqlserver)
        Me.gbSQLSev.Controls.Add(Me.Label7)
        Me.gbSQLSev.Controls.Add(Me.txtPassWordS)
        Me.gbSQLSev.Controls.Add(Me.labPad)
        Me.gbSQLSev.Controls.Add(Me.txtUserS)
        Me.gbSQLSev.Controls.Add(Me.labUsr)
        Me.gbSQLSev.Location = New System.Drawing.Point(21, 48)
        Me.gbSQLSev.Name = "gbSQLSev"
        Me.gbSQLSev.Size = New System.Drawing.Size(293, 213)
        Me.gbSQLSev.TabIndex = 13
        Me.gbSQLSev.TabStop = False
        '
        'Label11
        '
        Me.Label11.Location = New System.Drawing.Point(18, 184)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(68, 18)
        Me.Label11.TabIndex = 59
        Me.Label11.Text = "数据表："
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'cmbTableS
        '
        Me.cmbTableS.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableS.Location = New System.Drawing.Point(86, 183)
        Me.cmbTableS.Name = "cmbTableS"
        Me.cmbTableS.Size = New System.Drawing.Size(148, 20)
        Me.cmbTableS.TabIndex = 60
        '
        'txtServerS
        '
        Me.txtServerS.BackColor = System.Drawing.Color.White
        Me.txtServerS.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.txtServerS.Location = New System.Drawing.Point(92, 14)
        Me.txtServerS.Name = "txtServerS"
        Me.txtServerS.Size = New System.Drawing.Size(142, 21)
        Me.txtServerS.TabIndex = 58
        Me.txtServerS.Text = "(local)"
        '
        'cmbDataBase
        '
        Me.cmbDataBase.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataBase.Location = New System.Drawing.Point(86, 158)
        Me.cmbDataBase.Name = "cmbDataBase"
        Me.cmbDataBase.Size = New System.Drawing.Size(148, 20)
        Me.cmbDataBase.TabIndex = 57
        '
        'btnR
        '
        Me.btnR.Location = New System.Drawing.Point(236, 157)
        Me.btnR.Name = "btnR"
        Me.btnR.Size = New System.Drawing.Size(46, 23)
        Me.btnR.TabIndex = 56
        Me.btnR.Text = "刷新"
        Me.btnR.UseVisualStyleBackColor = True
        '
        'Label10
        '
        Me.Label10.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Label10.Location = New System.Drawing.Point(6, 160)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(80, 18)
        Me.Label10.TabIndex = 55
        Me.Label10.Text = "数据库名称："
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'GroupBox5
        '
        Me.GroupBox5.Location = New System.Drawing.Point(8, 45)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(273, 2)
        Me.GroupBox5.TabIndex = 53
        Me.GroupBox5.TabStop = False
        '
        'Radwindows
        '
        Me.Radwindows.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Radwindows.Location = New System.Drawing.Point(33, 54)
        Me.Radwindows.Name = "Radwindows"
        Me.Radwindows.Size = New System.Drawing.Size(158, 18)
        Me.Radwindows.TabIndex = 5
        Me.Radwindows.Text = "Windows身份验证：(&W)"
        '
        'Radsqlserver
        '
        Me.Radsqlserver.Checked = True
        Me.Radsqlserver.Font = New System.Drawing.Font("宋体", 9.0!)
        Me.Radsqlserver.Location = New System.Drawing.Point(33, 81)
        Me.Radsqlserver.Name = "Radsqlserver"
        Me.Radsqlserver.Size = New System.Drawing.Size(174, 17)
        Me.Radsqlserver.TabIndex = 6
        Me.Radsqlserver.TabStop = True
        Me.Radsqlserver.Text = "SQL Server身份验证：(&Q)"
        '
        'Label7
        '
        Me.Label7.Location = New System.Drawing.Point(14, 18)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(81, 12)
        Me.Label7.TabIndex = 3
        Me.Label7.Text = "数据服务器："
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPassWordS
        '
        Me.txtPassWordS.BackColor = System.Drawing.Color.White
        Me.txtPassWordS.Location = New System.Drawing.Point(86, 132)
        Me.txtPassWordS.Name = "txtPassWordS"
        Me.txtPassWordS.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassWordS.Size = New System.Drawing.Size(148, 21)
        Me.txtPassWordS.TabIndex = 8
        '
        'labPad
        '
        Me.labPad.Location = New System.Drawing.Point(18, 135)
        Me.labPad.Name = "labPad"
        Me.labPad.Size = New System.Drawing.Size(68, 18)
        Me.labPad.TabIndex = 7
        Me.labPad.Text = "密码："
        Me.labPad.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtUserS
        '
        Me.txtUserS.BackColor = System.Drawing.Color.White
        Me.txtUserS.Location = New System.Drawing.Point(86, 106)
        Me.txtUserS.Name = "txtUserS"
        Me.txtUserS.Size = New System.Drawing.Size(148, 21)
        Me.txtUserS.TabIndex = 6
        '
        'labUsr
        '
        Me.labUsr.Location = New System.Drawing.Point(18, 107)
        Me.labUsr.Name = "labUsr"
        Me.labUsr.Size = New System.Drawing.Size(68, 18)
        Me.labUsr.TabIndex = 5
        Me.labUsr.Text = "用户名："
        Me.labUsr.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(19, 23)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(68, 12)
        Me.Label1.TabIndex = 17
        Me.Label1.Text = "数据类型："
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbDataBaseType
        '
        Me.cmbDataBaseType.BackColor = System.Drawing.Color.White
        Me.cmbDataBaseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbDataBaseType.Items.AddRange(New Object() {"Excel", "Access", "SQL Server", "Oracle"})
        Me.cmbDataBaseType.Location = New System.Drawing.Point(93, 20)
        Me.cmbDataBaseType.Name = "cmbDataBaseType"
        Me.cmbDataBaseType.Size = New System.Drawing.Size(173, 20)
        Me.cmbDataBaseType.TabIndex = 2
        '
        'gbExcel
        '
        Me.gbExcel.Controls.Add(Me.Label2)
        Me.gbExcel.Controls.Add(Me.cmbTableE)
        Me.gbExcel.Controls.Add(Me.btnPathE)
        Me.gbExcel.Controls.Add(Me.Label3)
        Me.gbExcel.Controls.Add(Me.txtPathE)
        Me.gbExcel.Location = New System.Drawing.Point(21, 71)
        Me.gbExcel.Name = "gbExcel"
        Me.gbExcel.Size = New System.Drawing.Size(393, 79)
        Me.gbExcel.TabIndex = 11
        Me.gbExcel.TabStop = False
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(14, 56)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(68, 12)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "数据表："
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'cmbTableE
        '
        Me.cmbTableE.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cmbTableE.Location = New System.Drawing.Point(88, 53)
        Me.cmbTableE.Name = "cmbTableE"
        Me.cmbTableE.Size = New System.Drawing.Size(155, 20)
        Me.cmbTableE.TabIndex = 1
        '
        'btnPathE
        '
        Me.btnPathE.Location = New System.Drawing.Point(351, 22)
        Me.btnPathE.Name = "btnPathE"
        Me.btnPathE.Size = New System.Drawing.Size(31, 22)
        Me.btnPathE.TabIndex = 13
        Me.btnPathE.Text = "..."
        Me.btnPathE.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.Location = New System.Drawing.Point(14, 25)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(68, 12)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "文件名："
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
        '
        'txtPathE
        '
        Me.txtPathE.BackColor = System.Drawing.Color.White
        Me.txtPathE.Location = New System.Drawing.Point(88, 22)
        Me.txtPathE.Name = "txtPathE"
        Me.txtPathE.Size = New System.Drawing.Size(262, 21)
        Me.txtPathE.TabIndex = 11
        '
        'tsb
        '
        Me.tsb.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsbConnection, Me.tsbView, Me.tsbSelAll, Me.tsbDelAll, Me.tssline, Me.tsFilter, Me.tsRefresh, Me.tsEdit, Me.tssline2, Me.tsImport, Me.tsExcel, Me.tssline1, Me.tsbPrintSet, Me.tsbPrintView, Me.tsbPrint})
        Me.tsb.Location = New System.Drawing.Point(0, 0)
        Me.tsb.Name = "tsb"
        Me.tsb.Size = New System.Drawing.Size(437, 35)
        Me.tsb.TabIndex = 1
        '
        'tsbConnection
        '
        Me.tsbConnection.Image = My.Resources.Resources.tbtn_synchronization
        Me.tsbConnection.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbConnection.Name = "tsbConnection"
        Me.tsbConnection.Size = New System.Drawing.Size(73, 32)
        Me.tsbConnection.Text = "测试连接"
        '
        'tsbView
        '
        Me.tsbView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMItemKDSQL, Me.tsEASPay})
        Me.tsbView.Image = My.Resources.Resources.tbtn_syncpurview
        Me.tsbView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbView.Name = "tsbView"
        Me.tsbView.Size = New System.Drawing.Size(82, 32)
        Me.tsbView.Text = "创建视图"
        '
        'tsMItemKDSQL
        '
        Me.tsMItemKDSQL.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsMItemV1, Me.tsMItemV2, Me.tsMItemV3, Me.tsMItemV7, Me.tsMItemV4, Me.tsMItemV5, Me.tsMItemV6})
        Me.tsMItemKDSQL.Image = My.Resources.Resources.tbtn_unchainfuse
        Me.tsMItemKDSQL.Name = "tsMItemKDSQL"
        Me.tsMItemKDSQL.Size = New System.Drawing.Size(148, 22)
        Me.tsMItemKDSQL.Text = "金蝶K3、KIS"
        '
        'tsMItemV1
        '
        Me.tsMItemV1.Name = "tsMItemV1"
        Me.tsMItemV1.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV1.Text = "支票"
        '
        'tsMItemV2
        '
        Me.tsMItemV2.Name = "tsMItemV2"
        Me.tsMItemV2.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV2.Text = "电汇凭证"
        '
        'tsMItemV3
        '
        Me.tsMItemV3.Name = "tsMItemV3"
        Me.tsMItemV3.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV3.Text = "会计凭证_银行存款"
        '
        'tsMItemV7
        '
        Me.tsMItemV7.Name = "tsMItemV7"
        Me.tsMItemV7.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV7.Text = "会计凭证_应付账款"
        '
        'tsMItemV4
        '
        Me.tsMItemV4.Name = "tsMItemV4"
        Me.tsMItemV4.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV4.Text = "现金付款单"
        '
        'tsMItemV5
        '
        Me.tsMItemV5.Name = "tsMItemV5"
        Me.tsMItemV5.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV5.Text = "销售付款单"
        '
        'tsMItemV6
        '
        Me.tsMItemV6.Name = "tsMItemV6"
        Me.tsMItemV6.Size = New System.Drawing.Size(172, 22)
        Me.tsMItemV6.Text = "销售发票"
        '
        'tsEASPay
        '
        Me.tsEASPay.Image = My.Resources.Resources.tbtn_unchainfuse
        Me.tsEASPay.Name = "tsEASPay"
        Me.tsEASPay.Size = New System.Drawing.Size(148, 22)
        Me.tsEASPay.Text = "金蝶EAS付款单"
        Me.tsEASPay.Visible = False
        '
        'tsbSelAll
        '
        Me.tsbSelAll.Image = My.Resources.Resources.tbtn_selectall
        Me.tsbSelAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbSelAll.Name = "tsbSelAll"
        Me.tsbSelAll.Size = New System.Drawing.Size(33, 32)
        Me.tsbSelAll.Text = "全选"
        Me.tsbSelAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbSelAll.Visible = False
        '
        'tsbDelAll
        '
        Me.tsbDelAll.Image = My.Resources.Resources.tbtn_deleteall
        Me.tsbDelAll.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbDelAll.Name = "tsbDelAll"
        Me.tsbDelAll.Size = New System.Drawing.Size(33, 32)
        Me.tsbDelAll.Text = "反选"
        Me.tsbDelAll.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbDelAll.Visible = False
        '
        'tssline
        '
        Me.tssline.Name = "tssline"
        Me.tssline.Size = New System.Drawing.Size(6, 35)
        Me.tssline.Visible = False
        '
        'tsFilter
        '
        Me.tsFilter.Image = My.Resources.Resources.noteFilter
        Me.tsFilter.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsFilter.Name = "tsFilter"
        Me.tsFilter.Size = New System.Drawing.Size(33, 32)
        Me.tsFilter.Text = "过滤"
        Me.tsFilter.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsFilter.Visible = False
        '
        'tsRefresh
        '
        Me.tsRefresh.Image = My.Resources.Resources.tbtn_refresh
        Me.tsRefresh.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsRefresh.Name = "tsRefresh"
        Me.tsRefresh.Size = New System.Drawing.Size(33, 32)
        Me.tsRefresh.Text = "刷新"
        Me.tsRefresh.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsRefresh.Visible = False
        '
        'tsEdit
        '
        Me.tsEdit.Image = My.Resources.Resources.tbtn_ymyjbj
        Me.tsEdit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsEdit.Name = "tsEdit"
        Me.tsEdit.Size = New System.Drawing.Size(33, 32)
        Me.tsEdit.Text = "查看"
        Me.tsEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsEdit.ToolTipText = "查看模板"
        Me.tsEdit.Visible = False
        '
        'tssline2
        '
        Me.tssline2.Name = "tssline2"
        Me.tssline2.Size = New System.Drawing.Size(6, 35)
        '
        'tsImport
        '
        Me.tsImport.Image = My.Resources.Resources.Import
        Me.tsImport.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsImport.Name = "tsImport"
        Me.tsImport.Size = New System.Drawing.Size(33, 32)
        Me.tsImport.Text = "引入"
        Me.tsImport.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsImport.ToolTipText = "数据引入到模板"
        Me.tsImport.Visible = False
        '
        'tsExcel
        '
        Me.tsExcel.Image = My.Resources.Resources.tbtn_importexcel
        Me.tsExcel.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsExcel.Name = "tsExcel"
        Me.tsExcel.Size = New System.Drawing.Size(33, 32)
        Me.tsExcel.Text = "引出"
        Me.tsExcel.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tssline1
        '
        Me.tssline1.Name = "tssline1"
        Me.tssline1.Size = New System.Drawing.Size(6, 35)
        Me.tssline1.Visible = False
        '
        'tsbPrintSet
        '
        Me.tsbPrintSet.Image = My.Resources.Resources.pagesetting
        Me.tsbPrintSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintSet.Name = "tsbPrintSet"
        Me.tsbPrintSet.Size = New System.Drawing.Size(33, 32)
        Me.tsbPrintSet.Text = "设置"
        Me.tsbPrintSet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbPrintSet.ToolTipText = "打印设置"
        Me.tsbPrintSet.Visible = False
        '
        'tsbPrintView
        '
        Me.tsbPrintView.Image = My.Resources.Resources.PrintPreview
        Me.tsbPrintView.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrintView.Name = "tsbPrintView"
        Me.tsbPrintView.Size = New System.Drawing.Size(33, 32)
        Me.tsbPrintView.Text = "预览"
        Me.tsbPrintView.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbPrintView.ToolTipText = "打印预览"
        Me.tsbPrintView.Visible = False
        '
        'tsbPrint
        '
        Me.tsbPrint.Image = My.Resources.Resources.print16
        Me.tsbPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbPrint.Name = "tsbPrint"
        Me.tsbPrint.Size = New System.Drawing.Size(33, 32)
        Me.tsbPrint.Text = "打印"
        Me.tsbPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsbPrint.Visible = False
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(354, 334)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(75, 23)
        Me.btnCancel.TabIndex = 10
        Me.btnCancel.Text = "取消(&C)"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'btnNext
        '
        Me.btnNext.Location = New System.Drawing.Point(248, 334)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(82, 23)
        Me.btnNext.TabIndex = 9
        Me.btnNext.Text = "下一步(&N) >"
        Me.btnNext.UseVisualStyleBackColor = True
        '
        'btnBack
        '
        Me.btnBack.Location = New System.Drawing.Point(140, 334)
        Me.btnBack.Name = "btnBack"
        Me.btnBack.Size = New System.Drawing.Size(82, 23)
        Me.btnBack.TabIndex = 15
        Me.btnBack.Text = "< 上一步(&B)"
        Me.btnBack.UseVisualStyleBackColor = True
        Me.btnBack.Visible = False
        '
        'gpbFieldMap
        '
        Me.gpbFieldMap.Controls.Add(Me.dgFieldMap)
        Me.gpbFieldMap.Location = New System.Drawing.Point(8, 15)
        Me.gpbFieldMap.Name = "gpbFieldMap"
        Me.gpbFieldMap.Size = New System.Drawing.Size(421, 310)
        Me.gpbFieldMap.TabIndex = 16
        Me.gpbFieldMap.TabStop = False
        Me.gpbFieldMap.Text = "字段映射"
        Me.gpbFieldMap.Visible = False
        '
        'dgFieldMap
        '
        Me.dgFieldMap.AllowUserToAddRows = False
        Me.dgFieldMap.AllowUserToDeleteRows = False
        Me.dgFieldMap.AllowUserToResizeColumns = False
        Me.dgFieldMap.AllowUserToResizeRows = False
        Me.dgFieldMap.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("宋体", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgFieldMap.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgFieldMap.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.dgFieldMap.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.FieldTo})
        Me.dgFieldMap.Location = New System.Drawing.Point(3, 17)
        Me.dgFieldMap.Margin = New System.Windows.Forms.Padding(0)
        Me.dgFieldMap.MultiSelect = False
        Me.dgFieldMap.Name = "dgFieldMap"
        Me.dgFieldMap.RowHeadersVisible = False
        Me.dgFieldMap.RowTemplate.Height = 23
        Me.dgFieldMap.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.dgFieldMap.ShowCellErrors = False
        Me.dgFieldMap.ShowCellToolTips = False
        Me.dgFieldMap.ShowEditingIcon = False
        Me.dgFieldMap.ShowRowErrors = False
        Me.dgFieldMap.Size = New System.Drawing.Size(415, 285)
        Me.dgFieldMap.TabIndex = 1
        '
        'FieldTo
        '
        Me.FieldTo.HeaderText = "目的表字段"
        Me.FieldTo.Name = "FieldTo"
        Me.FieldTo.Width = 160
        '
        'gpbData
        '
        Me.gpbData.Controls.Add(Me.dgData)
        Me.gpbData.Location = New System.Drawing.Point(6, 36)
        Me.gpbData.Name = "gpbData"
        Me.gpbData.Size = New System.Drawing.Size(425, 292)
        Me.gpbData.TabIndex = 20
        Me.gpbData.TabStop = False
        Me.gpbData.Text = "票据套打"
        Me.gpbData.Visible = False
        '
        'dgData
        '
        Me.dgData.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgData.CaptionVisible = False
        Me.dgData.DataMember = ""
        Me.dgData.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgData.HeaderForeColor = System.Drawing.SystemColors.ControlText
        Me.dgData.Location = New System.Drawing.Point(3, 17)
        Me.dgData.Name = "dgData"
        Me.dgData.RowHeaderWidth = 20
        Me.dgData.Size = New System.Drawing.Size(419, 272)
        Me.dgData.TabIndex = 12
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(248, 334)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(82, 23)
        Me.btnOK.TabIndex = 21
        Me.btnOK.Text = "完成"
        Me.btnOK.UseVisualStyleBackColor = True
        Me.btnOK.Visible = False
        '
        'btnNext1
        '
        Me.btnNext1.Location = New System.Drawing.Point(248, 334)
        Me.btnNext1.Name = "btnNext1"
        Me.btnNext1.Size = New System.Drawing.Size(82, 23)
        Me.btnNext1.TabIndex = 22
        Me.btnNext1.Text = "下一步(&N) >"
        Me.btnNext1.UseVisualStyleBackColor = True
        Me.btnNext1.Visible = False
        '
        'btnBack1
        '
        Me.btnBack1.Location = New System.Drawing.Point(140, 334)
        Me.btnBack1.Name = "btnBack1"
        Me.btnBack1.Size = New System.Drawing.Size(82, 23)
        Me.btnBack1.TabIndex = 23
        Me.btnBack1.Text = "< 上一步(&B)"
        Me.btnBack1.UseVisualStyleBackColor = True
        Me.btnBack1.Visible = False
        '
        'DataBridge1
        '
        Me.AcceptButton = Me.btnNext
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(437, 363)
        Me.Controls.Add(Me.btnBack1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.gpbData)
        Me.Controls.Add(Me.btnNext1)
        Me.Controls.Add(Me.gpbFieldMap)
        Me.Controls.Add(Me.btnBack)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnNext)
        Me.Controls.Add(Me.tsb)
        Me.Controls.Add(Me.gpbDataBase)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "DataBridge1"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "数据桥--数据源"
        Me.gpbDataBase.ResumeLayout(False)
        Me.gbOracle.ResumeLayout(False)
        Me.gbOracle.PerformLayout()
        Me.gbAccess.ResumeLayout(False)
        Me.gbAccess.PerformLayout()
        Me.gbSQLSev.ResumeLayout(False)
        Me.gbSQLSev.PerformLayout()
        Me.gbExcel.ResumeLayout(False)
        Me.gbExcel.PerformLayout()
        Me.tsb.ResumeLayout(False)
        Me.tsb.PerformLayout()
        Me.gpbFieldMap.ResumeLayout(False)
        CType(Me.dgFieldMap, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gpbData.ResumeLayout(False)
        CType(Me.dgData, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
