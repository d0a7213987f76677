Imports CommonClass

''' <summary>
''' 数据导入: reads one sheet of an .xls workbook, lets each list column be matched to a sheet
''' column, and adds the rows to the list's table; then the calling list reloads. The caller gives
''' a table whose column names are the list's captions and the kind of list.
''' </summary>
Public Class DataInsert
    ''' <summary>
    ''' Only the list that opened the dialog is expected to be set; after an import every field that
    ''' is not Nothing is reloaded.
    ''' </summary>
    Public _Voucher As FrmCNVoucher
    Public _Summary As frmSummary
    Public _Payee As FrmPayee
    Public _Consignee As FrmConsignee
    Public _Consignor As FrmConsignor
    Public _Settle As FrmCNSettlement
    Public _Item As FrmCNItem
    Public _BankStateMent As FrmCNBankStateMent
    Public _Journal As FrmCNJournal
    ''' <summary>
    ''' _JournalType and _AcctID are written into every Journal or BankStateMent row, and _AcctID
    ''' also selects the close date and exchange rate.
    ''' </summary>
    Public _JournalType As Integer = 0
    Public _AcctID As Integer = -1

    ''' <summary>
    ''' Only the column names of the caller's table are used, to decide which list columns can be
    ''' imported.
    ''' </summary>
    Private _dt As DataTable
    Private _kind As String
    Private _table As String
    ' caption -> field of the kind's table, in the list's column order
    Private _fields As New List(Of KeyValuePair(Of String, String))
    ''' <summary>
    ''' Rows of the loaded sheet; it is Nothing until a sheet is read and after a failed read, and
    ''' btnOK refuses to run while it is Nothing.
    ''' </summary>
    Private _src As DataTable

    Public Sub New(ByVal _data As DataTable, ByVal _type As String)
        InitializeComponent()
        _dt = _data
        _kind = _type
        ' tMap holds comma-separated "caption=field" pairs; a kind that is not listed leaves it
        ' empty and _table Nothing, so _fields stays empty and OK is refused.
        Dim tMap As String = ""
        Select Case _type
            Case "Voucher" : _table = "S_CNVoucher" : tMap = "凭证字=FVoucher"
            Case "Summary" : _table = "S_Summary" : tMap = "常用摘要=Context"
            Case "Payee" : _table = "S_Payee" : tMap = "收款人全称=UserName,收款人账号=UserAccount,汇入行名称=UserBank,省=Province,市=City,区=District,汇入地址=UserAddress"
            Case "Consignee" : _table = "S_Consignee" : tMap = "收件人=UserName,单位名称=UserCompany,电话=UserTel,手机=UserMoblie,省=Province,市=City,区=District,收件地址=UserAddress"
            Case "Consignor" : _table = "S_Consignor" : tMap = "寄件人=UserName,单位名称=UserCompany,电话=UserTel,手机=UserMoblie,省=Province,市=City,区=District,寄件地址=UserAddress"
            Case "Settle" : _table = "S_CNSettlement" : tMap = "结算方式=FSettlement"
            Case "Item" : _table = "S_CNItem" : tMap = "核算项目=FItem"
            Case "BankStateMent" : _table = "S_CNBankStateMent" : tMap = "日期=FDate,摘要=FSummary,结算方式=FClearingForm,结算号=FSettlement,借方金额=FDebitMoney,贷方金额=FCreditMoney,备注=FRemarks"
            Case "Journal" : _table = "S_CNJournal" : tMap = "日期=AddDate,出纳编号=CashierNum,对方科目=Opposite,凭证号=VoucherNum,结算方式=Settlement,结算号=SettlementNum,借方金额=DebitMoney,贷方金额=CreditMoney,摘要=Summary,部门=DepartMent,核算项目=CheckProject,往来单位=BType,报销/付款人=Personnel"
        End Select
        Dim tPairs As New Dictionary(Of String, String)
        For Each p As String In tMap.Split(","c)
            If p <> "" Then tPairs(p.Split("="c)(0)) = p.Split("="c)(1)
        Next
        If _dt IsNot Nothing Then
            ' _fields follows the caller's column order and keeps only captions the kind knows;
            ' for "Summary", columns 常用摘要 and 备注 give the single entry 常用摘要 → Context.
            For Each c As DataColumn In _dt.Columns
                If tPairs.ContainsKey(c.ColumnName) Then _fields.Add(New KeyValuePair(Of String, String)(c.ColumnName, tPairs(c.ColumnName)))
            Next
        End If
    End Sub

    Private Sub DataInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Row i of dgvMap stands for _fields(i): cell 0 is the list caption and cell 1 the chosen
        ' sheet column, and RowValues and btnOK_Click depend on this index match.
        dgvMap.Rows.Clear()
        For Each f As KeyValuePair(Of String, String) In _fields
            dgvMap.Rows.Add(f.Key, Nothing)
        Next
    End Sub

    Private Function OpenExcel() As OleDbConnection
        ' The Jet 4.0 provider with Excel 8.0 properties opens the path typed or chosen in txtFile
        ' as a data source whose sheets are tables.
        Dim cn As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & txtFile.Text.Trim & ";Extended Properties=Excel 8.0;")
        cn.Open()
        Return cn
    End Function

    Private Sub btnBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBrowse.Click
        Using dlg As New OpenFileDialog
            dlg.Filter = "Excel文件(*.xls)|*.xls"
            ' Cancelling the dialog leaves the earlier file and sheet list as they were.
            If dlg.ShowDialog <> DialogResult.OK Then Exit Sub
            txtFile.Text = dlg.FileName
        End Using
        cbSheet.Items.Clear()
        Try
            Using cn As OleDbConnection = OpenExcel()
                ' The TABLE_NAME values are used unchanged as the table names in the select in
                ' cbSheet_Changed.
                For Each r As DataRow In cn.GetSchema("Tables").Rows
                    cbSheet.Items.Add(Nes(r("TABLE_NAME")))
                Next
            End Using
        Catch ex As Exception
            ' Without a sheet list the name can still be typed in.
            WriteErrorLogs(ex.ToString)
        End Try
        ' The newest sheet (an export adds one at the end) is offered first.
        If cbSheet.Items.Count > 0 Then cbSheet.SelectedIndex = cbSheet.Items.Count - 1
    End Sub

    ''' <summary>
    ''' It runs on selection and on leaving the box, so a typed sheet name is loaded too; old rows
    ''' and mappings are cleared first, so a failed read leaves nothing stale.
    ''' </summary>
    Private Sub cbSheet_Changed(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbSheet.SelectedIndexChanged, cbSheet.Leave
        Try
            _src = Nothing
            colExcel.Items.Clear()
            For Each r As DataGridViewRow In dgvMap.Rows : r.Cells(1).Value = Nothing : Next
            If txtFile.Text.Trim = "" OrElse cbSheet.Text.Trim = "" Then Exit Sub
            Using cn As OleDbConnection = OpenExcel()
                _src = New DataTable
                ' The sheet name is wrapped in brackets so it can be used as a table name.
                Using da As New OleDbDataAdapter(New OleDbCommand("Select * from [" & cbSheet.Text.Trim & "]", cn))
                    da.Fill(_src)
                End Using
            End Using
            ' The empty first item lets the user clear a mapping.
            colExcel.Items.Add("")
            For Each c As DataColumn In _src.Columns : colExcel.Items.Add(c.ColumnName) : Next
            ' A sheet column named like the list column is matched to it.
            For Each r As DataGridViewRow In dgvMap.Rows
                If _src.Columns.Contains(Nes(r.Cells(0).Value)) Then r.Cells(1).Value = Nes(r.Cells(0).Value)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show("无法读取该工作表。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>The sheet row's value for each field (Nothing where no column is matched).</summary>
    Private Function RowValues(ByVal r As DataRow) As Dictionary(Of String, String)
        Dim v As New Dictionary(Of String, String)
        ' Row i of dgvMap is paired with _fields(i); an unmapped field gets Nothing and a mapped
        ' value is trimmed.
        For i As Integer = 0 To dgvMap.Rows.Count - 1
            Dim tCol As String = Nes(dgvMap.Rows(i).Cells(1).Value)
            v(_fields(i).Value) = If(tCol = "", Nothing, Nes(r(tCol)).Trim)
        Next
        Return v
    End Function

    ''' <summary>Adds one sheet row; returns False when the row is refused.</summary>
    Private Function InsertRow(ByVal v As Dictionary(Of String, String), ByVal _minDate As Date, ByVal _exchange As Double) As Boolean
        Dim tCols As New List(Of String), tVals As New List(Of Object)
        ' Dated lists need a parsable date no earlier than _minDate and an amount pair that
        ' FrmCNJournalAdd.CheckMoney accepts with an empty result; anything else is skipped.
        If _kind = "Journal" OrElse _kind = "BankStateMent" Then
            ' The date field is found by the caption 日期 and not by position.
            Dim tDateField As String = _fields.Find(Function(f) f.Key = "日期").Value
            Dim tDate As String = v(tDateField)
            If tDate Is Nothing OrElse Not IsDate(tDate) OrElse CDate(tDate).Date < _minDate Then Return False
            Dim tDb As String = If(_kind = "Journal", "DebitMoney", "FDebitMoney"), tCb As String = If(_kind = "Journal", "CreditMoney", "FCreditMoney")
            If FrmCNJournalAdd.CheckMoney(If(v(tDb), ""), If(v(tCb), "")) <> "" Then Return False
            For Each k As KeyValuePair(Of String, String) In v
                tCols.Add(k.Key)
                If k.Key = tDb OrElse k.Key = tCb Then
                    ' Amounts go through vNes, the date is rewritten as yyyy-MM-dd, and other
                    ' missing values become empty strings.
                    tVals.Add(vNes(k.Value))
                ElseIf k.Key = tDateField Then
                    tVals.Add(CDate(tDate).ToString("yyyy-MM-dd"))
                Else
                    tVals.Add(If(k.Value, ""))
                End If
            Next
            If _kind = "Journal" Then
                ' Constant columns are appended in the same order as their values, because the
                ' placeholders are filled by position.
                tCols.AddRange({"FAcctID", "JouranalType", "Exchange", "BulidUser", "FOutStandEntry", "FIdentify", "IsPost"})
                tVals.AddRange({_AcctID, _JournalType, _exchange, Fun.mUserName, 0, 0, 0})
            Else
                tCols.AddRange({"FAcctID", "FDirection", "FMakers", "FOutStandEntry", "FIdentify", "IsPost"})
                tVals.AddRange({_AcctID, "", Fun.mUserName, 0, 0, 0})
            End If
        Else
            ' Name lists: the first field is the name; an empty one or one already in the list is skipped.
            Dim tName As String = v(_fields(0).Value)
            If tName Is Nothing OrElse tName = "" Then Return False
            ' The existing-name check binds the name as a parameter; a Nothing result, meaning the
            ' query failed, also refuses the row.
            Dim dt As DataTable = SelectParams("Select * from " & _table & " where " & _fields(0).Value & "=?", ConnType.DATA, True, tName)
            If dt Is Nothing OrElse dt.Rows.Count > 0 Then Return False
            For Each k As KeyValuePair(Of String, String) In v
                tCols.Add(k.Key)
                tVals.Add(If(k.Value, ""))
            Next
        End If
        ' One "?" per column; tVals must stay in the same order as tCols.
        Dim tMarks As String = String.Join(",", tCols.ConvertAll(Function(c) "?").ToArray)
        ' A result of 0 or more from ExecuteParams counts as added.
        Return ExecuteParams("Insert into " & _table & "(" & String.Join(",", tCols.ToArray) & ") values (" & tMarks & ")", ConnType.DATA, True, tVals.ToArray) >= 0
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If _src Is Nothing OrElse _fields.Count = 0 Then
                MessageBox.Show("请选择要导入的Excel文件和工作表。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The first list column must be mapped, since _fields(0) is the name that name lists
            ' check and refuse when empty.
            If Nes(dgvMap.Rows(0).Cells(1).Value) = "" Then
                MessageBox.Show("请为" & ChrW(&H201C) & _fields(0).Key & ChrW(&H201D) & "选择对应的Excel列。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim tMin As Date = Date.MinValue, tExchange As Double = 1
            If _kind = "Journal" OrElse _kind = "BankStateMent" Then
                ' Dates before the open period are refused, as in the entry forms.
                Dim tClose As Date = GetCloseDate(_AcctID)
                ' The minimum is the first day of the close date's month: a close date on day 17
                ' gives AddDays(-16), which is day 1.
                tMin = tClose.AddDays(1 - tClose.Day).Date
                Dim dt As DataTable = SelectParams("Select FExchange from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=?", ConnType.DATA, True, _AcctID)
                ' A missing or zero rate from the account's currency keeps the rate at 1.
                If dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso vNes(dt.Rows(0)(0)) <> 0 Then tExchange = vNes(dt.Rows(0)(0))
            End If
            Me.Cursor = Cursors.WaitCursor
            Dim nOK As Integer = 0, nSkip As Integer = 0
            ' Each row is a separate insert; an exception ends the loop, and rows added before it
            ' stay in the table.
            For Each r As DataRow In _src.Rows
                If InsertRow(RowValues(r), tMin, tExchange) Then nOK += 1 Else nSkip += 1
            Next
            Me.Cursor = Cursors.Default
            If _Voucher IsNot Nothing Then _Voucher.loadInfo()
            If _Summary IsNot Nothing Then _Summary.BillLoadInfo()
            If _Payee IsNot Nothing Then _Payee.loadPayee()
            If _Consignee IsNot Nothing Then _Consignee.LoadConsignee()
            If _Consignor IsNot Nothing Then _Consignor.LoadConsignor()
            If _Settle IsNot Nothing Then _Settle.loadInfo()
            If _Item IsNot Nothing Then _Item.loadInfo()
            If _BankStateMent IsNot Nothing Then _BankStateMent.loadInfo()
            If _Journal IsNot Nothing Then _Journal.LoadJourInfo()
            MessageBox.Show("导入完成：成功" & nOK & "条，跳过" & nSkip & "条。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Setting DialogResult closes the modal dialog and reports success to the caller.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "93002", "导入Excel失败。", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub dgvMap_DataError(ByVal sender As Object, ByVal e As DataGridViewDataErrorEventArgs) Handles dgvMap.DataError
        ' A value left from another sheet is not in the list any more: it is simply cleared.
        dgvMap.Rows(e.RowIndex).Cells(e.ColumnIndex).Value = Nothing
    End Sub
End Class
