' Lets the user pick a source (Access, Excel, SQL Server or Oracle), fill in its connection
' details, and have them rebuilt from the saved S_DataBridge row for NoteID. On load, loadDataInfo
' reads that row and sets the type combo, which fires cmbDataBaseType_SelectedIndexChanged to show
' the matching group box and reset the toolbar. It then fills the type's fields and calls
' DBConnection. The connection builders read those fields and the shared mDbType, _SysDbPaw and
' _SysPaths. They return an empty string whenever validation fails, so callers must treat "" as
' "do not connect".
Imports CommonClass.ModCommon
Imports System.Data.Common
Imports System.IO
Imports System.ComponentModel
Imports System.Data.OleDb
Imports System.Data.OracleClient
Imports System.Drawing.Printing

Partial Public Class DataBridge1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Both documents get their PrintPage handlers attached with AddHandler in loadDataInfo, not
    ''' through a Handles clause.
    ''' </summary>
    Private WithEvents mPrintDoc As New PrintDocument
    Private WithEvents mPreViewDoc As New PrintDocument

    Public Property NoteName() As String = ""
    Public Property dFilter() As String = ""
    Private _mJournalID As Int32 = -1
    Private _i As Single = 0
    ''' <summary>
    ''' Closes the shared mCnADO connection when the form closes; any error is logged and does not
    ''' stop the close.
    ''' </summary>
    Private Sub DataBridge1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            If mCnADO IsNot Nothing Then
                mCnADO.Close()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' The wait cursor covers the whole load, including DBConnection, because loadDataInfo catches
    ''' its own errors and always returns.
    ''' </summary>
    Private Sub DataBridge1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        loadDataInfo(sender, e)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Restores the saved source for NoteID in a fixed order: select the type, fill that type's
    ''' fields, connect, and only then select the saved table. Each table combo can match only after
    ''' DBConnection has had a chance to fill it.
    ''' </summary>
    Private Sub loadDataInfo(sender As System.Object, e As System.EventArgs)
        Try
            Me.Text = "[数据桥--数据源]   " & _NoteName
            ' Setting index 0 first fires SelectedIndexChanged, so the form starts in the Access
            ' layout even if no saved row is found.
            cmbDataBaseType.SelectedIndex = 0
            Me.LoadBackgroundImage()
            AddHandler mPrintDoc.PrintPage, AddressOf Printdocument_PrintPage
            AddHandler mPreViewDoc.PrintPage, AddressOf PreViewDoc_PrintPage
            ' Single quotes in NoteID are doubled so an apostrophe stays inside the SQL literal;
            ' only the first returned row is used below.
            Dim DbDs As DataSet = SelectRecord("select * from S_DataBridge Where FNoteID='" & Replace(NoteID, "'", "''") & "'", ConnType.DATA, True)
            If DbDs Is Nothing Then Exit Sub
            Dim DbDt As DataTable = DbDs.Tables(0)
            ' With no saved row, the form stays on the first type and no connection is attempted.
            If DbDt.Rows.Count = 0 Then
                cmbDataBaseType.SelectedIndex = 0
                Exit Sub
            End If
            Dim mDataBaseType As String = Nes(DbDt.Rows(0)("FDataBaseType"))
            Dim mDataBase As String '路径
            Dim mUser As String
            Dim mPassWord As String
            Dim mServer As String
            Dim DataPassWord As String
            Dim SystemDB As String
            mUser = Nes(DbDt.Rows(0)("FUser"))
            mPassWord = Nes(DbDt.Rows(0)("FPassWord"))
            mServer = Nes(DbDt.Rows(0)("FServer"))
            mDataBase = Nes(DbDt.Rows(0)("FDataBase"))
            SystemDB = Nes(DbDt.Rows(0)("FSystemDB"))
            DataPassWord = Nes(DbDt.Rows(0)("FDataPassWord"))
            Dim mTable As String = Nes(DbDt.Rows(0)("FTable"))
            ' FindString gives -1 when the saved type text is not in the list. Then mDbType is -1,
            ' no Case below matches, and DBConnection still runs. A changed index also fires
            ' SelectedIndexChanged, which clears that type's table list before reconnecting.
            cmbDataBaseType.SelectedIndex = cmbDataBaseType.FindString(mDataBaseType)
            mDbType = cmbDataBaseType.SelectedIndex
            Select Case mDbType
                Case eDataBaseType.Access
                    txtUserA.Text = mUser
                    txtPasswordA.Text = mPassWord
                    ' The Access database password and system database path go into the shared
                    ' fields read by GetConnectString and getConnString1, not into text boxes.
                    _SysDbPaw = DataPassWord
                    _SysPaths = SystemDB
                    txtPathA.Text = mDataBase
                Case eDataBaseType.Excel
                    txtPathE.Text = mDataBase
                Case eDataBaseType.SQL
                    txtServerS.Text = mServer
                    txtUserS.Text = mUser
                    txtPassWordS.Text = mPassWord
                    ' The server handler runs before FindString on cmbDataBase, so the lookup only
                    ' sees the items that handler leaves in the list.
                    btnR_Click(sender, e)
                    cmbDataBase.SelectedIndex = cmbDataBase.FindString(mDataBase)
                Case eDataBaseType.Oracle
                    txtServerO.Text = mServer
                    txtUserO.Text = mUser
                    txtPasswordO.Text = mPassWord
                    txtDataName.Text = mDataBase
            End Select
            Call DBConnection()
            ' All four table combos are searched with the same saved name; any combo without a
            ' match gets index -1, which clears its selection.
            cmbTableE.SelectedIndex = cmbTableE.FindString(mTable)
            cmbTableA.SelectedIndex = cmbTableA.FindString(mTable)
            cmbTableS.SelectedIndex = cmbTableS.FindString(mTable)
            cmbTableO.SelectedIndex = cmbTableO.FindString(mTable)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "89001", "", "")
        End Try
    End Sub

    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = GetIcon()

    End Sub
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Each change of type first hides every toolbar action except tsbConnection. The remaining
    ''' actions stay hidden until a connection is made again, and the table list of the chosen type
    ''' is cleared so stale table names never show.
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
            Select Case mDbType
                ' For the file-based types, the OpenFileDialog filter is switched to match the
                ' file extensions that type accepts.
                Case eDataBaseType.Access
                    Me.OpenFileDialog1.Filter = "Access数据库(*.mdb;*.accdb)|*.mdb;*.accdb|所有文件(*.*)|*.*"
                    gbAccess.Visible = True
                    gbExcel.Visible = False
                    gbOracle.Visible = False
                    gbSQLSev.Visible = False
                    cmbTableA.Items.Clear()
                Case eDataBaseType.Excel
                    Me.OpenFileDialog1.Filter = "Excel文件(*.xls;*.xlsx)|*.xls;*.xlsx|所有文件(*.*)|*.*"
                    gbAccess.Visible = False
                    gbExcel.Visible = True
                    gbOracle.Visible = False
                    gbSQLSev.Visible = False
                    cmbTableE.Items.Clear()
                Case eDataBaseType.SQL
                    ' Only the server types show tsbView; OracleShow then picks between tsEASPay
                    ' and tsMItemKDSQL.
                    tsbView.Visible = True
                    gbAccess.Visible = False
                    gbExcel.Visible = False
                    gbOracle.Visible = False
                    gbSQLSev.Visible = True
                    cmbTableS.Items.Clear()
                    Call OracleShow(False)
                Case eDataBaseType.Oracle
                    tsbView.Visible = True
                    gbAccess.Visible = False
                    gbExcel.Visible = False
                    gbOracle.Visible = True
                    gbSQLSev.Visible = False
                    cmbTableO.Items.Clear()
                    Call OracleShow(True)
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "89002", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Shows tsEASPay only for Oracle and tsMItemKDSQL only for the other server type, so exactly
    ''' one of the two is visible.
    ''' </summary>
    Private Sub OracleShow(ByVal _IsOra As Boolean)
        Try
            tsEASPay.Visible = _IsOra
            tsMItemKDSQL.Visible = Not _IsOra
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' File.Exists returns False, rather than throwing, for an empty or malformed path, so a blank
    ''' path box also shows the message and fails the check.
    ''' </summary>
    Private Function CheckPath(ByVal _Path As String) As Boolean
        On Error Resume Next
        If Not File.Exists(_Path) Then
            MessageBox.Show("指定的数据文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function
    ''' <summary>
    ''' Builds ACE 12.0 OLEDB strings, which handle .xlsx and .accdb files. SQL Server, Oracle or an
    ''' unmatched index fall through and return "". For Access with a saved password, C:\d.accdb
    ''' gives "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;Data
    ''' Source=C:\d.accdb;Jet OLEDB:Database Password=…;".
    ''' </summary>
    Private Function getConnString1() As String
        Try
            Dim mConnectString As String = ""
            mDbType = cmbDataBaseType.SelectedIndex
            Select Case mDbType

                Case eDataBaseType.Excel
                    If Not CheckPath(txtPathE.Text.Trim) Then Return ""
                    mConnectString = "Provider=Microsoft.ACE.OLEDB.12.0;Extended Properties=Excel 12.0 Xml;"
                    mConnectString = mConnectString & "Data Source=" & txtPathE.Text.Trim & ";"
                Case eDataBaseType.Access
                    If Not CheckPath(txtPathA.Text.Trim) Then Return ""
                    mConnectString = "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;"
                    mConnectString = mConnectString & "Data Source=" & txtPathA.Text.Trim & ";"
                    ' The database password clause is added only when _SysDbPaw holds something;
                    ' the user and system database fields are not used in this variant.
                    If Not _SysDbPaw = "" Then
                        mConnectString = mConnectString & "Jet OLEDB:Database Password=" & _SysDbPaw & ";"
                    End If
            End Select
            Return mConnectString
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the Jet 4.0 string for the file types and full strings for the two server types. It
    ''' checks the inputs of the chosen type in order and stops at the first gap, after focusing
    ''' that control.
    ''' </summary>
    Private Function GetConnectString() As String
        Try
            Dim mConnectString As String = ""
            mDbType = cmbDataBaseType.SelectedIndex
            Select Case mDbType
                Case eDataBaseType.Excel
                    If Not CheckPath(txtPathE.Text.Trim) Then Return ""
                    mConnectString = "Provider =Microsoft.Jet.OLEDB.4.0;Extended Properties =Excel 8.0;"
                    mConnectString &= "Data Source=" & txtPathE.Text.Trim & ";"
                Case eDataBaseType.Access
                    If Not CheckPath(txtPathA.Text.Trim) Then Return ""
                    mConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;"
                    mConnectString &= "Data Source=" & txtPathA.Text.Trim & ";"
                    If Not _SysDbPaw = "" Then
                        mConnectString &= "Jet OLEDB:Database Password=" & _SysDbPaw & ";"
                    End If
                    ' A saved system database path switches to workgroup login: the file must
                    ' exist, and the user and password from the Access box are sent with it.
                    If Not _SysPaths = "" Then
                        If Not CheckPath(_SysPaths) Then Return ""
                        mConnectString &= "User ID=" & txtUserA.Text.Trim & ";"
                        mConnectString &= "Password=" & txtPasswordA.Text & ";"
                        mConnectString &= "Jet OLEDB:System database=" & _SysPaths & ";" & "Persist Security Info=True;Jet OLEDB:Create System Database=True"
                    End If
                ' Server name and database name are checked first, then the user name. For server
                ' srv1, database db1 and a trusted login, the result is "Driver={SQL
                ' Server};Server=srv1;Trusted_Connection=Yes;database=db1;".
                Case eDataBaseType.SQL
                    If txtServerS.Text.Trim = "" Then
                        MessageBox.Show("请输入服务器名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtServerS.Focus()
                        Return ""
                    End If
                    If cmbDataBase.Text.Trim = "" Then
                        MessageBox.Show("请输入数据库名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        cmbDataBase.Focus()
                        Return ""
                    End If
                    ' A user name is required only when Radsqlserver is checked. Otherwise a
                    ' trusted connection is used instead of UID and PWD.
                    If Radsqlserver.Checked Then
                        If txtUserS.Text.Trim = "" Then
                            MessageBox.Show("请输入用户名。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            txtUserS.Focus()
                            Return ""
                        End If
                    End If

                    mConnectString = "Driver={SQL Server};"
                    mConnectString &= "Server=" & txtServerS.Text.Trim & ";"
                    ' The password is sent as typed, without Trim, so leading or trailing spaces
                    ' are kept.
                    If Radsqlserver.Checked Then
                        mConnectString &= "UID=" & txtUserS.Text.Trim & ";"
                        mConnectString &= "PWD=" & txtPassWordS.Text & ";"
                    Else
                        mConnectString &= "Trusted_Connection=Yes;"
                    End If
                    mConnectString &= "database=" & cmbDataBase.Text.Trim & ";"
                ' Server, service name, port and user must all be filled, while an empty password
                ' is allowed. They are checked in that order, so with both port and user blank,
                ' only the port message is shown.
                Case eDataBaseType.Oracle
                    If txtServerO.Text.Trim = "" Then
                        MessageBox.Show("请输入服务器地址。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtServerO.Focus()
                        Return ""
                    End If
                    If txtDataName.Text.Trim = "" Then
                        MessageBox.Show("请输入数据库名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtDataName.Focus()
                        Return ""
                    End If
                    If txtPort.Text.Trim = "" Then
                        MessageBox.Show("请输入数据库监听端口。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtPort.Focus()
                        Return ""
                    End If
                    If txtUserO.Text.Trim = "" Then
                        MessageBox.Show("请输入用户名。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtUserO.Focus()
                        Return ""
                    End If
                    mConnectString = "Provider=OraOLEDB.Oracle.1;Password=" & txtPasswordO.Text & ";Persist Security Info=True;User ID=" & txtUserO.Text.Trim & ";"
                    ' The connect descriptor is built inline, so no tnsnames entry is needed. HOST
                    ' and PORT come from the text boxes, and txtDataName is sent as the SID, not
                    ' as a service name.
                    mConnectString &= "Data Source=(DESCRIPTION=" & _
                    "(CID=GTU_APP)" & _
"(ADDRESS_LIST=" & _
"(ADDRESS=" & _
"(PROTOCOL=TCP)" & _
"(HOST=" & txtServerO.Text & ")(PORT=" & txtPort.Text.Trim & ")))" & _
"(CONNECT_DATA=" & _
"(SID=" & txtDataName.Text.Trim & ")" & _
"(SERVER=DEDICATED)));"

            End Select
            Return mConnectString
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "89003", "", "")
            Return ""
        End Try
    End Function

End Class
