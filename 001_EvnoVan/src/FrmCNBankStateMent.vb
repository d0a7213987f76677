' This form shows a bank statement for one account over a date range: an opening or
' carried-forward row, one row per entry with a running balance, and a closing total row. The
' account and dates are read from the filter form held in mflt every time loadInfo runs, and the
' toolbar actions (add, modify, delete, filter, refresh) call loadInfo again after they succeed.
' Printing and preview both need SetupThePrinting to build a fresh grid printer first, and the
' PrintPage handler then draws from that printer page by page. Closing the form by the user only
' hides it, so the same instance and filter are reused.
Imports CommonClass.ModCommon
Public Class FrmCNBankStateMent

    ''' <summary>
    ''' Filter dialog that supplies the account, begin and end dates, and the account and currency
    ''' text used in the printed footer; loadInfo does nothing while it is Nothing.
    ''' </summary>
    Friend mflt As FrmCNBankStateMentChoose

    ''' <summary>
    ''' Created again by each SetupThePrinting call, so every print or preview starts paging from
    ''' the first row.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    ''' <summary>
    ''' Its PrintPage event is wired once in the Load handler and is shared by Print and the preview
    ''' dialog.
    ''' </summary>
    Private MyPrintDocument As New System.Drawing.Printing.PrintDocument
    ''' <summary>
    ''' Starts at -1 and is overwritten from the filter's selected account on each loadInfo run;
    ''' add, modify, delete and import all use this value.
    ''' </summary>
    Private _mFAcctID As Integer = -1
    ''' <summary>
    ''' Unset dates hold the Date minimum value until loadInfo copies the filter's date pickers into
    ''' them.
    ''' </summary>
    Private _mFbgDate As Date = Nothing
    Private _mFedDate As Date = Nothing
    Property mFAcctID() As Integer
        Get
            Return Me._mFAcctID
        End Get
        Set(ByVal value As Integer)
            Me._mFAcctID = value
        End Set
    End Property
    Property mFbgDate() As Date
        Get
            Return Me._mFbgDate
        End Get
        Set(ByVal value As Date)
            Me._mFbgDate = value
        End Set
    End Property
    Property mFedDate() As Date
        Get
            Return Me._mFedDate
        End Get
        Set(ByVal value As Date)
            Me._mFedDate = value
        End Set
    End Property

    ''' <summary>
    ''' Tells the main window to switch its menu whenever this form is activated; skipped when no
    ''' main window is registered.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If (Fun._Main Is Nothing) Then Exit Sub
        Fun._Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Any exception here is swallowed silently, so a failure would also leave the PrintPage
    ''' handler unwired.
    ''' </summary>
    Private Sub FrmCNBankStateMent_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            loadInfo()
            AddHandler Me.MyPrintDocument.PrintPage, AddressOf Me.Printdocument_PrintPage
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the whole grid table from the database: read the balance direction setting, read
    ''' the account's opening bank balance, fold all entries before the begin date into a
    ''' carried-forward row, append each entry in the range with a running balance, then add a total
    ''' row.
    ''' </summary>
    Sub loadInfo()
        Try
            ' Without a filter form there is no account or date range, so the grid keeps whatever
            ' it showed before.
            If (Me.mflt Is Nothing) Then Exit Sub
            Me.mFAcctID = Me.mflt.cbAcct.SelectedValue
            Me.mFbgDate = Me.mflt.dtpBeginDate.Value
            Me.mFedDate = Me.mflt.dtpEndDate.Value
            Dim iBalance As Double = 0
            Dim sSql As String = ""
            Dim dt As DataTable = Nothing
            Dim mFBalance As Double = 0.0
            ' Direction used for the opening, carried-forward and total rows when the settings
            ' table has no row.
            Dim FDCurSubNoBgn As String = "借"
            Dim nowRow As DataRow = Nothing
            ' Amount columns are untyped, so they hold the formatted strings built below; FID, 勾对
            ' and 结账 are hidden after binding but kept for edit and delete checks.
            Dim dtBankStateMent As New DataTable
            dtBankStateMent.Columns.Add("FID")
            dtBankStateMent.Columns.Add("日期", Type.GetType("System.DateTime"))
            dtBankStateMent.Columns.Add("结算方式")
            dtBankStateMent.Columns.Add("结算号")
            dtBankStateMent.Columns.Add("摘要")
            dtBankStateMent.Columns.Add("借方金额")
            dtBankStateMent.Columns.Add("贷方金额")
            dtBankStateMent.Columns.Add("方向")
            dtBankStateMent.Columns.Add("余额")
            dtBankStateMent.Columns.Add("制单人")
            dtBankStateMent.Columns.Add("勾对")
            dtBankStateMent.Columns.Add("结账")
            '查询余额方向
            sSql = "Select Fyhdzd from S_CNDBSet"
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count > 0 Then
                ' A setting of 0 means debit-side balances; any other value means credit-side.
                If Fun.vNes(dt.Rows(0)("Fyhdzd")) = 0 Then
                    FDCurSubNoBgn = "借"
                Else
                    FDCurSubNoBgn = "贷"
                End If
            End If
            '查询期初余额
            sSql = "Select FBankBalance from S_CNAcct where FID=" & Me.mFAcctID & ""
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count > 0 Then
                ' If the account row is missing the opening balance stays 0.
                mFBalance = Fun.vNes(dt.Rows(0)("FBankBalance"))
            End If
            '查询期初之前的累计发生数据
            sSql = "Select FDate,Sum(FDebitMoney) as allDbMoney,Sum(FCreditMoney) as allCdMoney from S_CNBankStateMent where FAcctID=" & Me.mFAcctID & " And FDate<#" & Fun.Nes(Me.mFbgDate.ToString("yyyy-MM-dd")) & "# Group by FDate order by FDate asc"
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            Dim allDbMoney As Double
            Dim allCdMoney As Double
            Dim cumulativeTotal As Double = 0  '累计金额
            If dt.Rows.Count > 0 Then
                Dim sDateR As String = Fun.Nes(dt.Rows(0)("FDate"))
                Dim dtTemp As Date = Convert.ToDateTime(sDateR)
                ' Converting through the yyyy-MM-dd string drops any time part before the
                ' comparison with the begin date.
                Dim FDCurSubNo As Date = dtTemp.ToString("yyyy-MM-dd")
                If FDCurSubNo >= Me.mFbgDate Then '当前日期大于开始日期则以期初余额为准。
                    nowRow = dtBankStateMent.NewRow
                    nowRow("摘要") = "期初余额"
                    nowRow("方向") = FDCurSubNoBgn
                    If FDCurSubNoBgn = "贷" Then mFBalance = -mFBalance
                    nowRow("余额") = Format(mFBalance, idsCurFmt)
                    dtBankStateMent.Rows.Add(nowRow)
                Else
                    ' Start from the opening balance as a debit-positive figure so that debits add
                    ' and credits subtract.
                    If FDCurSubNoBgn = "贷" Then
                        cumulativeTotal = -mFBalance
                    Else
                        cumulativeTotal = mFBalance
                    End If
                    ' Compute over all grouped rows sums every earlier day, giving one debit and
                    ' one credit total for the whole period before the range.
                    allDbMoney = allDbMoney + Fun.vNes(dt.Compute("SUM(allDbMoney)", "true"))
                    allCdMoney = allCdMoney + Fun.vNes(dt.Compute("SUM(allCdMoney)", "true"))
                    ' Example: opening 1000 on the credit side gives -1000; earlier debits 300 and
                    ' credits 500 give -1000 + (300 - 500) = -1200.
                    cumulativeTotal = cumulativeTotal + (allDbMoney - allCdMoney)
                    ' The lines in the range run on from the carried-forward balance, debit-side
                    ' positive, even when it comes to zero.
                    mFBalance = cumulativeTotal

                    nowRow = dtBankStateMent.NewRow
                    nowRow("摘要") = "上期结转"
                    ' Zero totals stay blank so the row only shows amounts that actually moved.
                    If allDbMoney <> 0 Then nowRow("借方金额") = Format(allDbMoney, idsCurFmt)
                    If allCdMoney <> 0 Then nowRow("贷方金额") = Format(allCdMoney, idsCurFmt)
                    nowRow("方向") = FDCurSubNoBgn
                    ' Only the displayed figure is flipped back for credit direction: in the
                    ' example above the row shows 1200.00 with 贷, while mFBalance keeps -1200 for
                    ' the running total.
                    If FDCurSubNoBgn = "贷" Then
                        cumulativeTotal = -cumulativeTotal
                    End If
                    nowRow("余额") = Format(cumulativeTotal, idsCurFmt)
                    dtBankStateMent.Rows.Add(nowRow)
                End If
            Else
                ' No entries exist before the begin date, so the account's opening balance is
                ' shown as the starting row; mFBalance is negated for credit direction and that
                ' signed value both appears and seeds the running total.
                nowRow = dtBankStateMent.NewRow
                nowRow("摘要") = "期初余额"
                nowRow("方向") = FDCurSubNoBgn
                If FDCurSubNoBgn = "贷" Then mFBalance = -mFBalance
                nowRow("余额") = Format(mFBalance, idsCurFmt)
                dtBankStateMent.Rows.Add(nowRow)
            End If
            ' Both ends of the range are inclusive at day level, because only the yyyy-MM-dd part
            ' of each picker is used.
            sSql = "Select * from S_CNBankStateMent where FAcctID=" & Me.mFAcctID & " And FDate>=#" & Fun.Nes(Me.mFbgDate.ToString("yyyy-MM-dd")) & "# And FDate<=#" & Fun.Nes(Me.mFedDate.ToString("yyyy-MM-dd")) & "#  Order By FDate"
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            Dim tBalance As Double = 0
            '计算期初金额
            tBalance = mFBalance
            Dim debitMoney As Double
            Dim creditMoney As Double
            ' Each entry moves the balance by debit minus credit; for example a start of 500 with
            ' a debit of 200 then a credit of 800 shows 700 then -100.
            For index As Integer = 0 To dt.Rows.Count - 1
                debitMoney = Fun.vNes(dt.Rows(index)("FDebitMoney"))
                creditMoney = Fun.vNes(dt.Rows(index)("FCreditMoney"))
                tBalance += debitMoney - creditMoney
                nowRow = dtBankStateMent.NewRow
                nowRow("日期") = Fun.Nes(dt.Rows(index)("FDate"))
                nowRow("摘要") = Fun.Nes(dt.Rows(index)("FSummary"))
                nowRow("结算方式") = Fun.Nes(dt.Rows(index)("FClearingForm"))
                nowRow("结算号") = Fun.Nes(dt.Rows(index)("FSettlement"))
                ' Zero amounts are shown as empty cells rather than 0.00.
                If debitMoney = 0 Then
                    nowRow("借方金额") = ""
                Else
                    nowRow("借方金额") = Format(debitMoney, idsCurFmt)
                End If
                If creditMoney = 0 Then
                    nowRow("贷方金额") = ""
                Else
                    nowRow("贷方金额") = Format(creditMoney, idsCurFmt)
                End If
                ' A balance of exactly zero is labelled 贷, since only a positive balance counts as
                ' debit.
                If tBalance > 0 Then
                    nowRow("方向") = "借"
                Else
                    nowRow("方向") = "贷"
                End If
                nowRow("余额") = Format(tBalance, idsCurFmt)
                nowRow("制单人") = Fun.Nes(dt.Rows(index)("FMakers"))
                ' The hidden key and flags are copied so that modify and delete can find the
                ' database row; the starting and total rows leave them empty.
                nowRow("FID") = Fun.vNes(dt.Rows(index)("FID"))
                nowRow("勾对") = Fun.vNes(dt.Rows(index)("FIdentify"))
                nowRow("结账") = Fun.vNes(dt.Rows(index)("IsPost"))
                dtBankStateMent.Rows.Add(nowRow)
            Next
            ' Total row: its balance follows the final running balance and its amounts add the
            ' pre-range totals to the in-range sums.
            nowRow = dtBankStateMent.NewRow
            nowRow("摘要") = "合计"
            If tBalance = 0 Then
                nowRow("方向") = FDCurSubNoBgn
                nowRow("余额") = Format(mFBalance, idsCurFmt)
            Else
                ' Same sign rule as the entry rows: positive is 借, negative is 贷.
                If tBalance > 0 Then
                    nowRow("方向") = "借"
                Else
                    nowRow("方向") = "贷"
                End If
                nowRow("余额") = Format(tBalance, idsCurFmt)
            End If


            ' allDbMoney and allCdMoney stay 0 when nothing came before the range; otherwise, for
            ' example, earlier debits 300 plus range debits 200 give a total debit of 500.00.
            Dim allDb As Double = Fun.vNes(dt.Compute("Sum(FDebitMoney)", "true"))
            Dim allCd As Double = Fun.vNes(dt.Compute("Sum(FCreditMoney)", "true"))
            If allDb + allDbMoney = 0 Then
                nowRow("借方金额") = ""
            Else
                nowRow("借方金额") = Format(allDb + allDbMoney, idsCurFmt)
            End If
            If allCd + allCdMoney = 0 Then
                nowRow("贷方金额") = ""
            Else
                nowRow("贷方金额") = Format(allCd + allCdMoney, idsCurFmt)
            End If
            dtBankStateMent.Rows.Add(nowRow)
            ' Binding replaces the previous table, so the grid always shows the newest rebuild.
            Me.dgvInfo.DataSource = dtBankStateMent
            Me.dgvInfo.Columns("FID").Visible = False
            Me.dgvInfo.Columns("勾对").Visible = False
            Me.dgvInfo.Columns("结账").Visible = False
            Me.dgvInfo.Columns("借方金额").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("贷方金额").DefaultCellStyle.Format = "n2"
            Me.dgvInfo.Columns("余额").DefaultCellStyle.Format = "n2"

            Me.dgvInfo.Columns("借方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("贷方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            Me.dgvInfo.Columns("余额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Catch ex As Exception
            ' Any failure in the rebuild is logged and reported under the same message code used
            ' throughout this form.
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub


    Private Sub tsAdd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            ' A frozen account blocks adding, modifying and deleting entries.
            If Fun.GetIsFreeze(mFAcctID) Then Exit Sub
            Dim fm As New FrmCNBankStateMentEdit
            fm.FAcctID = mFAcctID
            If (fm.ShowDialog = Windows.Forms.DialogResult.OK) Then
                loadInfo()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Opens the editor for the first selected row that has a positive FID, which skips the
    ''' starting and total rows.
    ''' </summary>
    Private Sub tsMod_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsMod.Click
        Try
            If Fun.GetIsFreeze(mFAcctID) Then Exit Sub
            Dim iFID As Integer = -1
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                If (Me.dgvInfo.Rows(i).Selected) Then
                    iFID = Fun.vNes(Me.dgvInfo.Rows(i).Cells("FID").Value)
                    ' Posted or reconciled entries are checked against the database, not the grid,
                    ' so the check sees the current flags.
                    If (iFID > 0) Then
                        If (GetIsPost(iFID)) Then
                            MessageBox.Show("此账项已结账，无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        If (GetIsIdentify(iFID)) Then
                            MessageBox.Show("此账项已对账，无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Exit Sub
                        End If
                        Dim frm As New FrmCNBankStateMentEdit
                        frm.FEdit = True
                        frm.mFID = iFID
                        frm.FAcctID = mFAcctID
                        ' A cancelled editor does not exit, so the loop moves on to the next
                        ' selected row and may open the editor again.
                        If (frm.ShowDialog = Windows.Forms.DialogResult.OK) Then
                            loadInfo()
                            Exit Sub
                        End If
                    End If
                End If
            Next
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Collects one delete statement per selected entry and runs them together after a single
    ''' confirmation.
    ''' </summary>
    Private Sub tsDel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            If Fun.GetIsFreeze(mFAcctID) Then Exit Sub
            Dim mColl As New Collection
            Dim iFID As Integer = -1
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                If (Me.dgvInfo.Rows(i).Selected) Then
                    iFID = Fun.vNes(Me.dgvInfo.Rows(i).Cells("FID").Value)

                    ' One posted row among the selection aborts the whole delete before anything
                    ' runs.
                    If (GetIsPost(iFID)) Then
                        MessageBox.Show("此账项已结账，无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    If iFID > 0 Then
                        mColl.Add("Delete from S_CNBankStateMent where FID=" & iFID & "")
                    End If
                End If
            Next
            ' Nothing to delete when only starting or total rows were selected.
            If mColl.Count <= 0 Then Exit Sub
            ' A result of -1 or lower from the batch execution is treated as failure and leaves
            ' the grid unchanged.
            If (MessageBox.Show("您确定要删除此对账单？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK) Then
                '开始执行账项
                If CommonClass.ModCommon.ExecuteNonQuerys(mColl, oOlecon) <= -1 Then
                    MessageBox.Show("删除银行对账单失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                Else
                    loadInfo()
                End If
            End If

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Double-clicking any cell runs the same path as the modify button, including its freeze and
    ''' posted checks.
    ''' </summary>
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Call tsMod_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Looks up the IsPost flag of one entry; a missing row or any lookup error returns False, so
    ''' the caller goes on with the change.
    ''' </summary>
    Private Function GetIsPost(ByVal _mFID As Integer) As Boolean
        Try

            Dim sSql As String = ""
            Dim dt As DataTable = Nothing
            sSql = "Select IsPost from S_CNBankStateMent where FID=" & _mFID & ""
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Return False
            If dt.Rows.Count <= 0 Then Return False
            ' The result is the negation of the flag value after bNes, so the caller's blocking
            ' depends on that mapping.
            Return (Not Fun.bNes(CInt(dt.Rows(0)("IsPost"))))

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup pattern as GetIsPost, for the reconciliation flag FIdentify.
    ''' </summary>
    Private Function GetIsIdentify(ByVal _mFID As Integer) As Boolean
        Try

            Dim sSql As String = ""
            Dim dt As DataTable = Nothing
            sSql = "Select FIdentify from S_CNBankStateMent where FID=" & _mFID & ""
            dt = CommonClass.ModCommon.SelectRecord(sSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Return False
            If dt.Rows.Count <= 0 Then Return False
            Return (Not Fun.bNes(CInt(dt.Rows(0)("FIdentify"))))

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        loadInfo()
    End Sub


    ''' <summary>
    ''' Preview skips the printer dialog and localizes the preview dialog's built-in toolbar before
    ''' showing it maximized.
    ''' </summary>
    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If Not Fun.CheckPrinter Then Exit Sub
            If SetupThePrinting(True) Then
                PrintPreviewDialog1.Text = "打印预览 -银行存款账报表"
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = MyPrintDocument
                CType(PrintPreviewDialog1, Form).WindowState = FormWindowState.Maximized
                Dim tStrip As ToolStrip
                ' Toolbar items are addressed by their fixed positions in the preview dialog's own
                ' ToolStrip, so the indexes must match that layout.
                For i As Integer = 0 To Me.PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf Me.PrintPreviewDialog1.Controls.Item(i) Is ToolStrip Then
                        tStrip = Me.PrintPreviewDialog1.Controls.Item(i)
                        tStrip.Items.Item(0).ToolTipText = "打印"
                        ' The print button inside the preview is shown only to managers or users
                        ' with print permission, matching the check in tsPrint_Click.
                        tStrip.Items.Item(0).Visible = Fun.Managers OrElse Fun.cCanPrint
                        tStrip.Items.Item(1).ToolTipText = "缩放"
                        Dim tssb As ToolStripSplitButton = tStrip.Items.Item(1)
                        tssb.DropDown.Items.Item(0).Text = "自动"
                        tStrip.Items.Item(3).ToolTipText = "一页"
                        tStrip.Items.Item(4).ToolTipText = "双页"
                        tStrip.Items.Item(5).ToolTipText = "三页"
                        tStrip.Items.Item(6).ToolTipText = "四页"
                        tStrip.Items.Item(7).ToolTipText = "六页"
                        tStrip.Items.Item(9).ToolTipText = "关闭"
                        tStrip.Items.Item(9).Text = "关闭(C)"
                        tStrip.Items.Item(11).Text = "页码(P)"
                    End If
                Next
                PrintPreviewDialog1.ShowDialog()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    ''' <summary>
    ''' Records whether the last setup was for preview; set only by SetupThePrinting.
    ''' </summary>
    Dim IsPrintView As Boolean = False
    ''' <summary>
    ''' Prepares the shared print document and a new grid printer; returns False when the user
    ''' cancels the print dialog or setup throws.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            IsPrintView = _IsPrintView
            Dim MyPrintDialog As New PrintDialog
            If Not IsPrintView Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    ' Only real printing asks the user; preview uses the dialog's default printer
                    ' settings without showing it.
                    If .ShowDialog <> Windows.Forms.DialogResult.OK Then Return False
                End With
            End If
            With MyPrintDocument
                .DocumentName = "银行存款账报表"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' Margins are in hundredths of an inch, so 40 gives 0.4 inch on each side.
                .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
            End With
            ' The grid printer reads the bound grid directly, so it prints the current rows
            ' including the starting and total rows.
            MyDataGridViewPrinter = New DataGridViewPrinter(Me.dgvInfo, MyPrintDocument, True, True, "银行存款账报表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            ' Footer text comes from the filter form's account and currency controls, so mflt must
            ' be set before printing.
            MyDataGridViewPrinter.BottomInfo = "账户名称：" + mflt.cbAcct.Text.Trim + "   币别：" + mflt.txtCuy.Text.Trim + "   "
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' Draws the next page from the grid printer and asks for another page while it reports rows
    ''' left.
    ''' </summary>
    Private Sub Printdocument_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            Dim more As Boolean = MyDataGridViewPrinter.DrawDataGridView(ev.Graphics)
            If more = True Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub


    ''' <summary>
    ''' The filter form is kept for later reloads; loadInfo runs in the Load handler, not here.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNBankStateMentChoose)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        Me.Icon = GetIcon()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        mflt = _mflt
    End Sub


    ''' <summary>
    ''' A user close hides the form instead of disposing it; closes for other reasons, such as
    ''' application exit, go ahead.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub


    ''' <summary>
    ''' Set while the form is hidden, so the next move after it reappears maximizes it once.
    ''' </summary>
    Private blnChangeState As Boolean = False


    ''' <summary>
    ''' Errors here are ignored; the flag is cleared after one maximize so later moves by the user
    ''' are not overridden.
    ''' </summary>
    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next

        If (Me.DesignMode = True) Then Exit Sub
        If (Me.blnChangeState = False) Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        Me.blnChangeState = False
    End Sub

    ''' <summary>
    ''' Only the hide transition sets the flag; becoming visible leaves it for LocationChanged to
    ''' clear.
    ''' </summary>
    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If (Me.Visible = False) Then
            Me.blnChangeState = True
        End If
    End Sub

    ''' <summary>
    ''' Shows the same filter dialog again; loadInfo reads its new account and dates when the user
    ''' confirms.
    ''' </summary>
    Private Sub tsFilter_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        If mflt Is Nothing Then Exit Sub
        If (mflt.ShowDialog = Windows.Forms.DialogResult.OK) Then
            loadInfo()
        End If
    End Sub

    ''' <summary>
    ''' Users who are neither managers nor allowed to print get a message and nothing is printed.
    ''' </summary>
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
            If (Fun.Managers = False) Then
                If (Fun.cCanPrint = False) Then
                    CommonClass.ModCommon.MsgInfo()
                    Exit Sub
                End If
            End If
            If Not Fun.CheckPrinter Then Exit Sub
            If SetupThePrinting(False) Then
                MyPrintDocument.Print()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid's bound table, including the starting and total rows and the hidden
    ''' columns.
    ''' </summary>
    Private Sub tsExeclOut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExeclOut.Click
        Try
            Dim dl As New DataSet_Excel(Me.dgvInfo.DataSource, "")
            dl.Save()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds an empty table whose columns give the import dialog the fields a bank statement line
    ''' needs.
    ''' </summary>
    Private Sub tsDataInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDataInsert.Click
        Try
            Dim dt As New System.Data.DataTable
            dt.Columns.Add("FID")
            dt.Columns.Add("日期")
            dt.Columns.Add("摘要")
            dt.Columns.Add("结算方式")
            dt.Columns.Add("结算号")
            dt.Columns.Add("借方金额")
            dt.Columns.Add("贷方金额")
            dt.Columns.Add("备注")
            ' The dialog receives this form and the current account so imported lines are tied to
            ' that account; it is disposed as soon as it closes.
            Dim frm As New DataInsert(dt, "BankStateMent")
            frm._BankStateMent = Me
            frm._AcctID = Me.mFAcctID
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
