' Shared helpers for a Windows Forms program, built around two module-level OLE DB connections to
' Jet database files (a data database and a template database). OpenConnections opens them, and
' the query helpers then pick one by ConnType. On failure, most helpers write to the text log
' through WriteErrorLogs, show MsgShow with a numbered code, and return Nothing, False or -1
' rather than throwing; SelectParams and ExecuteParams can be told to throw instead. Settings live
' in an XML DataSet file whose tables act as sections, so Section must be set before ReadIni or
' WriteIni, and each call rereads the whole file (and WriteIni rewrites it). The remaining helpers
' look up processes by program name, escape text for SQL literals and LIKE patterns, filter
' keypresses in numeric text boxes, check input for special characters and extract archives.
Option Explicit On
Imports System
Imports System.Data
Imports System.Data.OleDb
Imports System.Runtime.InteropServices 'For SetForegroundWindow & ShowWindowAsync APIEndSnippet
Imports System.Drawing
Imports System.IO.File
Imports System.Text
Imports System.IO

Public Module ModCommon
#Region "Win32 APIEndSnippet"
    ''' <summary>
    ''' Win32 declarations with empty bodies: the DllImport attribute binds each call to the User32
    ''' export of the same name.
    ''' </summary>
    <DllImport("User32.dll")> _
    Public Function SetForegroundWindow(ByVal hWnd As IntPtr) As Boolean

    End Function


    <DllImport("User32.dll")> _
    Public Function ShowWindowAsync(ByVal hWnd As IntPtr, ByVal cmdShow As Integer) As Boolean

    End Function
