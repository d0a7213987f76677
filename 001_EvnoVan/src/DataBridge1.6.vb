Imports CommonClass
Imports CommonClass.ModCommon

''' <summary>
''' 数据桥：连接数据源、向导各步、字段映射的保存与读取、数据读取、打印与预览。
''' </summary>
Partial Public Class DataBridge1

#Region "模板"
    ''' <summary>读取模板的背景（打印用）、可映射字段和针式打印机走纸偏移。</summary>
    Private Sub LoadBackgroundImage()
        ' Only the first S_Base row is read, and with no rows the size, colour and image fields
        ' keep their previous values.
        Try
            Dim dt As DataTable = SelectRecord("Select * From S_Base", ConnType.Template, True).Tables(0)
            If dt.Rows.Count > 0 Then
                _ImgWidth = vNes(dt.Rows(0)("FWidth"))
                _ImgHeight = vNes(dt.Rows(0)("FHeight"))
                _BackColor = vNes(dt.Rows(0)("FBackColor"))
                _PrintBackImg = vNes(dt.Rows(0)("FIsPBackImg"))
                ' The background image is loaded only when FType is above 0; otherwise _BackImg is
                ' left as it was, not cleared.
                If vNes(dt.Rows(0)("FType")) > 0 Then _BackImg = getBackImage(vNes(dt.Rows(0)("FImgID")))
            End If
            ' dsTemplate is rebuilt on each call, holding only undeleted parts of the current
            ' NoteID of the listed kinds. Its first table gives LoadFieldMap one row per part.
            dsTemplate = New DataSet
            dsTemplate.Tables.Add(SelectParams("Select * From S_PartProperty Where FIsDel=0 And FNoteID=? And FType in('DropDown','Edit','Date','Currency','Split','QRCode')", ConnType.Template, False, Fun.NoteID))
            Dim mds As DataSet = getdsIni(PrintFile)
            If mds IsNot Nothing AndAlso mds.Tables("OffSet") IsNot Nothing Then
                ' Single quotes in NoteID are doubled for the DataTable.Select filter, and the
                ' first matching row wins; with no match _offSet is unchanged.
                Dim r() As DataRow = mds.Tables("OffSet").Select("FNoteID='" & Fun.NoteID.Replace("'", "''") & "'")
                If r.Length > 0 Then _offSet = vNes(r(0)("FOffSet"))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "连接数据源"
    ''' <summary>连接字符串：Excel、Access 用 getConnString1，SQL Server、Oracle 用服务器参数。</summary>
    Private Function getServerConnString() As String
        ' Excel and Access fall through to getConnString1, while SQL Server and Oracle build the
        ' string from their own text boxes.
        Select Case mDbType
            Case eDataBaseType.SQL
                ' Returning "" makes OpenADO report failure without trying to connect.
                If txtServerS.Text.Trim = "" Then
                    MessageBox.Show("请输入服务器名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return ""
                End If
                Dim s As String = "Provider=SQLOLEDB;Data Source=" & txtServerS.Text.Trim & ";"
                ' Without a catalog, SQL Server connects to the login's default database;
                ' btnR_Click relies on this to list every database.
                If cmbDataBase.Text.Trim <> "" Then s &= "Initial Catalog=" & cmbDataBase.Text.Trim & ";"
                ' Windows authentication ignores the user and password boxes.
                If Radwindows.Checked Then Return s & "Integrated Security=SSPI;"
                Return s & "User ID=" & txtUserS.Text.Trim & ";Password=" & txtPassWordS.Text & ";"
            Case eDataBaseType.Oracle
                If txtServerO.Text.Trim = "" Or txtDataName.Text.Trim = "" Then
                    MessageBox.Show("请输入服务器地址和数据库名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return ""
                End If
                ' The Oracle data source is written inline as a descriptor from host, port and
                ' SID, so no client alias is needed.
                Return "Provider=OraOLEDB.Oracle;User ID=" & txtUserO.Text.Trim & ";Password=" & txtPasswordO.Text & ";Data Source=(DESCRIPTION=(ADDRESS=(PROTOCOL=TCP)(HOST=" & txtServerO.Text.Trim & ")(PORT=" & txtPort.Text.Trim & "))(CONNECT_DATA=(SID=" & txtDataName.Text.Trim & ")));"
        End Select
        Return getConnString1()
    End Function

    ''' <summary>打开 mCnADO。失败时提示并返回 False。</summary>
    Private Function OpenADO(ByVal _cn As String) As Boolean
        Try
            ' Any open connection is closed first (State 0 is ADO's closed state), so one form
            ' holds at most one connection.
            If mCnADO IsNot Nothing AndAlso mCnADO.State <> 0 Then mCnADO.Close()
            ' An empty string leaves mCnADO as Nothing, which every caller tests to mean "not
            ' connected".
            If _cn = "" Then mCnADO = Nothing : Return False
            mCnADO = New ADODB.Connection
            mCnADO.Open(_cn)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            mCnADO = Nothing
            MessageBox.Show("连接数据源失败，请检查数据源设置。" & vbCrLf & ex.Message, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    ''' <summary>读出记录集的全部行。</summary>
    Private Function RecordsetTable(ByVal rs As ADODB.Recordset) As DataTable
        ' Columns added by name alone are String columns, so every value is stored as its text;
        ' DataBridgeFilter converts columns back to Double for numeric comparisons.
        Dim dt As New DataTable
        For j As Integer = 0 To rs.Fields.Count - 1
            dt.Columns.Add(Nes(rs.Fields.Item(j).Name))
        Next
        Do While Not rs.EOF
            Dim r As DataRow = dt.NewRow
            For j As Integer = 0 To rs.Fields.Count - 1
                r(j) = IIf(IsDBNull(rs.Fields.Item(j).Value), DBNull.Value, rs.Fields.Item(j).Value)
            Next
            dt.Rows.Add(r)
            ' The recordset is read forward to EOF, so reading it again needs a new Open, as
            ' LoadPrintData does.
            rs.MoveNext()
        Loop
        Return dt
    End Function

    ''' <summary>连接当前数据源，列出它的表（Excel 为工作表）。</summary>
    Private Sub DBConnection()
        Try
            ' The combo index is used as the database type; Choose in SaveFieldMap assumes index 0
            ' is Excel, 1 Access, 2 SQL Server and 3 Oracle.
            mDbType = cmbDataBaseType.SelectedIndex
            If Not OpenADO(getServerConnString()) Then Exit Sub
            Dim cmb As ComboBox = Nothing
            Dim names As New List(Of String)
            Select Case mDbType
                Case eDataBaseType.Excel, eDataBaseType.Access
                    cmb = IIf(mDbType = eDataBaseType.Excel, cmbTableE, cmbTableA)
                    ' OpenSchema also lists system tables, and only rows of type TABLE or VIEW are
                    ' kept.
                    Dim rs As ADODB.Recordset = mCnADO.OpenSchema(ADODB.SchemaEnum.adSchemaTables)
                    For Each r As DataRow In RecordsetTable(rs).Rows
                        Dim t As String = Nes(r("TABLE_TYPE"))
                        If t = "TABLE" Or t = "VIEW" Then names.Add(Nes(r("TABLE_NAME")))
                    Next
                Case eDataBaseType.SQL
                    cmb = cmbTableS
                    ' In sysobjects, xtype U marks user tables and V marks views.
                    For Each r As DataRow In RecordsetTable(mCnADO.Execute("Select name From sysobjects Where xtype in ('U','V') Order By name")).Rows
                        names.Add(Nes(r(0)))
                    Next
                Case eDataBaseType.Oracle
                    cmb = cmbTableO
                    For Each r As DataRow In RecordsetTable(mCnADO.Execute("Select table_name From user_tables Union Select view_name From user_views")).Rows
                        names.Add(Nes(r(0)))
                    Next
            End Select
            ' A type that matches no case leaves every table list untouched.
            If cmb Is Nothing Then Exit Sub
            cmb.Items.Clear()
            cmb.Items.AddRange(names.ToArray)
            ' The first table is selected so that CurrentTable has a value at once.
            If cmb.Items.Count > 0 Then cmb.SelectedIndex = 0
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89004", "连接数据源出错。", "")
        End Try
    End Sub

    ''' <summary>当前数据源所选的表。</summary>
    Private Function CurrentTable() As String
        ' This returns "" when nothing is chosen or the type is unknown, and btnNext_Click rejects
        ' that.
        Select Case mDbType
            Case eDataBaseType.Excel
                Return cmbTableE.Text
            Case eDataBaseType.Access
                Return cmbTableA.Text
            Case eDataBaseType.SQL
                Return cmbTableS.Text
            Case eDataBaseType.Oracle
                Return cmbTableO.Text
        End Select
        Return ""
    End Function

    ''' <summary>在 SQL Server 数据源上执行建视图的语句。</summary>
    Private Function CreateViewK3(ByVal _sql As String) As Boolean
        Try
            mDbType = cmbDataBaseType.SelectedIndex
            ' An open connection is reused; it is reopened only when missing or closed.
            If mCnADO Is Nothing OrElse mCnADO.State = 0 Then
                If Not OpenADO(getServerConnString()) Then Return False
            End If
            mCnADO.Execute(_sql)
            ' Relisting the tables makes the new view selectable; DBConnection reopens the
            ' connection to do so.
            DBConnection()
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89013", "创建视图出错。", "")
            Return False
        End Try
    End Function

    Private Sub tsbConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbConnection.Click
        Me.Cursor = Cursors.WaitCursor
        DBConnection()
        Me.Cursor = Cursors.Default
        ' Success is judged by mCnADO being set, since OpenADO leaves it Nothing on failure.
        If mCnADO IsNot Nothing Then MessageBox.Show("连接成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    ''' <summary>SQL Server：列出服务器上的数据库。</summary>
    Private Sub btnR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnR.Click
        Try
            mDbType = eDataBaseType.SQL
            Dim keep As String = cmbDataBase.Text
            ' Clearing the text drops Initial Catalog from the connection string, so the query can
            ' reach master..sysdatabases whatever database was chosen.
            cmbDataBase.Text = ""
            Me.Cursor = Cursors.WaitCursor
            If Not OpenADO(getServerConnString()) Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            cmbDataBase.Items.Clear()
            For Each r As DataRow In RecordsetTable(mCnADO.Execute("Select name From master..sysdatabases Order By name")).Rows
                cmbDataBase.Items.Add(Nes(r(0)))
            Next
            ' FindString matches the start of an item regardless of case, so the earlier name is
            ' selected again; the selection change then runs DBConnection on that database.
            cmbDataBase.SelectedIndex = cmbDataBase.FindString(keep)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmbDataBase_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDataBase.SelectedIndexChanged
        ' Choosing a database reconnects to it and lists its tables.
        If cmbDataBase.SelectedIndex >= 0 Then DBConnection()
    End Sub

    Private Sub Radsqlserver_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Radsqlserver.CheckedChanged, Radwindows.CheckedChanged
        txtUserS.Enabled = Radsqlserver.Checked
        txtPassWordS.Enabled = Radsqlserver.Checked
    End Sub

    ''' <summary>数据源地址改了，原来列出的表不再有效。</summary>
    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPathA.TextChanged, txtPathE.TextChanged, txtServerO.TextChanged, txtServerS.TextChanged
        ' Each source clears only its own list; a new SQL Server name also clears the database
        ' list, which belonged to the old server.
        If sender Is txtPathA Then cmbTableA.Items.Clear()
        If sender Is txtPathE Then cmbTableE.Items.Clear()
        If sender Is txtServerO Then cmbTableO.Items.Clear()
        If sender Is txtServerS Then
            cmbTableS.Items.Clear()
            cmbDataBase.Items.Clear()
        End If
    End Sub

    Private Sub btnPathA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPathA.Click, btnPathE.Click
        If OpenFileDialog1.ShowDialog() <> DialogResult.OK Then Exit Sub
        ' DBConnection takes the type from cmbDataBaseType, not from the button, so the matching
        ' type must already be chosen.
        If sender Is btnPathA Then txtPathA.Text = OpenFileDialog1.FileName Else txtPathE.Text = OpenFileDialog1.FileName
        DBConnection()
    End Sub

    ''' <summary>Access 高级：数据库密码。</summary>
    Private Sub btnA_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnA.Click
        Dim frm As New FrmInputBox
        frm.Text = "数据库密码"
        frm.DefaultValue = _SysDbPaw
        ' The password is kept only on OK, and SaveFieldMap stores it as FDataPassWord.
        If frm.ShowDialog() = DialogResult.OK Then _SysDbPaw = frm.txtInput.Text
        frm.Dispose()
    End Sub
#End Region

#Region "向导"
    ''' <summary>
    ''' Steps 1-3 each show their own group and buttons, and any other value hides them all.
    ''' </summary>
    Private Sub ShowStep(ByVal _step As Integer)
        gpbDataBase.Visible = (_step = 1)
        btnNext.Visible = (_step = 1)
        gpbFieldMap.Visible = (_step = 2)
        btnBack.Visible = (_step = 2)
        btnNext1.Visible = (_step = 2)
        gpbData.Visible = (_step = 3)
        btnBack1.Visible = (_step = 3)
        btnOK.Visible = (_step = 3)
        ' The data toolbar is shown only on step 3.
        For Each t As ToolStripItem In New ToolStripItem() {tsbSelAll, tsbDelAll, tssline, tsFilter, tsRefresh, tsEdit, tssline2, tsImport, tsExcel, tssline1, tsbPrintSet, tsbPrintView, tsbPrint}
            t.Visible = (_step = 3)
        Next
    End Sub

    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            mDbType = cmbDataBaseType.SelectedIndex
            ' A connection is made only if none exists, and the second test stops when that
            ' attempt failed.
            If mCnADO Is Nothing Then DBConnection()
            If mCnADO Is Nothing Then Exit Sub
            mTable = CurrentTable()
            If mTable = "" Then
                MessageBox.Show("请选择数据表。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            rcADO = New ADODB.Recordset
            ' The brackets let names with spaces or other symbols through, and this recordset's
            ' fields become the choices in LoadFieldMap.
            rcADO.Open("Select * From [" & mTable & "]", mCnADO)
            ' The map grid is shown first: a grid made visible after binding builds its rows anew
            ' and would drop the saved choices.
            ShowStep(2)
            LoadFieldMap()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "89005", "读取数据表出错。", "")
        End Try
    End Sub

    Private Sub btnBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack.Click
        ShowStep(1)
    End Sub

    Private Sub btnNext1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext1.Click
        ' EndEdit commits the cell still being edited, so SaveFieldMap reads the last choice.
        dgFieldMap.EndEdit()
        If Not SaveFieldMap() Then Exit Sub
        ' The stored dFilter is reapplied, so a filter set earlier survives going back and
        ' forward.
        LoadPrintData(dFilter)
        ShowStep(3)
    End Sub

    Private Sub btnBack1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBack1.Click
        ShowStep(2)
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.DialogResult = DialogResult.OK
    End Sub
#End Region

#Region "字段映射"
    ''' <summary>映射表：每个模板字段一行（源表字段、FGuid），FieldTo 列选数据表的列。</summary>
    Friend Sub LoadFieldMap()
        ' Column 0 of the grid is the FieldTo combo, so the two bound columns become columns 1 and
        ' 2.
        Dim ddt As New DataTable
        ddt.Columns.Add("源表字段")
        ddt.Columns.Add("FGuid")
        If dsTemplate IsNot Nothing Then
            For Each r As DataRow In dsTemplate.Tables(0).Rows
                ddt.Rows.Add(Nes(r("FName")), Nes(r("FGuid")))
            Next
        End If
        FieldTo.Items.Clear()
        ' The empty first item lets a row stay unmapped, and SaveFieldMap skips such rows.
        FieldTo.Items.Add("")
        If rcADO IsNot Nothing Then
            For j As Integer = 0 To rcADO.Fields.Count - 1
                FieldTo.Items.Add(Nes(rcADO.Fields.Item(j).Name))
            Next
        End If
        dgFieldMap.DataSource = ddt
        If dgFieldMap.ColumnCount > 2 Then
            dgFieldMap.Columns(1).ReadOnly = True
            dgFieldMap.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            dgFieldMap.Columns(2).Visible = False
        End If
        Dim map As DataTable = SelectParams("Select FInnerFieldName,FOuterFieldName From S_DataBridge_Mapping Where FNoteID=?", ConnType.DATA, False, Fun.NoteID)
        For i As Integer = 0 To dgFieldMap.RowCount - 1
            ' The row index is used for both ddt and the grid, which assumes the grid rows stay in
            ' table order.
            Dim inner As String = Nes(ddt.Rows(i)("源表字段"))
            Dim outer As String = ""
            ' With a saved mapping, the last matching row wins and an unmatched field stays empty.
            ' With none saved, each template field defaults to a data column of the same name, so
            ' "Amount" is preselected against a column "Amount".
            If map IsNot Nothing AndAlso map.Rows.Count > 0 Then
                For Each m As DataRow In map.Select("FInnerFieldName='" & Replace(inner, "'", "''") & "'")
                    outer = Nes(m("FOuterFieldName"))
                Next
            Else
                outer = inner
            End If
            ' A grid combo cell accepts only listed items, so a saved column that no longer exists
            ' leaves the row empty.
            If FieldTo.Items.Contains(outer) Then dgFieldMap.Rows(i).Cells(0).Value = outer
        Next
    End Sub

    ''' <summary>保存字段映射（S_DataBridge_Mapping）和数据源设置（S_DataBridge）。</summary>
    Friend Function SaveFieldMap() As Boolean
        ' Each pair holds the template field name from column 1 and the data column from column 0.
        Dim pairs As New List(Of String())
        For i As Integer = 0 To dgFieldMap.RowCount - 1
            Dim outer As String = Nes(dgFieldMap.Rows(i).Cells(0).Value)
            If outer <> "" Then pairs.Add(New String() {Nes(dgFieldMap.Rows(i).Cells(1).Value), outer})
        Next
        ' At least one mapped row is required, and nothing is deleted before this check.
        If pairs.Count = 0 Then
            MessageBox.Show("请选择目的表字段。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        ' The whole mapping is replaced: a failed insert returns False at once, and the rows
        ' inserted before it stay.
        If ExecuteParams("Delete From S_DataBridge_Mapping Where FNoteID=?", ConnType.DATA, False, Fun.NoteID) < 0 Then Return False
        For Each p As String() In pairs
            If ExecuteParams("Insert Into S_DataBridge_Mapping(FNoteID,FInnerFieldName,FOuterFieldName) Values (?,?,?)", ConnType.DATA, False, Fun.NoteID, p(0), p(1)) <= 0 Then Return False
        Next
        Dim server As String = IIf(mDbType = eDataBaseType.Oracle, txtServerO.Text.Trim, txtServerS.Text.Trim)
        ' Choose is 1-based: a SQL Server source (mDbType 2) gives Choose(3, ...), which picks
        ' txtUserS, while Excel gets no user.
        Dim user As String = Choose(mDbType + 1, "", txtUserA.Text.Trim, txtUserS.Text.Trim, txtUserO.Text.Trim)
        Dim pwd As String = Choose(mDbType + 1, "", txtPasswordA.Text, txtPassWordS.Text, txtPasswordO.Text)
        ' FDataBase holds the file path for Excel and Access, the database name for SQL Server and
        ' the SID for Oracle.
        Dim db As String = Choose(mDbType + 1, txtPathE.Text.Trim, txtPathA.Text.Trim, cmbDataBase.Text.Trim, txtDataName.Text.Trim)
        ' The delete result is not checked; the function's result is whether the insert wrote a
        ' row.
        ExecuteParams("Delete From S_DataBridge Where FNoteID=?", ConnType.DATA, False, Fun.NoteID)
        Return ExecuteParams("Insert Into S_DataBridge(FNoteID,FDataBaseType,FUser,FPassWord,FServer,FDataBase,FSystemDB,FDataPassWord,FTable) Values (?,?,?,?,?,?,?,?,?)", ConnType.DATA, False,
                                  Fun.NoteID, cmbDataBaseType.Text, user, pwd, server, db, _SysPaths, _SysDbPaw, mTable) > 0
    End Function
#End Region

#Region "数据"
    ''' <summary>读出所选表的全部行（加选择列 F_Selected），按条件过滤后显示。</summary>
    Friend Sub LoadPrintData(ByVal _filter As String)
        Try
            ' This needs the connection and table from step 1; otherwise the grid is left as it
            ' was.
            If mCnADO Is Nothing OrElse mTable = "" Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' A fresh recordset is opened because RecordsetTable reads to EOF.
            rcADO = New ADODB.Recordset
            rcADO.Open("Select * From [" & mTable & "]", mCnADO)
            Dim dt As DataTable = RecordsetTable(rcADO)
            ' tsbPrint_Click tests this column for each row, and DataBridgeFilter leaves it out of
            ' its field list.
            Dim sel As New DataColumn("F_Selected", GetType(Boolean))
            sel.DefaultValue = False
            dt.Columns.Add(sel)
            For Each r As DataRow In dt.Rows
                r("F_Selected") = False
            Next
            dsData = New DataSet
            dsData.Tables.Add(dt)
            ' The filter acts on DefaultView, which the grid shows; filter text that does not
            ' parse throws and is reported as 89006.
            dt.DefaultView.RowFilter = _filter
            dgData.DataSource = dt
            ' This manager works over the table's default view, so Count, Position and Current
            ' cover only rows that pass the filter.
            cmData = CType(Me.BindingContext(dt), CurrencyManager)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "89006", "读取数据出错。", "")
        End Try
    End Sub

    Private Sub tsbSelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbSelAll.Click
        dgDataSelectAll(True)
    End Sub

    Private Sub tsbDelAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbDelAll.Click
        dgDataSelectAll(False)
    End Sub
#End Region

#Region "打印"
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' The two handlers differ only in the flag passed to CreatePrintPage, False for printing
        ' and True for preview.
        CreatePrintPage(ev, False)
    End Sub

    Private Sub PreViewDoc_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        CreatePrintPage(ev, True)
    End Sub

    Private Sub tsbPrintSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintSet.Click
        Dim frm As New PrintSet(Fun.NoteID)
        frm.ShowDialog(Me)
        frm.Dispose()
        ' Template settings are reread after the dialog so that a changed offset or background
        ' takes effect.
        LoadBackgroundImage()
    End Sub

    ''' <summary>预览当前行。</summary>
    Private Sub tsbPrintView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrintView.Click
        Try
            If cmData Is Nothing OrElse cmData.Count = 0 Then Exit Sub
            ' This commits pending checkbox edits before rows are read.
            cmData.EndCurrentEdit()
            ' drv holds the row to show, and the preview form gets this form as sDataBridge.
            drv = cmData.Current
            frmView = New FrmPreView(0, Fun.NoteID)
            frmView.PrintDoc = mPrintDoc
            frmView.PreViewDoc = mPreViewDoc
            frmView.sDataBridge = Me
            frmView.ShowDialog(Me)
            frmView.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89007", "打印预览出错。", "")
        End Try
    End Sub

    ''' <summary>逐张打印选中的行。</summary>
    Public Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        Try
            If cmData Is Nothing Then Exit Sub
            ' Printing goes ahead if either Managers or cCanPrint returns True.
            If Managers() = False AndAlso cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
            cmData.EndCurrentEdit()
            Dim n As Integer = 0
            For i As Integer = 0 To cmData.Count - 1
                ' Moving Position keeps drv and the bound grid on the row being printed; a False
                ' from setPrint stops the loop, and later rows are not printed.
                cmData.Position = i
                drv = cmData.Current
                If CBool(drv("F_Selected")) Then
                    If Not setPrint(mPrintDoc, Fun.NoteID, 0) Then Exit For
                    n += 1
                End If
            Next
            ' n stays 0 when no visible row is checked or when the first setPrint returns False,
            ' and this message shows in both cases.
            If n = 0 Then MessageBox.Show("请选择要打印的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "89008", "打印出错。", "")
        End Try
    End Sub
#End Region

End Class
