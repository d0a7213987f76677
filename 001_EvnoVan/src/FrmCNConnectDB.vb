' Lets the user choose where source data lives, either a database file (combo index 0) or a server
' database (any other index), and stores that choice as the single row of table S_CNConnectSys. On
' load, the saved row is read into the private fields and shown in the matching group box. On OK,
' SaveConnectSet copies the input into those same fields, DBConnection proves the settings by
' opening and closing an ADO connection, and only then is the table rewritten. GetConnectString
' reads the fields, so SaveConnectSet must fill them before the test.
Imports ADODB
Imports CommonClass.ModCommon
Imports System.Windows.Forms

Public Class FrmCNConnectDB

    ''' <summary>
    ''' ***变量定义***
    ''' </summary>
    ''' <remarks></remarks>
    Private mCnADO As Connection

#Region "***私有变量***"

    ''' <summary>
    ''' These fields are shared by load, save and connection-string building; in file mode _lgServer
    ''' holds the file path rather than a server name.
    ''' </summary>
    Private _lgName As String = "" ''登入名
    Private _lgPwd As String = "" ''登入密码
    Private _lgServer As String = "" ''登入服务器
    Private _lgDbName As String = "" ''数据库名称
    ''' <summary>
    ''' In file mode these two are overwritten from the fixed values below; in server mode they keep
    ''' whatever was loaded and are saved back unchanged.
    ''' </summary>
    Private _sysPath As String = "" '' 数套套帐路径
    Private _sysPwd As String = "" '' 系统Access访问密码

