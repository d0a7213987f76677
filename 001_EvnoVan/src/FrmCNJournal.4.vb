' Pulls cash journal rows from an external accounting database and links the journal to voucher
' and bill templates. The menu handlers preview or print vouchers for selected grid rows, export
' the bound table to Excel, open an import dialog, and open the template selection, field mapping
' and bill editing dialogs. DownLoadData first reads connection settings from S_CNConnectSys into
' form fields (mType, mSysAddress, mDBName and the login fields); GetConnectString, getConnString1
' and CommonRecords read those fields, so they must be loaded before either builder runs. Fetched
' rows become inserts into S_CNJournal, rows already imported are skipped, and the grid is
' reloaded. ProcessCmdKey maps keyboard shortcuts onto the same handlers.
Imports ADODB
Imports System.Data.SqlClient
Imports System.IO
Imports Microsoft.Win32
Imports Microsoft.VisualBasic.DateAndTime
Imports System.Management
Imports CommonClass.ModCommon

Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Kinds of external system, matched against the FType value read into mType. KisBiaozhunMini
    ''' (0) is reached through OleDb on a database file. In CommonRecords every other value goes
    ''' through SqlClient, while GetConnectString builds a string only for KisBiaozhunMini and EAS
    ''' and returns an empty string for the rest.
    ''' </summary>
    Private Enum eDataBaseType
        KisBiaozhunMini = 0        '标准迷你版
        KisPro = 1                 '专业版
        K3 = 2                     'K3
        EAS = 3                    'EAS
    End Enum

