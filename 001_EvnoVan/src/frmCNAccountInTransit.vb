' Lists old unreconciled bank items for one account and currency, putting bank statement entries
' and bank journal entries into one grid, and can print or preview that grid. The query settings
' come from a chooser form passed to the constructor. loadInfo copies the chooser's account,
' currency, date, day count and debit/credit choice into the public properties, and loadInfoDt
' queries both sources with those values. loadInfo then filters the merged table by cutoff date
' and entry type. Printing goes through SetupThePrinting, which builds the page printer that the
' PrintPage handler draws from.
Imports System.Drawing.Printing
Imports CommonClass.ModCommon
Public Class FrmCNAccountInTransit

    Dim MyPrintDocument As New Drawing.Printing.PrintDocument
    Dim MyDataGridViewPrinter As DataGridViewPrinter

    ''' <summary>
    ''' Chooser form that holds the account, currency, date, day count and debit/credit options;
    ''' loadInfo reads it again on every call.
    ''' </summary>
    Friend mflt As FrmCNAccountInTransitChoose

    Public Property mFID As Integer = -1
    Public Property mCurrencyID As Integer = -1
    Public Property mDate As Date
    Public Property mDay As Integer = 0
    ''' <summary>
    ''' Set by loadInfo: -1 shows both amount columns, 1 hides the debit column, 0 hides the credit
    ''' column. -2 means no option button was checked, and then neither column is hidden.
    ''' </summary>
    Public Property mShow As Integer = -2

    ''' <summary>
    ''' Each time this form gets focus, the main window switches back to its main menu, if the main
    ''' window exists.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub FrmCNAccountInTransit_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            cbCashType.Items.Add("银行日记账")
            cbCashType.Items.Add("银行对账单")
            ' The first load is unfiltered, but setting SelectedIndex just after it raises
            ' SelectedIndexChanged, which loads again with the journal-only filter.
            loadInfo("")
            cbCashType.SelectedIndex = 0

            ' Attached once per form instance, because Load runs only once even though closing
            ' just hides the form.
            AddHandler MyPrintDocument.PrintPage, AddressOf Printdocument_PrintPage
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' _filter is appended as-is to the DataTable.Select expression, so it must be empty or start
    ''' with " And ".
    ''' </summary>
    Public Sub loadInfo(ByVal _filter As String)
        Try

            If mflt Is Nothing Then Exit Sub
            Dim _mShow As Integer = -2
            mFID = mflt.cbAcct.SelectedValue
            mCurrencyID = mflt.cbCurrency.SelectedValue
            mDate = mflt.dtpDate.Value.Date
            ' Val returns 0 for text that is not numeric, and the cutoff then becomes the chosen
            ' date itself.
            mDay = CInt(Val(mflt.txtDay.Text))
            If mflt.rbAllShow.Checked = True Then
                _mShow = -1
            ElseIf mflt.rbOnlyShowDai.Checked = True Then
                _mShow = 1
            ElseIf mflt.rbOnlyShowJie.Checked = True Then
                _mShow = 0
            End If
            mShow = _mShow
            Dim filters As String = " 1=1 "
            Dim _dt As DataTable
            _dt = loadInfoDt()

            ' Keeps only entries dated on or before the chosen date minus the day count. For
            ' example, a day count of 30 leaves only items at least 30 days older than the chosen
            ' date. With a type filter the full expression reads " 1=1  And 日期<='…' And
            ' type='Day'".
            filters = filters & " And 日期<='" & mDate.AddDays(-mDay) & "'"
            If _filter <> "" Then
                filters += _filter
            End If
            Dim _rows As DataRow()
            _rows = _dt.Select(filters)
            dgvInfo.DataSource = getDrReturnDt(_rows, _dt)
            ' The type column exists only to drive the journal/statement filter, so it is never
            ' shown.
            dgvInfo.Columns("type").Visible = False
            If mShow = 0 Then
                dgvInfo.Columns("贷方金额").Visible = False
            ElseIf mShow = 1 Then
                dgvInfo.Columns("借方金额").Visible = False
            End If
            dgvInfo.Columns("借方金额").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("贷方金额").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("借方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("贷方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try

    End Sub

    ''' <summary>
    ''' Builds a single table in a shared column layout from two queries, both limited to the chosen
    ''' account and currency and to rows flagged FOutStandEntry=1. Statement rows are tagged
    ''' AccountCheck and journal rows are tagged Day. On any error it logs the exception and returns
    ''' Nothing.
    ''' </summary>
    Private Function loadInfoDt() As DataTable


        Try
            Dim row As DataRow = Nothing
            Dim sql As String = ""
            Dim _dt As DataTable = Nothing
            Dim _ret As DataTable
            _ret = New DataTable
            _ret.Columns.Add("type")
            _ret.Columns.Add("日期", GetType(Date))
            _ret.Columns.Add("勾对")
            _ret.Columns.Add("凭证号")
            _ret.Columns.Add("币别")
            _ret.Columns.Add("结算号")
            _ret.Columns.Add("结算方式")
            _ret.Columns.Add("摘要")
            _ret.Columns.Add("借方金额", GetType(Decimal))
            _ret.Columns.Add("贷方金额", GetType(Decimal))
            _ret.Columns.Add("制单人")


            ' Bank statement entries. The bank debit and credit amounts go into the same amount
            ' columns the journal uses. These rows have no voucher number, so that column stays
            ' empty for them.
            sql = "Select m.FID,FDate as 日期,FCurrency as 币别,iif(FIdentify=1,'√','') as 勾对,FDebitMoney as 银行借方,FCreditMoney as 银行贷方,FClearingForm as 结算方式,FSettlement as 结算号,"
            sql = sql & "FIfDate as 勾对日期,FSummary as 摘要,FMakers as 制单人"
            sql = sql & " from (S_CNBankStateMent m left join S_CNAcct a on m.FAcctID=a.FID) left join S_CNCurrency c on a.FCurrencyID=c.FID where FAcctID=" & mFID & " And FOutStandEntry=1"
            sql = sql & " And c.FID=" & mCurrencyID & " Order By FDate"
            _dt = SelectRecord(sql).Tables(0)
            ' Nes and vNes turn each source value into text or a number before it is stored in the
            ' typed columns.
            If Not _dt Is Nothing Then
                For i As Integer = 0 To _dt.Rows.Count - 1
                    row = _ret.NewRow
                    row("type") = "AccountCheck"
                    row("日期") = Convert.ToDateTime(_dt.Rows(i)("日期"))
                    row("勾对") = Nes(_dt.Rows(i)("勾对"))
                    row("币别") = Nes(_dt.Rows(i)("币别"))
                    row("结算号") = Nes(_dt.Rows(i)("结算号"))
                    row("结算方式") = Nes(_dt.Rows(i)("结算方式"))
                    row("摘要") = Nes(_dt.Rows(i)("摘要"))
                    row("借方金额") = vNes(_dt.Rows(i)("银行借方"))
                    row("贷方金额") = vNes(_dt.Rows(i)("银行贷方"))
                    row("制单人") = Nes(_dt.Rows(i)("制单人"))
                    _ret.Rows.Add(row)
                Next
            End If

            ' Journal entries whose JouranalType is not 0, sorted by date. They are added after
            ' all statement rows, so the grid order is grouped by source before date.
            sql = "Select m.FID,AddDate as 日期,VoucherNum as 凭证号,iif(FIdentify=1,'√','') as 勾对,FCurrency as 币别,DebitMoney as 借方金额,CreditMoney as 贷方金额,Settlement as 结算方式,SettlementNum as 结算号,"
            sql = sql & "FIfDate as 勾对日期,Summary as 摘要,BulidUser as 制单人"
            sql = sql & " from (S_CNJournal m left join S_CNAcct a on m.FAcctID=a.FID) left join S_CNCurrency c on a.FCurrencyID=c.FID where FAcctID=" & mFID & " And JouranalType<>0 And FOutStandEntry=1"
            sql = sql & " And c.FID=" & mCurrencyID & " Order By AddDate"
            _dt = SelectRecord(sql).Tables(0)
            If Not _dt Is Nothing Then
                For i As Integer = 0 To _dt.Rows.Count - 1
                    row = _ret.NewRow
                    row("type") = "Day"
                    row("日期") = Convert.ToDateTime(_dt.Rows(i)("日期"))
                    row("凭证号") = Nes(_dt.Rows(i)("凭证号"))
                    row("勾对") = Nes(_dt.Rows(i)("勾对"))
                    row("币别") = Nes(_dt.Rows(i)("币别"))
                    row("结算号") = Nes(_dt.Rows(i)("结算号"))
                    row("结算方式") = Nes(_dt.Rows(i)("结算方式"))
                    row("摘要") = Nes(_dt.Rows(i)("摘要"))
                    row("借方金额") = vNes(_dt.Rows(i)("借方金额"))
                    row("贷方金额") = vNes(_dt.Rows(i)("贷方金额"))
                    row("制单人") = Nes(_dt.Rows(i)("制单人"))
                    _ret.Rows.Add(row)
                Next
            End If

            Return _ret
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try


    End Function

    ''' <summary>
    ''' When the user closes the form, the close is cancelled and the form is hidden, so this
    ''' instance and its chooser keep their state. Closes for any other reason go through normally.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Hide()
    End Sub

    ''' <summary>
    ''' Set when the form is hidden. The next move of the form uses it to re-maximize the window
    ''' once.
    ''' </summary>
    Dim blnChangeState As Boolean = False
    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' Errors while changing the window state are ignored.
        On Error Resume Next
        If Me.DesignMode = True Then Exit Sub
        If blnChangeState = False Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            blnChangeState = True
        End If
    End Sub

    ''' <summary>
    ''' Also handles the Refresh button. The first combo item maps to journal rows (Day) and the
    ''' second to statement rows (AccountCheck). Any other text gives no type filter.
    ''' </summary>
    Private Sub cbCashType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCashType.SelectedIndexChanged, tsRefresh.Click
        Try
            Dim _filter As String = ""
            If cbCashType.Text = "银行日记账" Then
                _filter = " And type='Day'"
            ElseIf cbCashType.Text = "银行对账单" Then
                _filter = " And type='AccountCheck'"
            End If
            loadInfo(_filter)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub tsChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChoose.Click
        Try
            If mflt Is Nothing Then Exit Sub
            ' The grid reloads only if the chooser is confirmed with OK. Cancelling keeps the
            ' current rows.
            If mflt.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Dim _filter As String = ""
                If cbCashType.Text = "银行日记账" Then
                    _filter = " And type='Day'"
                ElseIf cbCashType.Text = "银行对账单" Then
                    _filter = " And type='AccountCheck'"
                End If
                loadInfo(_filter)

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The chooser is kept for the life of the form. loadInfo, the Choose button and the print
    ''' footer all read it.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNAccountInTransitChoose)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Icon = GetIcon()
        mflt = _mflt
    End Sub


    ''' <summary>
    ''' DrawDataGridView returns True while rows are left to draw, and that value sets HasMorePages
    ''' so the document asks for another page.
    ''' </summary>
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            If MyDataGridViewPrinter.DrawDataGridView(ev.Graphics) Then
                ev.HasMorePages = True
                Exit Sub
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    Private IsPrintView As Boolean = False
    ''' <summary>
    ''' In preview mode no dialog is shown, and the settings of a new PrintDialog, meaning the
    ''' default printer, are used. In print mode, cancelling the dialog returns False and nothing is
    ''' printed. A new grid printer is built on each call, with footer text from the chooser's
    ''' account and currency.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            IsPrintView = _IsPrintView
            Dim MyPrintDialog As PrintDialog = New PrintDialog()
            If IsPrintView = False Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False

                    If .ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                        Return False
                    End If

                End With
            End If
            With MyPrintDocument
                .DocumentName = "长期未达账报表"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' Margins are in hundredths of an inch, so this sets 0.4 inch on each side.
                .DefaultPageSettings.Margins = New Margins(40, 40, 40, 40)


            End With
            MyDataGridViewPrinter = New DataGridViewPrinter(dgvInfo, MyPrintDocument, True, True, "长期未达账报表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            MyDataGridViewPrinter.BottomInfo = "账户名称：" & mflt.cbAcct.Text.Trim & "   币别：" & mflt.cbCurrency.Text.Trim & "   "
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
            Return False
        End Try
    End Function

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            ' Stops when CheckPrinter returns False, before any print setup is done.
            If CheckPrinter() = False Then
                Exit Sub
            End If
            If SetupThePrinting(True) Then
                PrintPreviewDialog1.Text = "打印预览 -长期未达账报表"
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = MyPrintDocument
                CType(PrintPreviewDialog1, Form).WindowState = System.Windows.Forms.FormWindowState.Maximized

                ' The built-in preview toolbar buttons are changed by fixed position. The print
                ' button is shown only for managers or users who have print rights.
                For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf PrintPreviewDialog1.Controls(i) Is ToolStrip Then
                        Dim ts As ToolStrip = CType(PrintPreviewDialog1.Controls(i), ToolStrip)
                        ts.Items(0).ToolTipText = "打印"
                        ts.Items(0).Visible = Managers() OrElse cCanPrint()
                        ts.Items(1).ToolTipText = "缩放"
                        Dim mTs As ToolStripSplitButton = CType(ts.Items(1), ToolStripSplitButton)
                        mTs.DropDown.Items(0).Text = "自动"
                        ts.Items(3).ToolTipText = "一页"
                        ts.Items(4).ToolTipText = "双页"
                        ts.Items(5).ToolTipText = "三页"
                        ts.Items(6).ToolTipText = "四页"
                        ts.Items(7).ToolTipText = "六页"

                        ts.Items(9).ToolTipText = "关闭"
                        ts.Items(9).Text = "关闭(C)"
                        ts.Items(11).Text = "页码(P)"
                    End If
                Next
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try

    End Sub

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        ' Any error in this handler, including errors from Print, is logged and shown to the user.
        Try
            ' Managers can always print. Other users need cCanPrint, or else MsgInfo is shown and
            ' nothing prints.
            If Managers() = False Then
                If cCanPrint() = False Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            If CheckPrinter() = False Then
                Exit Sub
            End If
            If SetupThePrinting(False) Then MyPrintDocument.Print()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
End Class
