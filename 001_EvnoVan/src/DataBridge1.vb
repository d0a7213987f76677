' A dialog that lets the user pick an external data source for the current note: an Access or
' Excel file, a SQL Server server or an Oracle server. On load it reads the saved S_DataBridge row
' for Fun.NoteID and selects the saved type in cmbDataBaseType. It then fills that type's
' connection controls, calls DBConnection and reselects the saved table. Changing the type combo
' resets the toolbar and shows only the group box for that type. mDbType is always taken from the
' combo's SelectedIndex, so the combo's item order must match the eDataBaseType values. Closing
' the form closes the ADO connection if one exists.
Imports CommonClass
Imports CommonClass.ModCommon
Imports CommonClass.Fun
Imports System.Data.OleDb
Imports System.Drawing.Printing
Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form

#Region "模块变量"
    ''' <summary>
    ''' The current source type, copied from cmbDataBaseType.SelectedIndex. An index with no
    ''' matching enum value (for example -1) falls through every Select Case branch.
    ''' </summary>
    Dim mDbType As eDataBaseType
    ''' <summary>
    ''' The ADO connection closed in FormClosing. It is only closed when it is not Nothing.
    ''' </summary>
    Dim mCnADO As ADODB.Connection
    ''' <summary>
    ''' The Access system database path, loaded from the saved FSystemDB column.
    ''' </summary>
    Dim _SysPaths As String = ""
    ''' <summary>
    ''' The Access database password from FDataPassWord. getConnString1 appends it to the Access
    ''' connection string only when it is non-empty.
    ''' </summary>
    Private _SysDbPaw As String = ""
    Dim mTable As String = ""
    Dim _msdt As System.Data.DataTable = Nothing
    '数据桥与单据关联功能

    Public Property NoteName() As String
        Get
            Return _NoteName
        End Get
        Set(ByVal Value As String)
            _NoteName = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for NoteName, which is shown in the window title by loadDataInfo.
    ''' </summary>
    Private _NoteName As String = ""
    '数据桥与单据关联功能
    Public Property dFilter() As String
        Get
            Return _dFilter
        End Get
        Set(ByVal Value As String)
            _dFilter = Value
        End Set
    End Property
    Private _dFilter As String = ""
    Private _mJournalID As Integer = -1

#End Region

#Region "验证关闭时操作"
    ''' <summary>
    ''' Close errors are only logged, never shown, and e.Cancel is never set, so a failed close
    ''' never keeps the form open.
    ''' </summary>
    Private Sub DataBridge1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            If mCnADO Is Nothing = False Then
                mCnADO.Close()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "数据桥 验证加载 进行初始操作"
    ''' <summary>
    ''' The wait cursor covers the whole load. loadDataInfo catches its own exceptions, so the
    ''' cursor reset below is still reached.
    ''' </summary>
    Private Sub DataBridge1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        loadDataInfo(sender, e)


        '增加单据来源
        Try
            ' This runs on every load. Any exception, such as the column already existing, is
            ' swallowed so that it cannot interrupt loading.
            CommonClass.ModCommon.ExecuteQuerys("ALTER TABLE S_BillManager ADD COLUMN FSource  TEXT(20)", CommonClass.ModCommon.ConnType.DATA, False)
        Catch ex As Exception

        End Try

        Me.Cursor = Cursors.Default
    End Sub
#End Region
    '改为初次打开时判断类型并加载数据
    Private Sub loadDataInfo(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Restores the saved bridge settings. The type is chosen first, then the type-specific
        ' fields are filled, then a connection is made, and only then are the table combos
        ' searched, because their items only exist after connecting.
        Try
            Me.Text = "[数据桥--数据源]   " & Me.NoteName
            ' Setting index 0 first raises SelectedIndexChanged, which sets up the visible group
            ' box. It is also the state left on screen when no saved row exists.
            cmbDataBaseType.SelectedIndex = 0

            '加载窗体背景图片
            LoadBackgroundImage()

            '数据桥与单据关联功能
            AddHandler mPrintDoc.PrintPage, AddressOf Me.Printdocument_PrintPage
            ' Handlers are attached here rather than in the constructor. loadDataInfo runs only
            ' from Load, so they are attached once per form.
            AddHandler mPreViewDoc.PrintPage, AddressOf Me.PreViewDoc_PrintPage
            Dim _mStr As String
            ' Single quotes in the note ID are doubled so the value stays one SQL string literal.
            ' Only the first returned row is used.
            Dim _msds As System.Data.DataSet = CommonClass.ModCommon.SelectRecord("select * from S_DataBridge Where FNoteID=" & "'" & Replace(Fun.NoteID, "'", "''") & "'", CommonClass.ModCommon.ConnType.DATA, True)
            If _msds Is Nothing Then
                Exit Sub
            End If
            Dim _dt As System.Data.DataTable = _msds.Tables(0)
            If _dt.Rows.Count = 0 Then
                cmbDataBaseType.SelectedIndex = 0
                Exit Sub
            End If

            ' The type is stored as the combo's display text and matched back with FindString, not
            ' stored as an index.
            _mStr = Nes(_dt.Rows(0)("FDataBaseType"))

            Dim _User As String = Nes(_dt.Rows(0)("FUser")) : Dim _PassWord As String = Nes(_dt.Rows(0)("FPassWord"))

            Dim _Server As String = Nes(_dt.Rows(0)("FServer")) : Dim _DataBase As String = Nes(_dt.Rows(0)("FDataBase"))
            Dim _SystemDB As String = Nes(_dt.Rows(0)("FSystemDB")) : Dim _DataPassWord As String = Nes(_dt.Rows(0)("FDataPassWord"))
            Dim _Table As String = Nes(_dt.Rows(0)("FTable"))
            '得到单据保存的数据库类型
            cmbDataBaseType.SelectedIndex = cmbDataBaseType.FindString(_mStr)
            ' FindString does a prefix match and returns -1 when nothing matches. In that case no
            ' Case below fills any field.
            mDbType = cmbDataBaseType.SelectedIndex

            Select Case mDbType

                Case eDataBaseType.Access
                    txtUserA.Text = _User
                    txtPasswordA.Text = _PassWord
                    _SysDbPaw = _DataPassWord
                    _SysPaths = _SystemDB
                    txtPathA.Text = _DataBase

                Case eDataBaseType.Excel
                    txtPathE.Text = _DataBase

                Case eDataBaseType.SQL
                    txtServerS.Text = _Server
                    txtUserS.Text = _User
                    txtPassWordS.Text = _PassWord
                    ' btnR_Click runs after the server, user and password boxes are filled and
                    ' before cmbDataBase is searched. The saved database name is therefore matched
                    ' against whatever list that call leaves in the combo.
                    btnR_Click(sender, e)
                    cmbDataBase.SelectedIndex = cmbDataBase.FindString(_DataBase)
                Case eDataBaseType.Oracle
                    txtServerO.Text = _Server
                    txtUserO.Text = _User
                    txtPasswordO.Text = _PassWord
                    txtDataName.Text = _DataBase
            End Select

            ' Runs for every type once the fields are set. The table combos are filled by the
            ' connection, so the table lookups must come after it.
            DBConnection()
            '得到单据保存的表名
            cmbTableE.SelectedIndex = cmbTableE.FindString(_Table)
            ' All four table combos are searched with the same saved name. Only the combo in the
            ' visible group box matters; the others simply end at -1 if the name is absent.
            cmbTableA.SelectedIndex = cmbTableA.FindString(_Table)
            cmbTableS.SelectedIndex = cmbTableS.FindString(_Table)
            cmbTableO.SelectedIndex = cmbTableO.FindString(_Table)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            ' "89001" is the message code shown for any load failure, after the full exception
            ' text is logged.
            CommonClass.ModCommon.MsgShow(ex, "89001", "", "")
        End Try
    End Sub

#Region "加载窗体 定义"
    ''' <summary>
    ''' The icon is set after InitializeComponent so it is not overwritten by designer settings.
    ''' </summary>
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = CommonClass.ModCommon.GetIcon()
    End Sub