#End Region

    ''' <summary>
    ''' Only value 0 has its own branch when strings are built; every other value takes the server
    ''' path, so the combo order must match these values.
    ''' </summary>
    Private Enum eDataBaseType
        KisBiaozhunMini = 0
        KisPro = 1
        K3 = 2
        EAS = 3
    End Enum


    ''' <summary>
    ''' Assigned from cbSys.SelectedIndex by an implicit conversion in both string builders.
    ''' </summary>
    Private mDbType As eDataBaseType

#Region "***金蝶KIS ***"
    ''' <summary>
    ''' Fixed credentials and system-database path used for file mode instead of user input;
    ''' _kisSysPath is filled in on load.
    ''' </summary>
    Private _kisUserName As String = "morningstar"
    Private _kisUserPwd As String = "<KIS_SYSTEM_PASSWORD>"
    Private _kisSysPath As String = ""
    Private _kisSysPwd As String = "<KIS_SYSTEM_PASSWORD>"
#End Region

#Region "***事件函数* ***"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        SaveConnectSet()
    End Sub

    ''' <summary>
    ''' This also fires when loadConnectSet assigns SelectedIndex, so the same visibility rule
    ''' applies there.
    ''' </summary>
    Private Sub cbSys_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSys.SelectedIndexChanged
        Try
            If cbSys.SelectedIndex = 0 Then
                gbAccess.Visible = True
                gbSQL.Visible = False
            Else
                gbAccess.Visible = False
                gbSQL.Visible = True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try

    End Sub

    Private Sub FrmCNConnectDB_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        ' No separator is inserted, so MainPath must already end with one.
        _kisSysPath = MainPath & "ini\System.mda"
        loadConnectSet()
    End Sub

#End Region

    Private Sub loadConnectSet()
        Try
            Dim _Dt As DataTable
            Dim _Sql As String

            Dim _Type As Integer = -1
            _Sql = ""
            _Dt = Nothing

            ' Only the first row is read; SaveConnectSet deletes all rows before inserting, so at
            ' most one row is expected.
            _Sql = "Select * from S_CNConnectSys"
            _Dt = SelectRecord(_Sql, , ).Tables(0)
            If Not _Dt Is Nothing Then
                If _Dt.Rows.Count > 0 Then
                    _Type = CInt(vNes(_Dt.Rows(0)("FType")))

                    _lgServer = Nes(_Dt.Rows(0)("FSysAddress"))
                    _lgName = Nes(_Dt.Rows(0)("FLoginName"))
                    _lgPwd = Nes(_Dt.Rows(0)("FLoginPwd"))
                    _lgDbName = Nes(_Dt.Rows(0)("FDBName"))
                    _sysPath = Nes(_Dt.Rows(0)("FGroupAddress"))
                    _sysPwd = Nes(_Dt.Rows(0)("FGroupPwd"))

                    ' A stored FType outside the combo's range makes this assignment throw, which
                    ' the Catch below logs and reports.
                    cbSys.SelectedIndex = _Type

                    ' File mode fills only txtPath; the loaded database name and login still sit
                    ' in the fields and are saved again later.
                    If _Type = 0 Then
                        gbAccess.Visible = True
                        gbSQL.Visible = False
                        txtPath.Text = _lgServer
                    Else
                        gbAccess.Visible = False
                        gbSQL.Visible = True
                        txtServer.Text = _lgServer
                        txtDBName.Text = _lgDbName
                        txtSQLLoginName.Text = _lgName
                        txtSQLLoginPwd.Text = _lgPwd
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub SaveConnectSet()
        Try
            Dim _Sql As String
            _Sql = ""
            Dim _Type As Integer = cbSys.SelectedIndex

            ' In file mode _lgDbName is not taken from the form, so it keeps the value read on
            ' load.
            If _Type = 0 Then
                _lgServer = txtPath.Text.Trim
                _lgName = _kisUserName
                _lgPwd = _kisUserPwd
                _sysPath = _kisSysPath
                _sysPwd = _kisSysPwd
            Else
                _lgServer = txtServer.Text.Trim
                _lgDbName = txtDBName.Text.Trim
                _lgName = txtSQLLoginName.Text.Trim
                _lgPwd = txtSQLLoginPwd.Text.Trim
            End If

            ' Failure at any step (test connection, delete or insert) falls through to the same
            ' message, and the form stays open.
            If DBConnection() Then
                _Sql = "Delete from S_CNConnectSys"
                If ExecuteQuerys(_Sql, , ) Then
                    ' Single quotes are doubled so each value stays inside its SQL literal, e.g. a
                    ' path D:\O'Neil\a.mdb is written as 'D:\O''Neil\a.mdb'; FType stores the
                    ' combo index.
                    _Sql = "Insert into S_CNConnectSys(FType,FSysAddress,FDBName,FLoginName,FLoginPwd,FGroupAddress,FGroupPwd) values (" & cbSys.SelectedIndex & ",'" & _lgServer.Replace("'", "''") & "','" & _lgDbName.Replace("'", "''") & "','" & _lgName.Replace("'", "''") & "','" & _lgPwd.Replace("'", "''") & "','" & _sysPath.Replace("'", "''") & "','" & _sysPwd.Replace("'", "''") & "')"
                    If ExecuteQuerys(_Sql, , ) Then
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
            MessageBox.Show("无法连接数据库。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Shows its own message when the file is missing, so callers just return an empty string
    ''' without further notice.
    ''' </summary>
    Private Function CheckPath(ByVal _Path As String) As Boolean
        On Error Resume Next
        If Not System.IO.File.Exists(_Path) Then
            MessageBox.Show("指定的数据文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' 测试数据库的联接
    ''' </summary>
    ''' <returns>True 联接正常 False联接不正常</returns>
    ''' <remarks></remarks>
    Private Function DBConnection() As Boolean
        Try
            ' An empty string means validation already failed and has shown its message, so no
            ' connection is tried.
            Dim _cnString As String = GetConnectString()
            If _cnString = "" Then
                Return False
            End If

            If ConnectDB(_cnString) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Function GetConnectString() As String
        Try
            Dim _ConnectString As String = ""
            mDbType = cbSys.SelectedIndex
            Select Case mDbType
                Case eDataBaseType.KisBiaozhunMini
                    ' SaveConnectSet set _lgServer to this same trimmed text, so a missing file
                    ' stops here and the later check on _lgServer repeats it.
                    If Not CheckPath(txtPath.Text.Trim) Then
                        Return ""
                    End If

                    _ConnectString = "Provider=Microsoft.Jet.OLEDB.4.0;"
                    ' E.g. with a path D:\a.mdb and a system password this yields
                    ' Provider=Microsoft.Jet.OLEDB.4.0;Data Source=D:\a.mdb;Jet OLEDB:Database
                    ' Password=...; followed by the workgroup part below.
                    _ConnectString = _ConnectString & "Data Source=" & _lgServer & ";"
                    If _sysPwd <> "" Then
                        _ConnectString = _ConnectString & "Jet OLEDB:Database Password=" & _sysPwd & ";"
                    End If
                    ' Once the first check passed, _lgServer is non-empty, so the workgroup user,
                    ' password and system database are always appended in practice.
                    If _lgServer <> "" Then
                        If Not CheckPath(_lgServer) Then
                            Return ""
                        End If
                        _ConnectString = _ConnectString & "User ID=" & _lgName & ";"
                        _ConnectString = _ConnectString & "Password=" & _lgPwd & ";"
                        _ConnectString = _ConnectString & "Jet OLEDB:System database=" & _sysPath & ";Persist Security Info=True;Jet OLEDB:Create System Database=True"
                    End If
                ' Server name, database name and login are required; an empty password is
                ' accepted.
                Case Else
                    If txtServer.Text.Trim = "" Then
                        MessageBox.Show("请输入服务器名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtServer.Focus()
                        Return ""
                    End If
                    If txtDBName.Text.Trim = "" Then
                        MessageBox.Show("请输入数据库名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtDBName.Focus()
                        Return ""
                    End If
                    If txtSQLLoginName.Text.Trim = "" Then
                        MessageBox.Show("请输入用户名。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        txtSQLLoginName.Focus()
                        Return ""
                    End If
                    ' Built straight from the text boxes, e.g. Driver={SQL
                    ' Server};Server=srv;UID=u;PWD=;database=db; for an empty password.
                    _ConnectString = "Driver={SQL Server};"
                    _ConnectString = _ConnectString & "Server=" & txtServer.Text.Trim & ";"
                    _ConnectString = _ConnectString & "UID=" & txtSQLLoginName.Text.Trim & ";"
                    _ConnectString = _ConnectString & "PWD=" & txtSQLLoginPwd.Text.Trim & ";"
                    _ConnectString = _ConnectString & "database=" & txtDBName.Text.Trim & ";"
            End Select

            Return _ConnectString

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
            Return ""
        End Try
    End Function


    ''' <summary>
    ''' 连接数据库
    ''' </summary>
    ''' <param name="_cnString">ADO联接字符串</param>
    ''' <returns>联接失败返回 Nothing 成功返回 Connection 对象</returns>
    ''' <remarks></remarks>
    Private Function AdoConnection(ByVal _cnString As String) As Connection
        ' The first attempt uses the given string; if it throws, the error is logged and a second
        ' string from getConnString1 is tried on the same object.
        Dim cnAdo As New Connection
        Try
            Try
                cnAdo.Open(_cnString) ''尝试第一种联接方式
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                cnAdo.Open(getConnString1) ''尝试第二种联接方式
            End Try

            ' The return value is taken before Finally runs, so clearing the local variable there
            ' does not affect the object the caller receives.
            Return cnAdo

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNCDB001", "数据库连接失败。")

            Return Nothing
        Finally
            cnAdo = Nothing
        End Try
    End Function

    ''' <summary>
    ''' Only file mode yields a string, using the ACE 12.0 provider and just the database password,
    ''' without the workgroup settings; for any other type it returns an empty string.
    ''' </summary>
    Private Function getConnString1() As String
        Try
            Dim _ConnectString As String = ""
            mDbType = cbSys.SelectedIndex
            Select Case mDbType
                Case eDataBaseType.KisBiaozhunMini
                    If Not CheckPath(_lgServer) Then
                        Return ""
                    End If
                    _ConnectString = "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;"
                    _ConnectString = _ConnectString & "Data Source=" & _lgServer & ";"
                    If _sysPwd <> "" Then
                        _ConnectString = _ConnectString & "Jet OLEDB:Database Password=" & _sysPwd & ";"
                    End If
            End Select
            Return _ConnectString
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function
    ''' <summary>
    ''' 连接数据库
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ConnectDB(ByVal _cnString As String) As Boolean
        Try
            If _cnString = "" Then
                Return False
            End If

            ' The opened connection is kept in mCnADO only for the test and closed again.
            mCnADO = AdoConnection(_cnString)
            If mCnADO Is Nothing Then
                Return False
            Else
                mCnADO.Close()
                Return True
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNCDB002", "数据库连接失败。")
            Return False
        End Try
    End Function

    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Try
            Dim openFile As New System.Windows.Forms.OpenFileDialog()

            openFile.Filter = "(所有文件)*.*|*.*"
            ' The dialog result is not checked; an empty FileName is what marks a cancelled
            ' choice.
            openFile.ShowDialog()
            If openFile.FileName = "" Then
                Exit Sub
            End If
            txtPath.Text = openFile.FileName
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
