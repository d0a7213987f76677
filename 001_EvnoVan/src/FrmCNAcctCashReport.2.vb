' Builds a cash report for each account from the filter chosen in a companion dialog, then shows
' it in a grid that can be previewed or printed. loadInfo reads the dialog's date filter, currency
' mode and account collection. It queries enabled accounts and each account's journal, and emits
' an opening row, detail rows, a subtotal per account and a grand total. Opening figures come from
' stored day values plus journal entries dated before the range start, while period figures come
' only from entries inside the range. Printing goes through SetupThePrinting and the PrintPage
' handler wired once in Load. A user close only hides the form so it can be shown again.
Imports CommonClass.ModCommon
Imports CommonClass.ConnSetting
Imports ADODB

Public Class FrmCNAcctCashReport
    ''' <summary>
    ''' Dialog that supplies every filter value; assigned in New, and loadInfo reads its controls
    ''' directly, so it must be set before Load runs.
    ''' </summary>
    Friend mflt As FrmCNAcctCashReportChoose
    ''' <summary>
    ''' Rebuilt by each SetupThePrinting call over the grid's current contents and then driven page
    ''' by page from Printdocument_PrintPage.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    ''' <summary>
    ''' One document reused for every print and preview; its PrintPage handler is attached once in
    ''' Load.
    ''' </summary>
    Private MyPrintDocument As New System.Drawing.Printing.PrintDocument()
    ''' <summary>
    ''' Account IDs selected in the dialog; IsAcctIDContains scans it to decide which accounts
    ''' appear in the report.
    ''' </summary>
    Public Property mFAcctCollect As New Collection
    ''' <summary>
    ''' Filter string split on semicolons as kind;start;end, where the end part is read only when
    ''' the kind is not "Day".
    ''' </summary>
    Public Property mReportShow As String = ""
    ''' <summary>
    ''' 0 shows original-currency balance columns only, 1 local-currency only, 2 both; -1 until
    ''' loadInfo runs, and it keeps its previous value if no radio button is checked.
    ''' </summary>
    Public Property mCurrencyType As Integer = -1
    Public Property mShowDetail As Boolean = False
#Region "=============== 窗体的基本方法过程 ==============="
    ''' <summary>
    ''' Switches the main window's menu back to the main UI whenever this report gets focus; skipped
    ''' when _Main is not set.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then
            Exit Sub
        Else
            _Main.ChangeMenu(ChangeMenuKey.MainUI)
        End If
    End Sub
    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' loadInfo catches its own errors, so the PrintPage handler is still attached even when
    ''' loading the data fails.
    ''' </summary>
    Private Sub FrmCNAcctCashReport_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            loadInfo()
            AddHandler MyPrintDocument.PrintPage, AddressOf Printdocument_PrintPage
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Rebuilds the whole report table from the dialog's current settings; called on Load and again
    ''' each time the dialog is confirmed.
    ''' </summary>
    Public Overloads Sub loadInfo()
        Try

            mShowDetail = mflt.cbShowDetail.Checked
            mReportShow = mflt.mAllFilter
            If mflt.rbBen.Checked Then
                mCurrencyType = 1
            ElseIf mflt.rbShoworg.Checked Then
                mCurrencyType = 0
            ElseIf mflt.rbAll.Checked Then
                mCurrencyType = 2
            End If
            mFAcctCollect = mflt.mCollect

            Dim mdt As DataTable
            Dim nowDate As String = ""
            Dim CurSQL = "1=1 "
            Dim PriSQL = ""
            ' Fil(0) is the period kind, Fil(1) the start date and Fil(2) the end date; the dates
            ' are pasted into DataTable.Select filters, not sent to the database.
            Dim Fil() As String = mReportShow.Split(";"c)
            If Fil IsNot Nothing AndAlso Fil.Length > 0 Then
                nowDate = Nes(Fil(0))
                ' "Day" matches a single date; every other kind uses an inclusive range, so
                ' "Week;S;E" yields AddDate>='S' And AddDate<='E'.
                Select Case nowDate
                    Case "Day"
                        CurSQL &= " And AddDate='" + Nes(Fil(1)) + "'"
                    Case Else
                        CurSQL &= " And AddDate>='" + Nes(Fil(1)) + "' And AddDate<='" + Nes(Fil(2)) + "'"
                End Select
                ' Selects entries dated before the start, which are folded into the opening
                ' balance.
                PriSQL = " AddDate<'" + Nes(Fil(1)) + "'"
            End If
            Dim mPreBalanceS As String = ""
            Dim mPreBalanceM As String = ""
            Dim mBalanceS As String = ""
            Dim mBalanceM As String = ""
            Dim mExchange As Double = 0
            Dim mPreBalance As Double = 0
            Dim mPriCAC As Double = 0
            Dim mPriDAC As Double = 0
            Dim mBalance As Double = 0
            Dim mCAC As Double = 0
            Dim mDAC As Double = 0
            Dim AllBalance As Double = 0
            Dim AllCAC As Double = 0
            Dim AllDAC As Double = 0
            Dim AllBalanceM As Double = 0
            Dim AllCACM As Double = 0
            Dim AllDACM As Double = 0
            Dim mdr As DataRow = Nothing
            Dim mAccountName As String = ""
            Dim mAcctID As Integer = -1
            Dim mtype As Integer = -1
            Dim mAcctName As String = ""
            Dim AcctSQL As String = ""
            Dim ACCTdt As DataTable = Nothing
            Dim Jdt As DataTable = Nothing
            Dim mPridt As DataTable = Nothing
            ' Currency1/2 hold the opening balance in original and local currency, Balance1/2 the
            ' closing balance; their headers are renamed after binding.
            mdt = New DataTable
            mdt.Columns.Add("账户")
            mdt.Columns.Add("摘要")
            mdt.Columns.Add("Currency1", GetType(Decimal))
            mdt.Columns.Add("Currency2", GetType(Decimal))
            mdt.Columns.Add("借方金额(原币)", GetType(Decimal))
            mdt.Columns.Add("借方金额(本币)", GetType(Decimal))
            mdt.Columns.Add("贷方金额(原币)", GetType(Decimal))
            mdt.Columns.Add("贷方金额(本币)", GetType(Decimal))
            mdt.Columns.Add("Balance1", GetType(Decimal))
            mdt.Columns.Add("Balance2", GetType(Decimal))
            ' Only enabled accounts are read; the joined currency row provides FExchange, which
            ' serves as the account's conversion rate to local currency.
            AcctSQL = "Select * from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where FEnable=1 "
            ACCTdt = SelectRecord(AcctSQL, CType(0, ConnType), True).Tables(0)
            If ACCTdt IsNot Nothing Then
                For i As Integer = 0 To ACCTdt.Rows.Count - 1
                    ' Reset per account so figures from the previous account do not carry over.
                    mBalance = 0
                    mCAC = 0
                    mDAC = 0
                    mAcctID = vNes(ACCTdt.Rows(i)("a.FID"))
                    ' Accounts not chosen in the dialog are skipped entirely and add nothing to
                    ' the grand total.
                    If IsAcctIDContains(mAcctID) = False Then
                        Continue For
                    End If
                    mAcctName = Nes(ACCTdt.Rows(i)("FAcctName"))
                    mtype = vNes(ACCTdt.Rows(i)("FAcctType"))
                    mExchange = vNes(ACCTdt.Rows(i)("FExchange"))
                    ' The opening figures start from the account's stored day balance and day
                    ' debit/credit accumulations.
                    mBalance += vNes(ACCTdt.Rows(i)("FDayBalance"))
                    mDAC += vNes(ACCTdt.Rows(i)("FDayDbAccumulate"))
                    mCAC += vNes(ACCTdt.Rows(i)("FDayCbAccumulate"))
                    AcctSQL = "Select * from S_CNJournal where FAcctID=" & mAcctID & " And FOutStandEntry=0 Order by AddDate"
                    Jdt = SelectRecord(AcctSQL, CType(0, ConnType), True).Tables(0)
                    ' Filters the account's journal in memory and turns the matching rows into a
                    ' table so Compute can sum them.
                    mPridt = getDrReturnDt(Jdt.Select(PriSQL), Jdt)

                    mDAC += vNes(mPridt.Compute("SUM(DebitMoney)", "true"))
                    mCAC += vNes(mPridt.Compute("SUM(CreditMoney)", "true"))
                    ' Example: day balance 100, day accumulations 0, prior debits 50 and credits
                    ' 20 give mDAC 50, mCAC 20 and an opening balance of 100 + 30 = 130.
                    mBalance += mDAC - mCAC

                    ' The opening row exists only in detail mode, and it carries the opening
                    ' amount in the Balance columns.
                    If mShowDetail Then
                        mdr = mdt.NewRow
                        mdr.Item("账户") = mAcctName
                        mdr.Item("摘要") = "期初"
                        mdr.Item("Balance1") = Format(mBalance, idsCurFmt)
                        mdr.Item("Balance2") = Format(mBalance * mExchange, idsCurFmt)
                        mdt.Rows.Add(mdr)
                    End If
                    If Jdt IsNot Nothing Then
                        ' Loops over every journal row of the account.
                        For j As Integer = 0 To Jdt.Rows.Count - 1
                            mdr = mdt.NewRow
                            mdr.Item("账户") = mAcctName
                            ' The summary cell of a detail row shows the entry's date.
                            mdr.Item("摘要") = Nes(Jdt.Rows(j)("AddDate"))
                            ' Debits are shown as absolute values, while credits are shown as
                            ' stored.
                            mdr.Item("借方金额(原币)") = Format(Math.Abs(vNes(Jdt.Rows(j)("DebitMoney"))), idsCurFmt)
                            mdr.Item("借方金额(本币)") = Format(Math.Abs(vNes(Jdt.Rows(j)("DebitMoney")) * mExchange), idsCurFmt)
                            mdr.Item("贷方金额(原币)") = Format(vNes(Jdt.Rows(j)("CreditMoney")), idsCurFmt)
                            mdr.Item("贷方金额(本币)") = Format(vNes(Jdt.Rows(j)("CreditMoney")) * mExchange, idsCurFmt)
                            ' Detail rows are built for every entry but reach the table only in
                            ' detail mode.
                            If mShowDetail Then mdt.Rows.Add(mdr)
                        Next
                    End If

                    ' Debit and credit are now recomputed over the reporting range alone,
                    ' replacing the pre-range sums used for the opening balance.
                    mPridt = getDrReturnDt(Jdt.Select(CurSQL), Jdt)
                    mDAC = vNes(mPridt.Compute("SUM(DebitMoney)", "true"))
                    mCAC = vNes(mPridt.Compute("SUM(CreditMoney)", "true"))
                    ' Grand totals add original amounts across accounts of any currency and,
                    ' separately, local amounts converted at each account's own rate.
                    AllDAC += mDAC
                    AllCAC += mCAC
                    AllDACM += mDAC * mExchange
                    AllCACM += mCAC * mExchange
                    AllBalance += mBalance
                    AllBalanceM += mBalance * mExchange
                    mdr = mdt.NewRow
                    mdr.Item("账户") = mAcctName
                    mdr.Item("摘要") = "小计"
                    ' Subtotal: Currency columns hold the opening balance, and Balance columns
                    ' hold opening + range debits - range credits; for example, 130 + 40 - 15 =
                    ' 155, or 1085 in local currency at rate 7.
                    mdr.Item("Currency1") = Format(mBalance, idsCurFmt)
                    mdr.Item("Currency2") = Format(mBalance * mExchange, idsCurFmt)
                    mdr.Item("借方金额(原币)") = Format(mDAC, idsCurFmt)
                    mdr.Item("借方金额(本币)") = Format(mDAC * mExchange, idsCurFmt)

                    mdr.Item("贷方金额(原币)") = Format(mCAC, idsCurFmt)
                    mdr.Item("贷方金额(本币)") = Format(mCAC * mExchange, idsCurFmt)


                    mdr.Item("Balance1") = Format(mBalance + mDAC - mCAC, idsCurFmt)
                    mdr.Item("Balance2") = Format((mBalance + mDAC - mCAC) * mExchange, idsCurFmt)
                    mdt.Rows.Add(mdr)

                Next
            End If
            ' The total row is appended even when no account matched, in which case all its
            ' amounts are zero.
            mdr = mdt.NewRow
            mdr.Item("账户") = "总计"
            mdr.Item("Currency1") = Format(AllBalance, idsCurFmt)
            mdr.Item("Currency2") = Format(AllBalanceM, idsCurFmt)
            mdr.Item("借方金额(原币)") = Format(AllDAC, idsCurFmt)
            mdr.Item("借方金额(本币)") = Format(AllDACM, idsCurFmt)

            mdr.Item("贷方金额(原币)") = Format(AllCAC, idsCurFmt)
            mdr.Item("贷方金额(本币)") = Format(AllCACM, idsCurFmt)


            mdr.Item("Balance1") = Format(AllBalance + AllDAC - AllCAC, idsCurFmt)
            mdr.Item("Balance2") = Format(AllBalanceM + AllDACM - AllCACM, idsCurFmt)
            mdt.Rows.Add(mdr)
            ' Binding creates grid columns named after the DataTable columns, and the header and
            ' visibility code below looks them up by those names.
            dgvInfo.DataSource = mdt
            ' Header texts follow the period kind; only the four listed kinds get labels.
            Select Case nowDate
                Case "Day"
                    mPreBalanceS = "昨日余额(原币)"
                    mPreBalanceM = "昨日余额(本币)"
                    mBalanceS = "本日余额(原币)"
                    mBalanceM = "本日余额(本币)"
                Case "Week"
                    mPreBalanceS = "上周余额(原币)"
                    mPreBalanceM = "上周余额(本币)"
                    mBalanceS = "本周余额(原币)"
                    mBalanceM = "本周余额(本币)"
                Case "Year"
                    mPreBalanceS = "上季余额(原币)"
                    mPreBalanceM = "上季余额(本币)"
                    mBalanceS = "本季余额(原币)"
                    mBalanceM = "本季余额(本币)"
                Case "Define"
                    mPreBalanceS = "截至起始日期余额(原币)"
                    mPreBalanceM = "截至起始日期余额(本币)"
                    mBalanceS = "截至终止日期余额(原币)"
                    mBalanceM = "截至终止日期余额(本币)"
            End Select


            dgvInfo.Columns("Currency1").HeaderText = mPreBalanceS
            dgvInfo.Columns("Currency2").HeaderText = mPreBalanceM
            dgvInfo.Columns("Balance1").HeaderText = mBalanceS
            dgvInfo.Columns("Balance2").HeaderText = mBalanceM

            ' Only the opening and closing columns are hidden per mode; the debit and credit
            ' columns for both currencies stay visible.
            Select Case mCurrencyType
                Case 0
                    dgvInfo.Columns("Currency2").Visible = False
                    dgvInfo.Columns("Balance2").Visible = False
                Case 1
                    dgvInfo.Columns("Currency1").Visible = False
                    dgvInfo.Columns("Balance1").Visible = False
                Case Else

            End Select
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).Width = 120
            Next
            DataGridViewNoSort()
            FormatMoneyColumn(mdt)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Gives every Decimal column two-decimal "n2" display and right alignment; any error is
    ''' silently ignored.
    ''' </summary>
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        Try
            For i As Integer = 0 To _dt.Columns.Count - 1
                If _dt.Columns(i).DataType.Equals(GetType(System.Decimal)) = True Then
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next

        Catch ex As Exception

        End Try

    End Sub
    ''' <summary>
    ''' A user close cancels and hides the form, so the same instance and its filter state survive;
    ''' other close reasons proceed normally.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    ''' <summary>
    ''' Set when the form is hidden, so the first move after it is shown again re-maximizes the
    ''' window once and clears the flag.
    ''' </summary>
    Private blnChangeState As Boolean = False
    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next
        If Me.DesignMode = True Or blnChangeState = False Then
            Return
        End If
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            blnChangeState = True
        End If
    End Sub
    ''' <summary>
    ''' Keeps the dialog for later loads and refreshes; InitializeComponent must run first so the
    ''' designer controls exist.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNAcctCashReportChoose)
        InitializeComponent()
        mflt = _mflt
        Me.Icon = GetIcon()
    End Sub