#End Region

#Region "隐藏窗体"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult on a modally shown form closes it, which runs FormClosing and
        ' closes the ADO connection.
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub
#End Region

#Region "根据不同数据源类型转换操作"
    ''' <summary>
    ''' Every data-view toolbar item is hidden so that only Connect stays usable until a new
    ''' connection is made. The new type's table combo is cleared so tables from a previous source
    ''' are not offered.
    ''' </summary>
    Private Sub cmbDataBaseType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataBaseType.SelectedIndexChanged
        Try
            tsbView.Visible = False
            tsbSelAll.Visible = False
            tsbDelAll.Visible = False
            tsbPrint.Visible = False
            tsbPrintSet.Visible = False
            tsRefresh.Visible = False
            tsImport.Visible = False
            tsExcel.Visible = False
            tsbPrintView.Visible = False
            tssline.Visible = False
            tssline1.Visible = False
            tsbConnection.Visible = True
            tsFilter.Visible = False
            tsEdit.Visible = False
            mDbType = cmbDataBaseType.SelectedIndex
            ' Only the SQL and Oracle branches show tsbView and call OracleShow. For Access and
            ' Excel the view dropdown stays hidden, whatever its items were last set to.
            Select Case mDbType
                Case eDataBaseType.Access
                    OpenFileDialog1.Filter = "Access数据库(*.mdb;*.accdb)|*.mdb;*.accdb|所有文件(*.*)|*.*"
                    gbAccess.Visible = True
                    gbExcel.Visible = False
                    gbOracle.Visible = False
                    gbSQLSev.Visible = False
                    cmbTableA.Items.Clear()

                Case eDataBaseType.Excel
                    OpenFileDialog1.Filter = "Excel文件(*.xls;*.xlsx)|*.xls;*.xlsx|所有文件(*.*)|*.*"
                    gbAccess.Visible = False
                    gbExcel.Visible = True
                    gbOracle.Visible = False
                    gbSQLSev.Visible = False
                    cmbTableE.Items.Clear()


                Case eDataBaseType.SQL
                    tsbView.Visible = True
                    gbAccess.Visible = False
                    gbExcel.Visible = False
                    gbOracle.Visible = False
                    gbSQLSev.Visible = True
                    cmbTableS.Items.Clear()
                    OracleShow(False)

                Case eDataBaseType.Oracle

                    tsbView.Visible = True
                    gbAccess.Visible = False
                    gbExcel.Visible = False
                    gbOracle.Visible = True
                    gbSQLSev.Visible = False
                    cmbTableO.Items.Clear()
                    OracleShow(True)
            End Select
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "89002", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Switches the view dropdown between the Oracle-only item and the SQL Server item. Exactly one
    ''' of the two is visible after a call. Errors are ignored.
    ''' </summary>
    Private Sub OracleShow(ByVal _IsOra As Boolean)
        Try
            Me.tsEASPay.Visible = _IsOra
            Me.tsMItemKDSQL.Visible = Not (_IsOra)
        Catch ex As Exception

        End Try
    End Sub
#End Region

#Region "检查数据路径"
    ''' <summary>
    ''' Shows a notice and returns False when the file is missing. getConnString1 turns that into an
    ''' empty connection string.
    ''' </summary>
    Private Function CheckPath(ByVal _Path As String) As Boolean
        On Error Resume Next
        If System.IO.File.Exists(_Path) = False Then
            MessageBox.Show("指定的数据文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
#End Region

#Region "获得连接字符串"
    ''' <summary>
    ''' Builds an ACE OLE DB string for the Excel and Access types only. SQL, Oracle, a missing file
    ''' or an exception all give "". For example, Access with path C:\d\a.mdb and password p gives
    ''' "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;Data Source=C:\d\a.mdb;Jet
    ''' OLEDB:Database Password=p;".
    ''' </summary>
    Private Function getConnString1() As String
        Try
            Dim StrConn As String = ""
            mDbType = cmbDataBaseType.SelectedIndex

            Select Case mDbType


                Case eDataBaseType.Excel '(1)创建EXCEL数据库
                    If CheckPath(txtPathE.Text.Trim) = False Then Return ""
                    StrConn = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=Excel 12.0 Xml;"
                    StrConn = StrConn & "Data Source=" & txtPathE.Text.Trim & ";"

                Case eDataBaseType.Access '(2)创建ACCESS数据库
                    If CheckPath(txtPathA.Text.Trim) = False Then Return ""
                    StrConn = "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;"
                    StrConn = StrConn & "Data Source=" & txtPathA.Text.Trim & ";"
                    If _SysDbPaw <> "" Then
                        StrConn = StrConn & "Jet OLEDB:Database Password=" & _SysDbPaw & ";"

                    End If
            End Select

            getConnString1 = StrConn
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            getConnString1 = ""
        End Try
    End Function
#End Region

    Friend WithEvents tsbPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents gpbData As System.Windows.Forms.GroupBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnNext1 As System.Windows.Forms.Button
    Friend WithEvents dgData As System.Windows.Forms.DataGrid
    Friend WithEvents btnBack1 As System.Windows.Forms.Button
    Friend WithEvents tsImport As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsFilter As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsRefresh As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsEdit As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssline1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsExcel As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssline2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsEASPay As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV5 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV6 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsMItemV7 As System.Windows.Forms.ToolStripMenuItem
    ''' <summary>
    ''' Printing and previewing use separate documents, each given its own PrintPage handler in
    ''' loadDataInfo.
    ''' </summary>
    Private WithEvents mPrintDoc As New System.Drawing.Printing.PrintDocument
    Private WithEvents mPreViewDoc As New System.Drawing.Printing.PrintDocument
    Private _i As Single = 0.0!

    Friend WithEvents txtPassWordS As System.Windows.Forms.TextBox
    Friend WithEvents txtUserS As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Its item order decides mDbType, because the selected index is assigned directly to the enum.
    ''' </summary>
    Friend WithEvents cmbDataBaseType As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTableE As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' The only toolbar button left visible right after the source type changes.
    ''' </summary>
    Friend WithEvents tsbConnection As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Shown only for the SQL and Oracle types. Its menu items are toggled by OracleShow.
    ''' </summary>
    Friend WithEvents tsbView As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsMItemKDSQL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenFileDialog1 As System.Windows.Forms.OpenFileDialog
    Friend WithEvents gbExcel As System.Windows.Forms.GroupBox
    Friend WithEvents txtPathE As System.Windows.Forms.TextBox
    Friend WithEvents gbAccess As System.Windows.Forms.GroupBox
    Friend WithEvents txtUserA As System.Windows.Forms.TextBox
    Friend WithEvents txtPasswordA As System.Windows.Forms.TextBox
    Friend WithEvents txtPathA As System.Windows.Forms.TextBox
    Friend WithEvents gbSQLSev As System.Windows.Forms.GroupBox
    Friend WithEvents gbOracle As System.Windows.Forms.GroupBox
    Friend WithEvents txtPasswordO As System.Windows.Forms.TextBox
    Friend WithEvents txtUserO As System.Windows.Forms.TextBox
    Friend WithEvents txtDataName As System.Windows.Forms.TextBox
    Friend WithEvents txtServerO As System.Windows.Forms.TextBox
    Friend WithEvents cmbDataBase As System.Windows.Forms.ComboBox
    Friend WithEvents txtServerS As System.Windows.Forms.TextBox
    Friend WithEvents cmbTableA As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTableS As System.Windows.Forms.ComboBox
    Friend WithEvents cmbTableO As System.Windows.Forms.ComboBox
    ''' <summary>
    ''' Hidden along with the other data-view items on every type change.
    ''' </summary>
    Friend WithEvents tsbSelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbDelAll As System.Windows.Forms.ToolStripButton
    Friend WithEvents tssline As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbPrintSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsbPrintView As System.Windows.Forms.ToolStripButton
End Class
