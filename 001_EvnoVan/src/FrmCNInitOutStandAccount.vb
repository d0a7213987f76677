' Shows the opening unreconciled items for one account chosen by mFID and checks whether the two
' sides balance. loadInitInfo reads the book balances from S_CNAcct, then loads unposted journal
' rows and bank statement rows flagged FOutStandEntry=1 into two grids and works out an adjusted
' balance for each side. Add, edit and delete act on whichever grid has focus: they open
' FrmCNJournalAdd or FrmCNBankStateMentEdit as modal dialogs, or run deletes, and then reload.
' CheckMoney lets other code run the same load for a given account and read the balanced result.
Imports CommonClass

Public Class FrmCNInitOutStandAccount
    '添加
    Private _mInitOutStandEntry As Object = 1
    ''' <summary>
    ''' Until a caller sets mFID, every query runs with FID=-1.
    ''' </summary>
    Private _mFID As Int32 = -1

    Public Property mFID() As Int32
        Get
            Return Me._mFID
        End Get
        Set(ByVal value As Int32)
            Me._mFID = value
        End Set
    End Property

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub
    Private Sub FrmCNInitOutStandAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadInitInfo()
    End Sub
    ''' <summary>
    ''' Runs on Load, on Refresh, after a delete and from CheckMoney. If any query returns no table
    ''' it exits early, so the remaining labels stay at 0.00 and the grids keep their old data.
    ''' </summary>
    Public Sub loadInitInfo()
        ' All eight labels are reset first, so an early exit or an exception shows zeros rather
        ' than figures from the previous account.
        Try
            '账户期初未达情况表

            '账面余额
            lblBankAccount.Text = "0.00"
            lblBankReceivable.Text = "0.00"
            lblBankUnPaid.Text = "0.00"
            lblBankLastAccount.Text = "0.00"
            lblBusinessAccount.Text = "0.00"
            lblBusinessReceivable.Text = "0.00"
            lblBusinessUnPaid.Text = "0.00"
            lblBusinessLastAccount.Text = "0.00"

            '银行未达数
            Dim strBank As String = ""
            Dim dtBank As DataTable = Nothing
            '企业未达数
            Dim dtBusiness As DataTable = Nothing

            ' Only the first matching account row is read. FBankBalance feeds the bank side and
            ' FDayBalance feeds the business side, and with no row both stay 0.00.
            strBank = "Select * from S_CNAcct where FAcctType=1 And FID=" & Me.mFID & ""
            dtBank = ModCommon.SelectRecord(strBank).Tables(0)
            If dtBank Is Nothing Then Exit Sub
            If dtBank.Rows.Count > 0 Then
                '账面余额
                lblBankAccount.Text = Format(Fun.vNes(dtBank.Rows(0).Item("FBankBalance")), idsCurFmt)
                lblBusinessAccount.Text = Format(Fun.vNes(dtBank.Rows(0).Item("FDayBalance")), idsCurFmt)

            End If

            '银行日记账中取得期初未达账项，只有取期初未达情况使用
            strBank = "Select FID,AddDate as 日期,SettlementNum as 结算号,Summary as 摘要,DebitMoney as 借方金额,CreditMoney as 贷方金额 from S_CNJournal where FAcctID=" & Me.mFID & "  And IsPost=0 And FOutStandEntry=1"
            ' Journal entries that are not posted and are marked as opening items make up the
            ' bank-side list. Their debit and credit totals are summed with DataTable.Compute over
            ' every row.
            dtBank = ModCommon.SelectRecord(strBank).Tables(0)
            If dtBank Is Nothing Then Exit Sub
            '借方 银行未达数
            lblBankReceivable.Text = Format(Fun.vNes(dtBank.Compute("Sum(借方金额)", "true")), idsCurFmt)
            '贷方 银行未达付
            lblBankUnPaid.Text = Format(Fun.vNes(dtBank.Compute("Sum(贷方金额)", "true")), idsCurFmt)
            '[银行对账单余额]+[银行对账单借方未达帐金额]-[银行对账单贷方未达帐金额]
            lblBankLastAccount.Text = Format(Fun.vNes(lblBankAccount.Text) + Fun.vNes(lblBankReceivable.Text) - Fun.vNes(lblBankUnPaid.Text), idsCurFmt)
            ' The adjusted bank balance above is parsed back from the label text. For example,
            ' balance 1000.00 plus debit items 200.00 minus credit items 50.00 gives 1150.00.
            dgvBank.DataSource = dtBank

            '企业银行对账单中找未达账项
            strBank = "Select FID,FDate as 日期,FSettlement as 结算号,FSummary as 摘要,FDebitMoney as 借方金额,FCreditMoney as 贷方金额 from S_CNBankStateMent where FAcctID=" & Me.mFID & "  And IsPost=0 And FOutStandEntry=1"
            ' Bank statement rows use the opposite mapping from the journal. The credit total
            ' counts as the business receivable and the debit total as unpaid.
            dtBank = ModCommon.SelectRecord(strBank).Tables(0)
            If dtBank Is Nothing Then Exit Sub
            '企业收款
            lblBusinessReceivable.Text = Format(Fun.vNes(dtBank.Compute("Sum(贷方金额)", "true")), idsCurFmt)
            '企业未付款
            lblBusinessUnPaid.Text = Format(Fun.vNes(dtBank.Compute("Sum(借方金额)", "true")), idsCurFmt)
            '[企业银行存款余额]+[企业银行对账单贷方未达帐金额]-[企业银行对账单借方未达帐金额]
            lblBusinessLastAccount.Text = Format(Fun.vNes(lblBusinessAccount.Text) + Fun.vNes(lblBusinessReceivable.Text) - Fun.vNes(lblBusinessUnPaid.Text), idsCurFmt)
            ' Example: business balance 900.00 plus credit items 300.00 minus debit items 50.00
            ' gives 1150.00, which matches the bank figure above and shows lblAccout.
            dgvBusiness.DataSource = dtBank
            '判断是否已调平
            If lblBankLastAccount.Text = lblBusinessLastAccount.Text Then
                lblAccout.Visible = True
            Else
                lblAccout.Visible = False
            End If

            ' FID is hidden only after binding, but it stays in the grid because edit and delete
            ' read Cells("FID") to find the record. These lines are skipped on any early exit.
            dgvBank.Columns("FID").Visible = False
            dgvBusiness.Columns("FID").Visible = False
        Catch ex As Exception
            ' Errors are logged and shown to the user but not rethrown, so callers such as
            ' CheckMoney continue with whatever the labels hold.
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Grid focus decides which dialog opens. If neither grid has focus, nothing happens.
    ''' </summary>
    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Dim FrmModal As Form
        Try
            If dgvBank.Focused Then
                FrmModal = New FrmCNJournalAdd
                CType(FrmModal, FrmCNJournalAdd).mAcctID = Me.mFID '科目ID
                CType(FrmModal, FrmCNJournalAdd).mOutStandEntry = Me._mInitOutStandEntry   '0 银行期初未达情况，1 单位期初未达情况
                CType(FrmModal, FrmCNJournalAdd).mFrmCNInitOutStandAccount = Me
                CType(FrmModal, FrmCNJournalAdd).ShowDialog()
                ' A form shown with ShowDialog is not disposed when it closes, so it is disposed
                ' here once the dialog returns.
                FrmModal.Dispose()

            ElseIf dgvBusiness.Focused Then
                FrmModal = New FrmCNBankStateMentEdit
                CType(FrmModal, FrmCNBankStateMentEdit).FAcctID = Me.mFID '科目ID
                CType(FrmModal, FrmCNBankStateMentEdit).mOutStandEntry = Me._mInitOutStandEntry   '0 银行期初未达情况，1 单位期初未达情况
                CType(FrmModal, FrmCNBankStateMentEdit).mFrmCNInitOutStandAccount = Me
                CType(FrmModal, FrmCNBankStateMentEdit).ShowDialog()
                FrmModal.Dispose()

            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' The header colour shows which grid the toolbar actions will use, and LostFocus sets it back
    ''' to Silver.
    ''' </summary>
    Private Sub dgvBusiness_Focus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBusiness.GotFocus
        Try
            dgvBusiness.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumPurple
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub dgvBusiness_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBusiness.LostFocus
        Try
            dgvBusiness.ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub dgvBank_Focus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBank.GotFocus
        Try
            dgvBank.ColumnHeadersDefaultCellStyle.BackColor = Color.MediumPurple
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub dgvBank_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBank.LostFocus
        Try
            dgvBank.ColumnHeadersDefaultCellStyle.BackColor = Color.Silver
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub
    ''' <summary>
    ''' Reloads everything from the database, for example after a dialog has saved changes.
    ''' </summary>
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        Call loadInitInfo()
    End Sub

    ''' <summary>
    ''' Opens one modal dialog for each selected row, one after another. The grid is not reloaded
    ''' between dialogs, so each later row's FID still comes from the data loaded before the loop
    ''' began.
    ''' </summary>
    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Dim FrmModal As Form
        Try
            If dgvBank.Focused Then
                For i As Int32 = 0 To dgvBank.RowCount - 1
                    If dgvBank.Rows(i).Selected Then
                        FrmModal = New FrmCNJournalAdd
                        ' Edit mode hides the continue checkbox and passes the row's FID as JourID
                        ' so the dialog works on that journal entry.
                        FrmModal.Text = "修改-" & FrmModal.Text
                        CType(FrmModal, FrmCNJournalAdd).cbContine.Visible = False
                        CType(FrmModal, FrmCNJournalAdd).IsEdit = True
                        CType(FrmModal, FrmCNJournalAdd).mAcctID = Me.mFID    '科目ID
                        CType(FrmModal, FrmCNJournalAdd).JourID = CInt(Fun.vNes(dgvBank.Rows(i).Cells("FID").Value))
                        CType(FrmModal, FrmCNJournalAdd).mFrmCNInitOutStandAccount = Me
                        CType(FrmModal, FrmCNJournalAdd).mOutStandEntry = Me._mInitOutStandEntry  '0 银行期初未达情况，1 单位期初未达情况

                        CType(FrmModal, FrmCNJournalAdd).ShowDialog()
                        FrmModal.Dispose()
                    End If
                Next
            ElseIf dgvBusiness.Focused Then
                For i As Int32 = 0 To dgvBusiness.RowCount - 1
                    If dgvBusiness.Rows(i).Selected Then

                        FrmModal = New FrmCNBankStateMentEdit
                        ' The statement dialog takes the row key as mFID and the account as
                        ' FAcctID, the reverse of how this form uses mFID.
                        CType(FrmModal, FrmCNBankStateMentEdit).FEdit = True
                        CType(FrmModal, FrmCNBankStateMentEdit).FAcctID = Me.mFID    '科目ID
                        CType(FrmModal, FrmCNBankStateMentEdit).mFID = CInt(Fun.vNes(dgvBusiness.Rows(i).Cells("FID").Value))
                        CType(FrmModal, FrmCNBankStateMentEdit).mOutStandEntry = Me._mInitOutStandEntry  '0 银行期初未达情况，1 单位期初未达情况
                        CType(FrmModal, FrmCNBankStateMentEdit).mFrmCNInitOutStandAccount = Me
                        CType(FrmModal, FrmCNBankStateMentEdit).ShowDialog()
                        FrmModal.Dispose()
                    End If
                Next
            End If

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Builds one DELETE per selected row in the focused grid, asks for confirmation once, then
    ''' sends all statements together through ExecuteNonQuerys on oOlecon. With no selection, no
    ''' prompt is shown.
    ''' </summary>
    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            Dim str As String = ""
            Dim strTable As New Collection
            If dgvBank.Focused Then
                For i As Int32 = 0 To dgvBank.RowCount - 1
                    If dgvBank.Rows(i).Selected Then
                        str = "Delete from S_CNJournal where FID=" & Fun.vNes(dgvBank.Rows(i).Cells("FID").Value) & ""
                        strTable.Add(str)
                    End If
                Next
            ElseIf dgvBusiness.Focused Then
                For i As Int32 = 0 To dgvBusiness.RowCount - 1
                    If dgvBusiness.Rows(i).Selected Then
                        str = "Delete from S_CNBankStateMent where FID=" & Fun.vNes(dgvBusiness.Rows(i).Cells("FID").Value) & ""
                        strTable.Add(str)
                    End If
                Next
            End If
            If strTable.Count > 0 Then
                If MessageBox.Show("确定要删除吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    ' The grids reload only when the reported affected count is positive, so a
                    ' failed or empty delete leaves the current display in place.
                    If ModCommon.ExecuteNonQuerys(strTable, ModCommon.oOlecon) > 0 Then
                        Call loadInitInfo()
                    End If
                End If
            End If

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Double-click reuses tsEdit_Click, so the grid that currently has focus picks the branch and
    ''' every selected row is edited, not just the clicked row.
    ''' </summary>
    Private Sub dgvBank_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBank.DoubleClick
        Call tsEdit_Click(sender, e)
    End Sub

    Private Sub dgvBusiness_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvBusiness.DoubleClick
        Call tsEdit_Click(sender, e)
    End Sub
    ''' <summary>
    ''' Sets the account, reloads this form's labels and grids, and compares the trimmed
    ''' adjusted-balance texts. Because loadInitInfo handles its own errors, this catch only covers
    ''' failures outside it. If the load stops early, both labels may still read 0.00 and compare
    ''' equal.
    ''' </summary>
    Public Function CheckMoney(ByVal _mFID As Integer) As Boolean
        Try
            Me.mFID = _mFID
            Call loadInitInfo()

            If lblBankLastAccount.Text.Trim = lblBusinessLastAccount.Text.Trim Then
                Return True

            Else
                Return False
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            Return False
        End Try
    End Function
End Class