#End Region

    ''' <summary>
    ''' Reopens the filter dialog, and only an OK result rebuilds the report.
    ''' </summary>
    Private Sub tsChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChoose.Click

        Try
            If mflt Is Nothing Then Exit Sub
            If mflt.ShowDialog() = Windows.Forms.DialogResult.OK Then
                loadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Collection indexes start at 1; any error is logged and treated as not contained, so that
    ''' account is left out of the report.
    ''' </summary>
    Private Function IsAcctIDContains(ByVal _AcctID As Integer) As Boolean
        Try
            For i As Integer = 1 To Me.mFAcctCollect.Count
                If _AcctID = mFAcctCollect.Item(i) Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())

            Return False
        End Try
    End Function

    Dim IsPrintView As Boolean = False
    ''' <summary>
    ''' Preview skips the printer dialog and uses PrintDialog's default printer settings; a real
    ''' print shows the dialog, and cancelling it returns False so nothing is printed.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try

            IsPrintView = _IsPrintView
            Dim MyPrintDialog As PrintDialog = New PrintDialog()

            If Not IsPrintView Then
                With MyPrintDialog

                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog() <> DialogResult.OK Then Return False
                End With
            End If


            With MyPrintDocument
                .DocumentName = "资金报表"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' Margins are in hundredths of an inch, so 40 leaves 0.4 inch on each side.
                .DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(40, 40, 40, 40)
            End With
            ' A new printer object is built for every print or preview, using a bold 18-point
            ' title.
            MyDataGridViewPrinter = New DataGridViewPrinter(Me.dgvInfo, MyPrintDocument, True, True, "资金报表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())


            Return False
        End Try
    End Function
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' DrawDataGridView returns True while rows remain, which makes the print system
            ' request another page.
            Dim mprint As Boolean = MyDataGridViewPrinter.DrawDataGridView(ev.Graphics)
            If (mprint = True) Then
                ev.HasMorePages = True
                Return
            End If
            ev.HasMorePages = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            ' Preview needs a printer check and a successful setup before the dialog is
            ' configured.
            If (CheckPrinter() = False) Then Return
            If (SetupThePrinting(True) = False) Then Return

            PrintPreviewDialog1.Text = "打印预览 - 资金报表"
            PrintPreviewDialog1.ShowIcon = False
            PrintPreviewDialog1.Document = MyPrintDocument
            DirectCast(PrintPreviewDialog1, Form).WindowState = FormWindowState.Maximized
            ' Toolbar items are relabelled by their positions in the standard PrintPreviewDialog
            ' toolbar; the print button is shown only to managers or users with print permission.
            For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                If TypeOf PrintPreviewDialog1.Controls(i) Is ToolStrip Then
                    Dim ts As ToolStrip = CType(PrintPreviewDialog1.Controls(i), ToolStrip)
                    ts.Items(0).ToolTipText = "打印"
                    ts.Items(0).Visible = Managers() OrElse cCanPrint()
                    ts.Items(1).ToolTipText = "缩放"
                    Dim tssb As ToolStripSplitButton = CType(ts.Items(1), ToolStripSplitButton)
                    tssb.DropDown.Items(0).Text = "自动"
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
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
        ' Managers may always print; other users need print permission, or they get a message and
        ' nothing is printed.
        If (Managers() = False) Then
            If (cCanPrint() = False) Then
                MsgInfo()
                Return
            End If
        End If
        If (CheckPrinter() = False) Then Return
        If (SetupThePrinting(False) = False) Then Return
        MyPrintDocument.Print()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Turning sorting off keeps the built row order, so detail rows stay above their subtotal and
    ''' the total stays last.
    ''' </summary>
    Private Sub DataGridViewNoSort()
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        Catch ex As Exception

        End Try
    End Sub


End Class