#Region "菜单栏"
    ''' <summary>
    ''' Builds a voucher for only the first selected grid row, using its FID, and then stops, so any
    ''' other selected rows are ignored.
    ''' </summary>
    Private Sub tsPreviewVoucher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreviewVoucher.Click
        Try
            ' A voucher template must already be chosen (mNoteID), otherwise the user is told and
            ' nothing is built.
            If mNoteID = "" Then
                MessageBox.Show("请选择凭证模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim str As String
            str = ""
            For i As Integer = 0 To dgvInfo.RowCount - 1
                If dgvInfo.Rows(i).Selected Then
                    str = Nes(dgvInfo.Rows(i).Cells("FID").Value)
                    CreateVoucher(str)
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints a voucher for every selected row whose FID is not empty, one PrintVoucher call per
    ''' row in grid order.
    ''' </summary>
    Private Sub tsPrintVoucher_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrintVoucher.Click
        Try
            If mNoteID = "" Then
                MessageBox.Show("请选择凭证模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim str As String
            str = ""
            ' _m is reset once before the loop, so every PrintVoucher call in this batch starts
            ' from zero.
            _m = 0
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    str = Nes(dgvInfo.Rows(i).Cells("FID").Value)
                    ' Rows with an empty FID, such as a blank new row, are skipped instead of
                    ' being printed.
                    If str <> "" Then
                        PrintVoucher(str)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Because this handler exists, the grid does not show its default error dialog for bad cell
    ''' values; such errors are simply dropped.
    ''' </summary>
    Private Sub dgvInfo_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgvInfo.DataError
        Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub dgvInfo_ColumnDisplayIndexChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvInfo.ColumnDisplayIndexChanged
    End Sub

    ''' <summary>
    ''' Runs before each row is painted, so SetSpeRowsColor is called once for every visible row on
    ''' every repaint.
    ''' </summary>
    Private Sub dgvInfo_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvInfo.RowPrePaint
        SetSpeRowsColor()
    End Sub
#End Region

#Region "导入导出数据事件"
    '引出EXCEL
    Private Sub tsExeclOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExeclOut.Click
        Try
            Cursor = Cursors.WaitCursor
            ' Export works only when the grid is bound. The CType assumes the source is a
            ' DataTable; any other type throws, and the catch logs it and restores the cursor.
            If dgvInfo.DataSource IsNot Nothing Then
                Dim mTable As DataTable = CType(dgvInfo.DataSource, DataTable)
                Dim mDataSet As New DataSet_Excel(mTable, "")
                ' The grid table is saved through DataSet_Excel under the sheet or file name 日记账
                ' (journal).
                mDataSet.Save("日记账")
            Else
                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub

    '导入
    Private Sub tsDataIn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDataIn.Click
        Try
            ' The empty table only defines the column layout the import dialog expects; FID comes
            ' first, followed by the journal fields in display order.
            Dim dt As New DataTable
            dt.Columns.Add("FID")
            dt.Columns.Add("日期")
            dt.Columns.Add("出纳编号")
            dt.Columns.Add("对方科目")
            dt.Columns.Add("凭证号")
            dt.Columns.Add("结算方式")
            dt.Columns.Add("结算号")
            dt.Columns.Add("借方金额")
            dt.Columns.Add("贷方金额")
            dt.Columns.Add("摘要")
            dt.Columns.Add("部门")
            dt.Columns.Add("核算项目")
            dt.Columns.Add("往来单位")
            dt.Columns.Add("报销/付款人")
            ' The import dialog is given this form, the journal type and the account id, and is
            ' disposed once the modal call returns.
            Dim mImportData As New DataInsert(dt, "Journal")
            mImportData._Journal = Me
            mImportData._JournalType = Me.JourType
            mImportData._AcctID = acctID
            mImportData.ShowDialog()
            mImportData.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    '下载数据
    Private Sub DownLoadData()
        ' Downloads journal lines from the linked external system into S_CNJournal for the current
        ' account, skipping closed periods and rows already imported.
        Try
            Dim mDate, mCloseDate As Date 'mDate:凭证日期
            mCloseDate = GetCloseDate(acctID)
            ' Moves the close date back to the first day of its month: day 17 gives AddDays(1 -
            ' 17) = AddDays(-16), which is day 1. Source rows dated earlier than that are skipped
            ' below.
            mCloseDate = mCloseDate.AddDays(1 - mCloseDate.Day) '月修正
            mDate = Nothing
            Dim mSumMunber As String
            mSumMunber = ""
            Dim mDebit, mCredit, mExchRate As Double
            mDebit = 0
            mCredit = 0
            Dim mExp, mBulider, mGuid, mNumSide, mSql As String
            mExp = ""
            mGuid = ""
            mNumSide = ""
            mBulider = ""
            mExchRate = 1
            Dim mCol As New Collection
            mSql = ""
            Dim Insert_tb, tb As DataTable
            Insert_tb = Nothing
            tb = Nothing
            mSql = "Select * from S_CNConnectSys"
            ' Only the first settings row is used; the shared fields set here are what
            ' CommonRecords and the connection string builders read.
            Insert_tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            If Not Insert_tb Is Nothing AndAlso Insert_tb.Rows.Count > 0 Then
                mType = vNes(Insert_tb.Rows(0)("FType"))
                mSysAddress = Nes(Insert_tb.Rows(0)!FSysAddress)
                mDBName = Nes(Insert_tb.Rows(0)!FDBName)
                mLoginName = Nes(Insert_tb.Rows(0)!FLoginName)
                mLoginPwd = Nes(Insert_tb.Rows(0)!FLoginPwd)
                mGroupAddress = Nes(Insert_tb.Rows(0)!FGroupAddress)
                mGroupPwd = Nes(Insert_tb.Rows(0)!FGroupPwd)
                ' A type 0 (file-based) link needs only a file path; every other type also needs a
                ' database name and a login name, otherwise control jumps to the connection error
                ' message.
                If mType = 0 Then '标准迷你版
                    If mSysAddress = "" Then GoTo out
                Else '专业版
                    If mSysAddress = "" Or mDBName = "" Or mLoginName = "" Then GoTo out
                End If
                ' If CommonRecords returns Nothing (incomplete settings, no query for this journal
                ' type, or a connection or query failure), the user gets the same connection error
                ' message.
                Dim _rds As DataSet = CommonRecords(Me.mType)
                If _rds Is Nothing Then GoTo out
                Insert_tb = _rds.Tables(0)
                If Not Insert_tb Is Nothing Then
                    mSql = "Select * from S_CNJournal"
                    ' The whole existing journal is loaded once so that duplicates can be found in
                    ' memory instead of being queried for every source row.
                    tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
                    For i = 0 To Insert_tb.Rows.Count - 1
                        mDate = Convert.ToDateTime(Insert_tb.Rows(i)!日期)
                        ' Source rows dated before the first day of the close month are not
                        ' imported.
                        If mCloseDate > mDate Then Continue For
                        mNumSide = Nes(Insert_tb.Rows(i)!对方科目)
                        mDebit = vNes(Insert_tb.Rows(i)!借方金额)
                        mCredit = vNes(Insert_tb.Rows(i)!贷方金额)
                        mExp = Nes(Insert_tb.Rows(i)!摘要)
                        mSumMunber = Nes(Insert_tb.Rows(i)!凭证号)
                        mExchRate = vNes(Insert_tb.Rows(i)!汇率)
                        mBulider = Nes(Insert_tb.Rows(i)!制单人)
                        mGuid = Nes(Insert_tb.Rows(i)!FID)
                        If JourType = 0 Then
                            If tb IsNot Nothing Then
                                ' FInsertID stores the source FID, so a row is imported only once
                                ' per journal type; for example, source FID 42 with JourType 0 is
                                ' skipped when a row matching FInsertID='42' And JouranalType=0
                                ' already exists.
                                If tb.Select("FInsertID='" & mGuid & "' And JouranalType=" & JourType & "").Length > 0 Then Continue For
                            End If
                            ' Text values have embedded single quotes doubled so they stay inside
                            ' the SQL literals (a summary it's becomes it''s); amounts and the
                            ' exchange rate are written without quotes as numbers.
                            mSql = "Insert into S_CNJournal(" _
                                & "AddDate,Opposite,DebitMoney,Summary,VoucherNum,CreditMoney,Exchange,JouranalType,BulidUser,FAcctID,FInsertID" _
                                & ") values (" _
                                & "'" & mDate & "','" & Replace(mNumSide, "'", "''") & "'," & mDebit & ",'" & Replace(mExp, "'", "''") & "','" & Replace(mSumMunber, "'", "''") & "'," & mCredit & "," & mExchRate & "," & JourType & ",'" & Replace(mBulider, "'", "''") & "'," & acctID & ",'" & mGuid & "')"
                        End If
                        ' Statements are collected and run together after the loop, not one by
                        ' one.
                        mCol.Add(mSql)
                    Next
                    If mCol.Count > 0 Then
                        ' A return value of zero or more from ExecuteNonQuerys counts as success,
                        ' after which LoadJourInfo reloads the grid so the new rows appear.
                        If ExecuteNonQuerys(mCol, oOlecon) >= 0 Then
                            MessageBox.Show("数据下载成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            LoadJourInfo()
                        Else
                            MessageBox.Show("下载数据失败，请联系管理员。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    End If
                End If
            End If
            ' Leaves before the shared error label so that a normal run does not show the
            ' connection message.
            Exit Sub
out:
            MessageBox.Show("无法连接数据库,请检查系统挂接设置是否正确。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False and tells the user when the file at _Path does not exist; On Error Resume Next
    ''' keeps any error from leaving this function.
    ''' </summary>
    Private Function CheckPath(ByVal _Path As String) As Boolean
        On Error Resume Next
        If Not System.IO.File.Exists(_Path) Then
            MessageBox.Show("指定的数据文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End If
        Return True
    End Function

    ''' <summary>
    ''' Builds the connection string from the loaded link settings: an OleDb Jet string for the
    ''' file-based type and an ODBC SQL Server driver string for EAS. An empty string means the
    ''' settings are unusable.
    ''' </summary>
    Private Function GetConnectString() As String
        Try
            '根据不同的数据库类型(sqlserver或access)生成数据库连接串
            Dim _connstr As String
            _connstr = ""
            '设置连接串
            mDbType = Me.mType
            Select Case mDbType
                Case eDataBaseType.KisBiaozhunMini '标准迷你版
                    If Not CheckPath(Me.mSysAddress) Then Return ""
                    _connstr = "Provider=Microsoft.Jet.OLEDB.4.0;"
                    _connstr &= "Data Source=" & mSysAddress & ";"
                    ' The group password, when one is set, is passed as the Jet database password
                    ' for the file.
                    If Me.mGroupPwd <> "" Then '帐套组密码
                        _connstr &= "Jet OLEDB:Database Password=" & mGroupPwd & ";"
                    End If
                    ' Adds the login, password and workgroup system database file (mGroupAddress)
                    ' to the Jet string.
                    If Me.mSysAddress <> "" Then '帐套密码
                        If Not CheckPath(mSysAddress) Then Return ""
                        _connstr &= "User ID=" & Me.mLoginName & ";"
                        _connstr &= "Password=" & mLoginPwd & ";"
                        _connstr &= "Jet OLEDB:System database=" & Me.mGroupAddress & _
                            ";Persist Security Info=True;Jet OLEDB:Create System Database=True"
                    End If
                ' All three of server, database and login must be set; if any is empty the result
                ' is an empty string.
                Case eDataBaseType.EAS
                    If Me.mSysAddress = "" Then Return ""
                    If Me.mDBName = "" Then Return ""
                    If Me.mLoginName = "" Then Return ""
                    _connstr = "Driver={SQL Server};"
                    _connstr &= "Server=" & mSysAddress & ";"
                    _connstr &= "UID=" & mLoginName & ";"
                    _connstr &= "PWD=" & mLoginPwd & ";"
                    _connstr &= "database=" & mDBName & ";"
            End Select
            Return _connstr
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Second connection string for the file-based type, using the ACE 12.0 provider. CommonRecords
    ''' falls back to it when opening with the Jet string throws. Other types get an empty string.
    ''' </summary>
    Private Function getConnString1() As String
        Try
            '根据不同的数据库类型(sqlserver或access)生成数据库连接串
            Dim _connstr As String
            _connstr = ""
            '设置连接串
            mDbType = Me.mType
            Select Case mDbType
                Case eDataBaseType.KisBiaozhunMini '标准迷你版
                    If Not CheckPath(Me.mSysAddress) Then Return ""
                    _connstr = "Provider=Microsoft.ACE.OLEDB.12.0;Persist Security Info=False;"
                    _connstr &= "Data Source=" & mSysAddress & ";"
                    If Me.mGroupPwd <> "" Then '帐套组密码
                        _connstr &= "Jet OLEDB:Database Password=" & mGroupPwd & ";"
                    End If

            End Select
            Return _connstr
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs the source query against the external system and returns a DataSet whose first table
    ''' has the Chinese column aliases DownLoadData reads. Returns Nothing on any failure.
    ''' </summary>
    Private Function CommonRecords(ByVal _type As eDataBaseType) As DataSet
        '获取记录方法
        Try
            Dim _connString As String
            _connString = ""
            Dim cmdtext As String
            cmdtext = String.Empty
            Dim _sqlda As SqlClient.SqlDataAdapter
            Dim _sqlconn As SqlClient.SqlConnection
            Dim _sqlCmd As SqlClient.SqlCommand
            Dim _ds As New DataSet
            Dim _oleDa As OleDbDataAdapter
            Dim _oleConn As OleDbConnection
            Dim _oleCmd As OleDbCommand
            Select Case _type
                Case eDataBaseType.KisBiaozhunMini '迷你版
                    ' A query is defined only for journal type 0; for any other type cmdtext stays
                    ' empty and the function returns Nothing below.
                    If JourType = 0 Then '收入
                        cmdtext = "Select FID,FDate as 日期,FNum as 凭证号,FExp as 摘要,FAcctidside as 对方科目," & _
                            "FExchRate as 汇率,FDebit as 借方金额,FCredit as 贷方金额,FHandler as 制单人" & _
                            " from TRCashJnl"
                    End If
                Case Else
                    If JourType = 0 Then '收入
                        cmdtext = "Select FID,FDate as 日期,FNum as 凭证号,FExp as 摘要,FAcctidside as 对方科目," & _
                            "FDebit as 借方金额,FCredit as 贷方金额,FRate as 汇率,FLyr as 制单人," & _
                            "Isnull(FRemark,'') as 备注" & _
                            " from cn_xjrjz"
                    End If
            End Select
            ' In VB an empty string compares equal to Nothing, so this also catches the
            ' String.Empty that cmdtext started with.
            If cmdtext = Nothing Then
                Return Nothing
            End If
            Select Case _type
                Case eDataBaseType.KisBiaozhunMini '迷你版
                    ' An empty string means the file is missing or the settings are not usable, so
                    ' no connection is attempted.
                    _connString = GetConnectString()
                    If _connString = "" Then Return Nothing
                    _oleConn = New OleDbConnection
                    ' If opening with the Jet string fails, the error is logged and the ACE string
                    ' is tried once; if that open also fails, the outer catch returns Nothing.
                    Try
                        _oleConn.ConnectionString = _connString
                        _oleConn.Open()
                    Catch ex As Exception
                        WriteErrorLogs(ex.ToString)
                        _connString = getConnString1()
                        _oleConn.ConnectionString = _connString
                        _oleConn.Open()
                    End Try
                    _oleCmd = New OleDbCommand
                    _oleCmd.Connection = _oleConn
                    _oleCmd.CommandText = cmdtext
                    _oleCmd.CommandType = CommandType.Text
                    _oleDa = New OleDbDataAdapter(_oleCmd)
                    _oleDa.Fill(_ds)
                    ' Command, adapter and connection are released after Fill, since the filled
                    ' DataSet no longer needs them.
                    If _oleCmd IsNot Nothing Then
                        _oleCmd.Dispose()
                    End If
                    If _oleDa IsNot Nothing Then
                        _oleDa.Dispose()
                    End If
                    If _oleConn IsNot Nothing Then
                        If _oleConn.State <> ConnectionState.Closed Then
                            _oleConn.Close()
                        End If
                    End If
                Case Else
                    ' Every non-file type uses SqlClient directly with the stored login, and needs
                    ' server, database and login names to be set.
                    If Me.mSysAddress = "" Then Return Nothing
                    If Me.mDBName = "" Then Return Nothing
                    If Me.mLoginName = "" Then Return Nothing
                    ' Builds a SqlClient string with SQL authentication and a 30-second connect
                    ' timeout.
                    _connString = "uid=" & Me.mLoginName & ";pwd=" & Me.mLoginPwd & " ;initial catalog=" & Me.mDBName & _
                        ";data source=" & Me.mSysAddress & ";Connect Timeout=30"
                    _sqlconn = New SqlClient.SqlConnection(_connString)
                    _sqlconn.Open()

                    _sqlCmd = New SqlCommand
                    _sqlCmd.Connection = _sqlconn
                    _sqlCmd.CommandText = cmdtext
                    _sqlCmd.CommandType = CommandType.Text

                    _sqlda = New SqlClient.SqlDataAdapter(_sqlCmd)
                    _sqlda.Fill(_ds)
                    If _sqlCmd IsNot Nothing Then
                        _sqlCmd.Dispose()
                    End If
                    If _sqlda IsNot Nothing Then
                        _sqlda.Dispose()
                    End If
                    If _sqlconn IsNot Nothing Then
                        If _sqlconn.State <> ConnectionState.Closed Then
                            _sqlconn.Close()
                        End If
                    End If
            End Select
            ' Both branches fill the same _ds, so callers read Tables(0) whatever the source type.
            Return _ds
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' The toolbar download button runs DownLoadData directly.
    ''' </summary>
    Private Sub tsDownLoadData_ButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsDownLoadData.Click
        DownLoadData()
    End Sub

#Region "与系统挂接"
    ''' <summary>
    ''' Lets the user pick the bill template linked to this journal type, then opens field mapping
    ''' for it.
    ''' </summary>
    Private Sub tsNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNote.Click
        Try
            Dim mNoteGuid As String = ""
            Dim mSql As String = ""
            Dim tb As DataTable = Nothing
            ' S_CNConnectSysBill holds at most the first-used template per FType; the current one
            ' is passed to the selector so it starts preselected.
            mSql = "Select * from S_CNConnectSysBill where FType=" & JourType & ""
            tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            If Not tb Is Nothing Then
                If tb.Rows.Count > 0 Then
                    mNoteGuid = Nes(tb.Rows(0)("FNoteID"))
                End If
            End If
            Dim frm As frmSelectBill
            If mNoteGuid = "" Then
                frm = New frmSelectBill(True, "请选择模板：", False, "")
            Else
                frm = New frmSelectBill(True, "请选择模板：", False, mNoteGuid)
            End If
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                ' The link is replaced by a delete followed by an insert, and field mapping opens
                ' only when both statements succeed.
                mSql = "Delete from S_CNConnectSysBill where FType=" & JourType & ""
                If ExecuteQuerys(mSql, ConnType.DATA, True) Then
                    mSql = "Insert into S_CNConnectSysBill(FNoteID,FType) values ('" & frm.NoteGuid & "'," & JourType & ")"
                    If ExecuteQuerys(mSql, ConnType.DATA, True) Then
                        tsField_Click(sender, e)
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNJnl001", "选择模板出错！", "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens field mapping for the template linked to this journal type, or tells the user when
    ''' none is linked or the stored id is empty.
    ''' </summary>
    Private Sub tsField_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsField.Click
        Try
            Dim mNoteGuid As String = ""
            Dim mSql As String = ""
            Dim tb As DataTable = Nothing
            mSql = "Select * from S_CNConnectSysBill where FType=" & JourType & ""
            tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            ' A null table (query failure) exits silently, while an empty table shows a message.
            If tb Is Nothing Then Exit Sub
            If tb.Rows.Count <= 0 Then
                MessageBox.Show("请先选择模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            mNoteGuid = Nes(tb.Rows(0)("FNoteID"))
            If mNoteGuid = "" Then
                MessageBox.Show("模板选择出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim frmField As New FrmCNJournalConnectField
            frmField.mGuid = mNoteGuid
            frmField.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNJnl002", "设置字段映射失败！", "")
        End Try
    End Sub

    ''' <summary>
    ''' Opens the linked bill template in an edit window filled from the first selected journal row.
    ''' </summary>
    Private Sub tsBuildBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsBuildBill.Click
        Try
            Dim mNoteName, mFilePath, mSql As String
            Dim tb As DataTable
            Dim mNoteGuid, mID As String
            Dim mRowIndex As Integer
            mNoteName = ""
            mFilePath = ""
            mNoteGuid = ""
            mSql = ""
            tb = Nothing
            mSql = "Select * from S_CNConnectSysBill where FType=" & JourType & ""
            tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            If Not tb Is Nothing Then
                If tb.Rows.Count > 0 Then
                    mNoteGuid = Nes(tb.Rows(0)("FNoteID"))
                End If
            End If
            ' The template caption comes from S_NoteLink and is used as the window title; if no
            ' template is linked, mNoteGuid is empty and the name stays empty.
            mSql = "Select * from S_NoteLink where FGuid='" & mNoteGuid & "'"
            tb = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            If Not tb Is Nothing Then
                If tb.Rows.Count > 0 Then
                    mNoteName = tb.Rows(0)("FCaption")
                End If
            End If
            ' The template file path is read from the link settings using the template guid.
            mFilePath = ReadLinkIni_NotePath(mNoteGuid)

            For mRowIndex = 0 To dgvInfo.RowCount - 1
                If dgvInfo.Rows(mRowIndex).Selected Then
                    mID = Nes(dgvInfo.Rows(mRowIndex).Cells("FID").Value)
                    If mID <> "" Then
                        ' FID must convert to an Integer here, because the edit form takes the
                        ' journal id as a number.
                        Dim lID As Integer = CType(dgvInfo.Rows(mRowIndex).Cells("FID").Value, Integer)
                        ' The template database is opened first; if that fails, nothing is shown
                        ' and no message is given.
                        If Not OpenConnections(mFilePath, ConnType.Template) Then Return

                        ' Journal build mode makes the editor work from this journal row (id, type
                        ' and template guid) instead of a normal new bill; design and search
                        ' buttons are hidden.
                        Dim mClientBill As New FrmEdit(0, "", False, "", "", Nothing, -1, "", "")
                        mClientBill.NoteName = mNoteName
                        mClientBill.Text = "编辑单据 - " & mNoteName
                        mClientBill.FBorderStyle = True
                        mClientBill.MaximizeBox = False
                        mClientBill.MinimizeBox = False
                        mClientBill.FilePath = mFilePath
                        mClientBill.mIsJournalBuild = True
                        mClientBill.mJournalID = lID
                        mClientBill.mJournalType = Me.JourType
                        mClientBill.mJournalNoteGuid = mNoteGuid
                        mClientBill.tsDesign.Visible = False '设计单据应该放在编辑内部

                        mClientBill.tsSearch.Visible = False '查询应该在主界面
                        mClientBill.ShowDialog()
                        ' Only the first selected row with an FID opens an editor.
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNJnl003", "", "")
        End Try
    End Sub
#End Region

#End Region

#Region "快捷键"

    ''' <summary>
    ''' Keyboard shortcuts for the main commands. Handlers are called with Nothing as sender and
    ''' arguments, and returning True marks the key as handled so it goes no further.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As System.Windows.Forms.Message, ByVal keyData As System.Windows.Forms.Keys) As Boolean
        Dim msgFile As String = ""
        Dim e1 As Object = Nothing
        Dim e2 As EventArgs = Nothing
        ' Ctrl+Q prints, Ctrl+A adds, Ctrl+S edits, Ctrl+D deletes, F5 reloads the journal and
        ' Ctrl+F opens the filter.
        Select Case keyData
            Case Keys.Control Or Keys.Q
                Call tsPrint_Click(e1, e2)
                Return True
            Case Keys.Control Or Keys.A
                Call tsAdd_Click(e1, e2)
                Return True
            Case Keys.Control Or Keys.S
                Call tsEdit_Click(e1, e2)
                Return True
            Case Keys.Control Or Keys.D
                Call tsDel_Click(e1, e2)
                Return True
            Case Keys.F5
                LoadJourInfo() '刷新
                Return True
            Case Keys.Control Or Keys.F
                tsFilter_Click(e1, e2)
                Return True
        End Select
        ' Other keys go to the default form handling.
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function

#End Region


    ''' <summary>
    ''' Opens the property dialog with this form and the current journal type, and disposes it after
    ''' it closes.
    ''' </summary>
    Private Sub tsProperty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsProperty.Click
        Try
            Dim fProperty As New FrmCNProperty(Me)
            fProperty.JourType = Me._jourType
            fProperty.ShowDialog()
            fProperty.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