#End Region

    Public Enum DataType
        NoType = (-1)
        Text = 0
        Num = 1
        Bool = 2
        Dates = 3
    End Enum

    ''' <summary>
    ''' Chooses which of the two shared connections a helper uses; DATA maps to oOlecon and Template
    ''' to Templcn.
    ''' </summary>
    Public Enum ConnType
        DATA = 0
        Template = 1
    End Enum

    ''' <summary>
    ''' oOlecon and Templcn are shared by every database helper in this module, and only
    ''' OpenConnections assigns them.
    ''' </summary>
    Public oOlecon As OleDbConnection
    Public Templcn As OleDbConnection


    Public Const msgTitle As String = "信息提示"
    ''' <summary>
    ''' Paths are built by plain concatenation, so MainPath "C:\App\" gives "C:\App\ini\Log.txt" for
    ''' the log and "C:\App\bin\..." for the extractor.
    ''' </summary>
    Public MainPath As String = ""
    Public newfileName As String = ""
    Public bilFile As String
    Public iniExcel As String
    Public iniFile As String
    Public dbSysTFile As String
    Public PrintFile As String
    Public OffSetFile As String
    Public _AutoUpdate As Boolean = False
    '*****************************************************************************
    '*******************************************************************
    '程序名称：显示消息模块
    '程序说明：弹出消息框
    '创建时间: 2007-11-13
    '*********************************************************************
    Public Sub MsgShow(ByRef ex As Exception, ByVal NO As String, Optional ByVal info As String = "", Optional ByVal title As String = "")
        Try
            If title = "" Then title = msgTitle
            ' The dialog is modal, so the caller's code does not continue until the user closes
            ' it.
            Dim msgfrm As New frmMsg(ex, NO, info, title)
            msgfrm.ShowDialog()

            msgfrm.Dispose()
            msgfrm = Nothing
            ' Forces a collection and waits for finalizers once the dialog has been disposed.
            GC.Collect()
            GC.WaitForPendingFinalizers()

        Catch ex1 As Exception
            ' Falls back to a plain message box showing the full exception text when the dialog
            ' itself fails.
            MessageBox.Show(ex1.ToString, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub


    ''' <summary>
    ''' The error code that MsgShow shows for a numbered error site, e.g. "04001".
    ''' </summary>
    Public Function GetErrorCode(ByVal code As String) As String
        ' Only trims surrounding whitespace, so " 04001 " gives "04001".
        Return code.Trim()
    End Function

    '*******************************************************************
    '程序名称：写入日志文件
    '程序说明：
    '创建时间: 2012-8-27
    '*********************************************************************
    Public Sub WriteErrorLogs(ByVal _ex As String)
        Try
            Dim _str As String
            ' Each entry is a timestamp line, the message, then a blank line that separates it
            ' from the next entry.
            _str = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + Environment.NewLine
            _str = _str & _ex & Environment.NewLine
            _str = _str & Environment.NewLine

            Dim _FileName As String
            _FileName = MainPath & "ini\Log.txt"
            ' An existing log is appended to; otherwise it is created first. Any failure, such as
            ' a missing ini folder, goes only to the debug output, so logging never throws to the
            ' caller.
            If Exists(_FileName) Then
                AppendAllText(_FileName, _str)
            Else
                Dim f As FileStream = Create(_FileName)  '建立一个文件，覆盖已经存在的文件，并返回一个流
                f.Close()  '关闭流
                WriteAllText(_FileName, _str)  '写入文件
            End If
        Catch ex As Exception
            Debug.WriteLine(ex.ToString())
        End Try
    End Sub

    '*******************************************************************
    '程序名称：没有权限信息提示
    '程序说明：
    '创建时间: 2007-11-26
    '*********************************************************************
    Public Sub MsgInfo()
        MessageBox.Show("您没有使用此功能的权限。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
    End Sub

    ''' <summary>
    ''' A process's program name without ".exe", as Process.ProcessName gives it. Mono names every
    ''' other managed program after the runtime ("mono-sgen"): there it is the first .exe on the
    ''' process's command line. A process that ends while it is looked at gives "".
    ''' </summary>
    Public Function ProgramName(ByVal p As Process) As String
        Try
            ' Process.ProcessName throws InvalidOperationException once the process has exited,
            ' which the Catch turns into "".
            Dim n As String = p.ProcessName
            Dim cmd As String = "/proc/" & p.Id & "/cmdline"
            If n.StartsWith("mono") AndAlso File.Exists(cmd) Then
                ' /proc/<id>/cmdline separates arguments with NUL characters. For
                ' "mono\0/opt/app/Foo.exe\0-x", the first argument ending in .exe is
                ' "/opt/app/Foo.exe", giving "Foo".
                For Each a As String In ReadAllText(cmd).Split(ChrW(0))
                    ' Backslashes become slashes so that Windows-style paths also split on Unix:
                    ' "C:\App\Foo.exe" gives "Foo".
                    If a.EndsWith(".exe", StringComparison.OrdinalIgnoreCase) Then Return Path.GetFileNameWithoutExtension(a.Replace("\", "/"))
                Next
            End If
            Return n
        Catch ex As Exception When TypeOf ex Is InvalidOperationException OrElse TypeOf ex Is IOException
            Return ""
        End Try
    End Function

    ''' <summary>The running copies of a program by its ProgramName (any case), as Process.GetProcessesByName.</summary>
    Public Function GetProcessesByName(ByVal name As String) As Process()
        Dim found As New List(Of Process)
        ' Compares names case-insensitively. A process that throws while being inspected is
        ' skipped, and one that gives "" matches only an empty name.
        For Each p As Process In Process.GetProcesses()
            Try
                If String.Compare(ProgramName(p), name, True) = 0 Then found.Add(p)
            Catch ex As Exception
            End Try
        Next
        Return found.ToArray
    End Function

    '*******************************************************************
    '程序名称：读取Main图标
    '程序说明：
    '创建时间: 2008-02-22
    '*********************************************************************
    Public Function GetIcon() As Icon
        Try
            ' The icon is loaded from that file only if it exists; a missing file or a load error
            ' gives Nothing, so callers must allow for no icon.
            Dim _Path As String = MainPath & "\ini\main.dll"
            Dim _FileInfo As New FileInfo(_Path)
            If _FileInfo.Exists Then
                Return New Icon(_Path)
            Else
                Return Nothing
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return Nothing
        End Try
    End Function

#Region "  打开连接 OpenConnections 连接数据库 "
    '*******************************************************************
    '程序名称：打开数据库
    '程序说明：
    '创建时间: 2007-11-16
    '*********************************************************************
    Public Function OpenConnections(ByVal mFileName As String, Optional ByVal _cnType As ConnType = ConnType.DATA) As Boolean
        Try
            ' Blank names return False silently, while a missing file warns the user before
            ' returning False.
            If mFileName.Trim() = "" Then
                Return False
            End If

            If Not (File.Exists(mFileName.Trim())) Then
                MessageBox.Show("""" + mFileName.Trim() + """文件已经不存在！", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Dim _sql As String
            ' The file name is inserted untrimmed. dbSysTFile names the Jet workgroup file and
            ' must be set before the first call.
            _sql = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mFileName & ";Jet OLEDB:System Database=" & dbSysTFile & ";User ID=administrator;Password=YOUR_DB_PASSWORD;"
            If _cnType = ConnType.Template Then
                If Templcn Is Nothing Then Templcn = New OleDbConnection()
                ' An open connection is closed before its connection string is replaced, because
                ' ConnectionString can only be changed while the connection is closed.
                If Not Templcn.State = ConnectionState.Closed Then
                    Templcn.Close()
                    Templcn.Dispose()
                End If
                Templcn.ConnectionString = _sql
                Templcn.Open()
            Else
                If oOlecon Is Nothing Then oOlecon = New OleDbConnection()
                If Not oOlecon.State = ConnectionState.Closed Then
                    oOlecon.Close()
                    oOlecon.Dispose()
                End If
                oOlecon.ConnectionString = _sql
                oOlecon.Open()
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ' Errors here are logged, shown under code 43000, and reported as False, so callers
            ' check the return value rather than catch.
            MsgShow(ex, "43000", "连接数据库出错。")
            Return False
        End Try

    End Function
#End Region

#Region "  关闭连接 CloseDataConnections 关闭数据库 "
    '*******************************************************************
    '程序名称：关闭数据库
    '程序说明：
    '创建时间: 2007-11-16
    '*********************************************************************
    Public Function CloseDataConnections() As Boolean
        Try
            ' When the connection was never created, the function falls through and returns the
            ' default False without any message.
            If Not oOlecon Is Nothing Then
                If Not oOlecon.State = ConnectionState.Closed Then
                    oOlecon.Close()
                    oOlecon.Dispose()
                End If
                Return True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43005", "关闭数据库出错。")
            Return False
        End Try
    End Function
#End Region

#Region "  关闭连接 CloseTempConnections 关闭报表数据库 "
    '*******************************************************************
    '程序名称：关闭报表数据库
    '程序说明：
    '创建时间: 2008-02-22
    '*********************************************************************
    Public Function CloseTempConnections() As Boolean
        Try
            ' Same rule as CloseDataConnections, applied to the template connection.
            If Not Templcn Is Nothing Then
                If Not Templcn.State = ConnectionState.Closed Then
                    Templcn.Close()
                    Templcn.Dispose()
                End If
                Return True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43006", "关闭数据库出错。")
            Return False
        End Try
    End Function
#End Region

#Region "  查询记录函数 SelectRecord "
    '*******************************************************************
    '程序名称：查询记录函数
    '程序说明：
    '创建时间: 2007-11-20
    '*********************************************************************
    Public Function SelectRecord(ByVal selectCommand As String, Optional ByVal _cnType As ConnType = ConnType.DATA _
                                 , Optional ByVal ShowError As Boolean = True) As DataSet

        Try
            Dim sqlcmdadp As New OleDbCommand
            With sqlcmdadp
                ' The command uses whichever shared connection the type selects; Fill opens a
                ' closed connection for the duration of the query and restores its state
                ' afterwards.
                If _cnType = ConnType.Template Then
                    .Connection = Templcn
                Else
                    .Connection = oOlecon
                End If

                .CommandText = selectCommand
                .CommandType = CommandType.Text
            End With
            Dim Cmd_Adp As New OleDbDataAdapter(sqlcmdadp)
            Dim ds As New DataSet
            Cmd_Adp.Fill(ds)
            sqlcmdadp.Dispose()
            Cmd_Adp.Dispose()
            ' The DataSet holds one table per result set, so callers usually read Tables(0).
            Return ds
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            If ShowError Then MsgShow(ex, "43001", "查询出现异常！")
            ' Failures are always logged, but the dialog appears only when ShowError is True.
            ' Nothing is returned, so callers must test for it before touching Tables.
            Return Nothing
        End Try
    End Function
#End Region

#Region "  执行查询函数 ExecuteQuerys "
    '*******************************************************************
    '程序名称：执行查询函数
    '程序说明：
    '创建时间: 2007-11-20
    '*********************************************************************
    Public Function ExecuteQuerys(ByVal selectCommand As String, Optional ByVal _cnType As ConnType = ConnType.DATA _
                                  , Optional ByVal ShowError As Boolean = True) As Boolean
        Try

            Dim sqlcmdadp As New OleDbCommand
            With sqlcmdadp
                If _cnType = ConnType.Template Then
                    .Connection = Templcn
                Else
                    .Connection = oOlecon
                End If

                .CommandText = selectCommand
                .CommandType = CommandType.Text
                ' ExecuteNonQuery needs the selected connection to be open already; this helper
                ' does not open it.
                .ExecuteNonQuery()
                .Dispose()
            End With
            sqlcmdadp = Nothing
            Return True
        Catch ex As Exception
            ' With ShowError False, a failure is neither logged nor shown and only the False
            ' result reports it.
            If ShowError Then
                WriteErrorLogs(ex.ToString())
                MsgShow(ex, "43002", "执行出现异常！")
            End If
            Return False
        End Try
    End Function
#End Region

#Region "  参数查询函数 SelectParams / ExecuteParams "
    '*******************************************************************
    '程序说明：? 参数按顺序取 values。出错时 ShowError 为 Nothing 则抛出，
    '          否则记日志（True 时再提示）并返回 Nothing / -1。
    '*********************************************************************
    Public Function SelectParams(ByVal selectCommand As String, ByVal _cnType As ConnType, ByVal ShowError As Boolean? _
                                 , ByVal ParamArray values() As Object) As DataTable
        Try
            ' The Using blocks dispose the command and the adapter even when Fill throws.
            Using cmd As New OleDbCommand(selectCommand, If(_cnType = ConnType.Template, Templcn, oOlecon))
                For Each v As Object In values
                    ' OLE DB binds "?" placeholders by position and ignores the name: for "SELECT
                    ' * FROM T WHERE A=? AND B=?" with values 5, "x", A gets 5 and B gets "x".
                    cmd.Parameters.AddWithValue("?", v)
                Next
                Dim dt As New DataTable
                Using adp As New OleDbDataAdapter(cmd)
                    adp.Fill(dt)
                End Using
                Return dt
            End Using
        Catch ex As Exception
            ' ShowError has three states: Nothing rethrows the original exception, False only
            ' logs, and True logs and shows the dialog.
            If Not ShowError.HasValue Then Throw
            WriteErrorLogs(ex.ToString())
            If ShowError Then MsgShow(ex, "43001", "查询出现异常！")
            Return Nothing
        End Try
    End Function

    Public Function ExecuteParams(ByVal selectCommand As String, ByVal _cnType As ConnType, ByVal ShowError As Boolean? _
                                  , ByVal ParamArray values() As Object) As Integer
        Try
            Dim cn As OleDbConnection = If(_cnType = ConnType.Template, Templcn, oOlecon)
            Using cmd As New OleDbCommand(selectCommand, cn)
                For Each v As Object In values
                    cmd.Parameters.AddWithValue("?", v)
                Next
                ' Unlike ExecuteQuerys, this opens the selected connection when it is not open,
                ' and leaves it open afterwards.
                If cn.State <> ConnectionState.Open Then cn.Open()
                ' Returns the affected-row count, or -1 on failure when ShowError has a value.
                Return cmd.ExecuteNonQuery()
            End Using
        Catch ex As Exception
            If Not ShowError.HasValue Then Throw
            WriteErrorLogs(ex.ToString())
            If ShowError Then MsgShow(ex, "43002", "执行出现异常！")
            Return -1
        End Try
    End Function
#End Region

#Region "  字符串处理函数  CheckSQL "
    '*******************************************************************
    '程序名称：处理在SQL语句中产生特殊符号'的函数
    '程序说明：'符号是 “ 文字” 是表示文本
    '创建时间: 2007-11-20
    '*********************************************************************
    Public Function CheckSQL(ByVal strSQL As String) As String
        Try
            If Not IsNothing(strSQL) Then
                ' Doubling each quote keeps the value inside a quoted SQL literal: "O'Brien"
                ' becomes "O''Brien", and Nothing becomes "".
                strSQL = Strings.Replace(strSQL, "'", "''")
            Else
                strSQL = ""
            End If
            CheckSQL = strSQL
            Return CheckSQL
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43007")
            Return ""
        End Try
    End Function

    Public Function EscapeLikeValue(ByVal valueWithoutWildcards As String) As String
        On Error Resume Next
        Dim sb As StringBuilder = New StringBuilder()
        Dim i As Integer = 0
        ' Each wildcard or bracket character is wrapped in brackets so that LIKE matches it
        ' literally: "50%" gives "50[%]", "a[1]" gives "a[[]1[]]", and "a'b" gives "a''b".
        While i < valueWithoutWildcards.Length
            Dim ch As Char = valueWithoutWildcards(i)
            Select Case ch
                Case "*", "%", "[", "]"
                    sb.Append("[").Append(ch).Append("]")
                Case "'"
                    sb.Append("''")
                Case Else
                    sb.Append(ch)
            End Select
            ' Advances i by one; the Math.Max result is discarded.
            System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
        End While
        Return sb.ToString
    End Function

#End Region

#Region "  执行查询函数 ExecuteNonQuerys 返回受影响行数"
    '*******************************************************************
    '程序名称：
    '程序说明：执行查询函数 ExecuteNonQuerys 返回受影响行数
    '创建时间: 2009-07-27
    '*********************************************************************
    Public Function ExecuteNonQuerys(ByVal sql As Collection, ByVal cn As OleDbConnection) As Integer
        Try
            ' A missing connection or an empty collection gives -1 without running anything.
            If cn Is Nothing Then Return -1
            If sql.Count > 0 Then
                Dim arrsql(sql.Count - 1) As String
                ' A VB Collection is indexed from 1, so item i lands at array slot i - 1 before
                ' the array overload runs.
                For i As Integer = 1 To sql.Count
                    arrsql(i - 1) = sql(i)
                Next
                Return ExecuteNonQuerys(arrsql, cn)
            End If
            Return -1
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43002")
            Return -1
        End Try
    End Function

    Public Function ExecuteNonQuerys(ByVal sql() As String, ByVal cn As OleDbConnection) As Integer
        Dim cnt As Integer = 0

        Dim tr As IDbTransaction = Nothing
        Try
            ' BeginTransaction needs an open connection. All statements then share one transaction
            ' on one reused command.
            tr = cn.BeginTransaction()

            Dim cmd As IDbCommand = cn.CreateCommand()
            cmd.Transaction = tr

            For i As Integer = 0 To UBound(sql)
                cmd.CommandText = sql(i)
                ' Adds up the affected rows across statements: three statements affecting 2, 0 and
                ' 5 rows give 7.
                cnt += cmd.ExecuteNonQuery()
            Next
            tr.Commit()

        Catch ex As Exception
            ' Any failure rolls back every statement already run and reports -1; nothing is logged
            ' or shown here.
            cnt = -1
            If Not tr Is Nothing Then
                tr.Rollback()
            End If
        End Try
        Return cnt
    End Function

#End Region

#Region "  获取自增量函数 GetAutoID"
    '*******************************************************************
    '程序名称：
    '程序说明：获取最近插入记录的自增量
    '创建时间: 2011-07-14
    '*********************************************************************
    Public Function GetAutoID() As Integer
        Try
            ' @@IDENTITY is read on the DATA connection, so it must run on that same open
            ' connection right after the insert whose key is wanted. The Object result is
            ' converted to Integer on return.
            Return SelectRecord("SELECT @@IDENTITY").Tables(0).Rows(0)(0)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Function
#End Region

#Region "  Ini文件扩展  Section ReadIni WriteIni "

    ''' <summary>
    ''' The section name shared by ReadIni and WriteIni; it names the table inside the settings
    ''' DataSet, and both give up when it is empty.
    ''' </summary>
    Private _Section As String = ""

    Public Property Section() As String
        Get
            Return _Section
        End Get
        Set(ByVal value As String)
            _Section = value
        End Set
    End Property


    Public Function getdsIni(Optional ByVal _printSet As String = "") As DataSet
        Try
            Dim _ds As New DataSet
            If _printSet = "" Then
                ' A Nothing iniFile also equals "" under VB string comparison, so an unset path
                ' gives Nothing rather than an exception.
                If iniFile = "" Then
                    Return Nothing
                End If
                ' ReadSchema restores the column types saved with the file. A passed path reads
                ' that file instead of iniFile.
                _ds.ReadXml(iniFile, XmlReadMode.ReadSchema)
            Else
                _ds.ReadXml(_printSet, XmlReadMode.ReadSchema)
            End If
            If _ds Is Nothing Then
                Return Nothing
            End If

            Return _ds
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return Nothing
        End Try
    End Function
    '*******************************************************************
    '程序名称：读取配置文件
    '程序说明：
    '创建时间: 2007-11-28
    '*********************************************************************
    Public Function ReadIni(ByVal KeyName As String, Optional ByVal DefaultValue As String = "") As String
        Try
            Dim _ds As DataSet
            _ds = getdsIni()
            If _ds Is Nothing Then Return ""
            If _Section = "" Then Return ""
            Dim _dt As DataTable
            _dt = _ds.Tables(_Section)
            ' Rows hold FKeyName/FKeyValue pairs. A missing section table leaves _dt as Nothing,
            ' so Select throws and the Catch returns "" after the dialog.
            Dim curRow() As DataRow = _dt.Select("FKeyName='" & KeyName & "'")

            If curRow.Length > 0 Then
                ' Only the first matching row is used; with no match the caller's DefaultValue
                ' comes back unchanged.
                DefaultValue = curRow(0)("FKeyValue")
            End If
            _ds.Dispose()
            Return DefaultValue
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43003", "获取配置文件出错。")
            Return ""
        End Try
    End Function

    '*******************************************************************
    '程序名称：写入配置文件
    '程序说明：
    '创建时间: 2007-11-28
    '*********************************************************************
    Public Function WriteIni(ByVal KeyName As String, ByVal KeyValue As String) As Boolean
        Try
            Dim _ds As DataSet
            _ds = getdsIni()
            If _ds Is Nothing Then Return False
            If _Section = "" Then Return False

            Dim _dt As DataTable
            _dt = _ds.Tables(_Section)
            Dim curRow() As DataRow = _dt.Select("FKeyName='" & KeyName & "'")
            Dim dr As DataRow
            If curRow.Length > 0 Then
                dr = curRow(0)
                ' An existing key is removed and re-added rather than edited, so the updated row
                ' moves to the end of the table.
                _dt.Rows.Remove(dr)
            End If

            dr = _dt.NewRow
            With dr
                .BeginEdit()
                .Item("FKeyName") = KeyName
                .Item("FKeyValue") = KeyValue
                .EndEdit()
            End With
            _dt.Rows.Add(dr)
            _ds.AcceptChanges()
            ' AcceptChanges comes first so that the written file holds plain current rows. The
            ' whole DataSet is saved with its schema, always to iniFile.
            _ds.WriteXml(iniFile, XmlWriteMode.WriteSchema)
            If Not _ds Is Nothing Then
                _ds.Dispose()
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43004", "写入配置文件出错。")
            Return False
        End Try
    End Function

    Public Sub deleteAllPrint()
        Try
            Dim _ds As DataSet
            _ds = getdsIni(PrintFile)
            If _ds Is Nothing Then
                Return
            End If
            Dim _dt As DataTable
            _dt = _ds.Tables("AllPrintSet")
            ' An empty filter selects every row, but only the first row of AllPrintSet is removed
            ' before PrintFile is rewritten.
            Dim curRow() As DataRow = _dt.Select("")
            Dim dr As DataRow
            If curRow.Length > 0 Then
                dr = curRow(0)
                _dt.Rows.Remove(dr)
            End If

            _ds.AcceptChanges()
            _ds.WriteXml(PrintFile, XmlWriteMode.WriteSchema)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "43009", "设置打印参数出错。")
        End Try
    End Sub
#End Region

#Region "限制录入数字"
    '------------------------------------------------
    '限制录入数字
    '------------------------------------------------
    Public Sub limitMoney(ByVal e As System.Windows.Forms.KeyPressEventArgs, ByVal txt As System.Windows.Forms.TextBox)
        On Error Resume Next
        ' Keys other than digits, Backspace, "." and "-" are blocked at once.
        If Not Char.IsDigit(e.KeyChar) AndAlso Asc(e.KeyChar) <> CType(Keys.Back, Byte) Then
            If e.KeyChar <> "." AndAlso e.KeyChar <> "-" Then
                e.Handled = True
                Exit Sub
            End If

        End If
        ' A second "." or "-" is rejected wherever the first one stands in the text: with "12.5"
        ' in the box, typing "." is swallowed, while Backspace and digits fall through to Handled
        ' = False.
        If (e.KeyChar = ".") And (InStr(txt.Text, ".") > 0) Then
            e.Handled = True
        ElseIf (e.KeyChar = "-") And (InStr(txt.Text, "-") > 0) Then
            e.Handled = True
        Else
            e.Handled = False
        End If
    End Sub
#End Region

    Public Function winRar(ByVal _sourcefilePath As String, ByVal ExtractToPath As String) As Boolean
        '解压文件
        Try

            ' The extractor executable is expected under MainPath\bin; when it is missing the
            ' function returns False without logging.
            Dim _winrarStr As String = MainPath & "bin\HaoZipC.exe"
            If Not System.IO.File.Exists(_winrarStr) Then
                Return False
            End If

            Using oproUnzip As New System.Diagnostics.Process
            oproUnzip.StartInfo.FileName = _winrarStr
            oproUnzip.StartInfo.CreateNoWindow = True
            ' Both paths are wrapped in quotes so that paths with spaces stay single arguments; a
            ' closing "\" would escape the quote after it, so the folder is passed without it.
            oproUnzip.StartInfo.Arguments = "x " & """" & _sourcefilePath & """ -o""" & ExtractToPath.TrimEnd("\"c) & """ -y"
            oproUnzip.StartInfo.WindowStyle = ProcessWindowStyle.Hidden

            oproUnzip.Start()
            If Not oproUnzip Is Nothing Then
                ' Blocks until the extractor exits, then the exit code is examined.
                oproUnzip.WaitForExit()
                Dim _a As Integer = oproUnzip.ExitCode
                ' Only exit code 0 counts as success. A non-zero code, or an exception (which is
                ' logged), gives False.
                If _a <> 0 Then
                    Return False
                End If
            End If
            Return True
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
        Return False
    End Function
    '*******************************************************************
    '程序名称：检查字符
    '程序说明：
    '创建时间: 2007-11-20
    '*********************************************************************
    Public Function CheckSpecialChar(ByVal str As String, Optional ByVal _IsShowInfo As Boolean = True) As Boolean
        Try

            ' Each listed character found in the trimmed text counts once per occurrence, so any
            ' count above zero fails the check.
            Dim arrChar() As Char = {"!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "<", ">", "?", ":", """", "{", "}", ",", "/", "\", ".", "|", ";", "'"}
            Dim tc() As Char = str.Trim.ToCharArray
            Dim cnt As Integer = 0
            For i As Integer = 0 To arrChar.Length - 1
                For j As Integer = 0 To tc.Length - 1
                    If arrChar(i) = tc(j) Then cnt += 1
                Next
            Next
            ' The message is optional, but the False result is not. A Nothing input throws at Trim
            ' and also returns False after logging.
            If cnt > 0 Then
                If _IsShowInfo Then
                    MessageBox.Show("您输入的字符不能包含下列任何字符之一： " + vbCrLf + vbCrLf + "! @ # $ % & * ( ) < > ? :"" { } , / \ . | ; '", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
                End If
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return False
        End Try
    End Function

End Module
