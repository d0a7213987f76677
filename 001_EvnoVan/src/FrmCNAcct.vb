' Manages the list of cash and bank accounts kept in S_CNAcct. loadInfo fills the grid, and
' toolbar buttons add, edit, delete, freeze, unfreeze, enable or pause the selected account, or
' open its outstanding-items setup. Each action handler walks the grid rows and reads the account
' number from the 账户编号 cell of a selected row. Before changing anything, it checks the account's
' current state in the database through CheckAct, CheckFreeze or CheckAcctData. SetFreeze and
' SetAct write state changes as single UPDATE statements, after which loadInfo rebinds the grid
' and reselects the handled row by its index. Errors are logged through WriteErrorLogs and shown
' by MsgShow with a separate code per method, CNA001 to CNA010.
Imports CommonClass

Public Class FrmCNAcct

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            ' The grid is reloaded only when the editor closes with OK, and loadInfo is called
            ' without a row index, so no row is reselected by code.
            Dim _Frm As New FrmCNAcctEdit
            If _Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call loadInfo()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA001", "", "")
        End Try
    End Sub

    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            ' Every selected row is handled in turn. When the editor returns OK, loadInfo(i)
            ' rebinds the grid and leaves only row i selected, so the remaining iterations find
            ' nothing selected. After a cancel, the loop goes on to the next selected row.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    Dim _Frm As New FrmCNAcctEdit
                    _Frm.mUpdate = True
                    _Frm.mFID = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    ' When GetIsFreeze returns True, the edit is dropped without any message.
                    If GetIsFreeze(_Frm.mFID) Then
                        Exit Sub
                    End If
                    ' An account that CheckAct counts as enabled cannot be edited and must be
                    ' paused first.
                    If CheckAct(_Frm.mFID) Then
                        MessageBox.Show("账户已经启用，请先暂停用户。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If _Frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Call loadInfo(i)
                    End If
                End If
            Next
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA002", "", "")
        End Try
    End Sub
#Region "加载账户信息"
    ''' <summary>
    ''' Here _fid is a grid row index, not an account number: callers pass their loop index i, and
    ''' it picks which row is selected after the rebind. The default -1 skips reselection.
    ''' </summary>
    Private Sub loadInfo(Optional ByVal _fid As Integer = -1)
        Try
            Dim _dt As DataTable = Nothing
            Dim _Sql As String = ""
            ' The query turns stored codes into display text: FAcctType 0 shows as cash (现金) and
            ' any other value as bank deposit, FEnable 0 as paused, and FFreeze 0 as frozen (冻结),
            ' otherwise active. The column aliases are the headers that other methods look up by
            ' name, such as 账户编号 and 账户类型, so renaming one breaks those lookups.
            _Sql = "Select a.FID as 账户编号,FAcctName as 账户名称," & _
                    "iif(FAcctType=0,'现金','银行存款')as 账户类型,FCurrency as 币别名称," & _
                    "FBuildBank as 银行信息,FBuildDate as 建账日期," & _
                 "iif(FEnable=0,'暂停','启用') as 状态,iif(FFreeze=0,'冻结','活动')as 是否冻结 " & _
                 "from S_CNAcct a  left join S_CNCurrency c on a.FCurrencyID=c.FID"
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            dgvInfo.DataSource = _dt
            ' D3 pads the account number to three digits for display, so FID 7 shows as 007. The
            ' cell value itself stays the number that CInt reads back.
            dgvInfo.Columns("账户编号").DefaultCellStyle.Format = "D3"
            ' All rows are deselected first so that only the handled row is highlighted. An index
            ' past the last row throws and is reported as CNA003.
            If _fid <> -1 Then
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    dgvInfo.Rows(i).Selected = False
                Next
                dgvInfo.Rows(_fid).Selected = True
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNA003", "", "")
        End Try
    End Sub
#End Region

    Private Sub FrmCNAcct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadInfo()
    End Sub
#Region "删除账户"
    ''' <summary>
    ''' Only the first selected row that passes the enabled, frozen and has-data checks and is
    ''' confirmed gets deleted; Exit Sub ends the handler after the reload. Cancelling the
    ''' confirmation moves on to the next selected row.
    ''' </summary>
    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            Dim _fid As Integer = -1
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If CheckAct(_fid) Then
                        MessageBox.Show("账户已经启用，不能删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    ' CheckFreeze answers True on a missing row or an error, so an account whose
                    ' state cannot be read is refused here too. CheckAcctData below likewise
                    ' refuses any account with journal, bank statement or cash count rows, so
                    ' DeleteRows is only reached for an account with no such records.
                    If CheckFreeze(_fid) Then
                        MessageBox.Show("账户已经冻结，不能删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If

                    '如果账户中存在数据，不允许删除账户
                    If CheckAcctData(_fid) Then
                        MessageBox.Show("账户存在数据，不能删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If MessageBox.Show("确定要删除所选账户吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        Call DeleteRows(_fid)
                        Call loadInfo()
                        Exit Sub
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Queues four DELETE statements, the account row and then its rows in S_CNJournal,
    ''' S_CNBankStateMent and S_CNCashCount, and runs them together through ExecuteNonQuerys on
    ''' oOlecon. A negative result is shown as a failed deletion; the caller still reloads the grid
    ''' afterwards.
    ''' </summary>
    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            Dim _cols As New Collection
            Dim _Sql As String = "Delete from S_CNAcct where FID=" & _fid & ""
            _cols.Add(_Sql)
            _Sql = "Delete from S_CNJournal where FAcctID=" & _fid & ""
            _cols.Add(_Sql)
            _Sql = "Delete from S_CNBankStateMent where FAcctID=" & _fid & ""
            _cols.Add(_Sql)
            _Sql = "Delete from S_CNCashCount where FAcctID=" & _fid & ""
            _cols.Add(_Sql)

            If ExecuteNonQuerys(_cols, oOlecon) < 0 Then
                MessageBox.Show("账户删除失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA005", "", "")
        End Try
    End Sub
#End Region
#Region "冻结账户"
    ''' <summary>
    ''' Freezing writes FFreeze = 0, which loadInfo shows as frozen. An account that is already
    ''' frozen, or one whose state cannot be read, is refused with a message. After a successful
    ''' update, loadInfo(i) leaves only row i selected, so later selected rows are not processed.
    ''' </summary>
    Private Sub tsFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFreeze.Click
        Try
            Dim _fid As Integer = -1
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If CheckFreeze(_fid) Then
                        MessageBox.Show("账户已经冻结。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If SetFreeze(_fid, 0) Then
                        MessageBox.Show("账户冻结成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call loadInfo(i)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA006", "", "")
        End Try
    End Sub
#End Region
#Region "反冻结"
    ''' <summary>
    ''' Unfreezing writes FFreeze = 1, which loadInfo shows as active. Only accounts that
    ''' CheckFreeze reports as frozen get through, and that includes one whose row could not be
    ''' read.
    ''' </summary>
    Private Sub tsUnFreeze_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUnFreeze.Click
        Try
            Dim _fid As Integer = -1
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If CheckFreeze(_fid) = False Then
                        MessageBox.Show("账户尚未冻结。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    If SetFreeze(_fid, 1) Then
                        MessageBox.Show("账户反冻结成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call loadInfo(i)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA007", "", "")
        End Try
    End Sub
#End Region
#Region "设置冻结"
    ''' <summary>
    ''' Builds one UPDATE of FFreeze for the account and returns the Boolean from ExecuteQuerys.
    ''' Callers pass 0 to freeze and 1 to unfreeze.
    ''' </summary>
    Private Function SetFreeze(ByVal _fid As Integer, ByVal _freeze As Integer) As Boolean
        Try
            Dim _Sql As String = ""
            _Sql = "Update S_CNAcct Set FFreeze=" & _freeze & " where FID=" & _fid & ""
            ' Any exception is passed to the caller, which logs it and shows a message.
            If ExecuteQuerys(_Sql, ModCommon.ConnType.DATA, True) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Throw
        End Try
    End Function
#End Region
#Region "设置账户启用禁用"
    ''' <summary>
    ''' Writes FEnable = _Act for the account, 1 to enable and 0 to pause. Enabling first reads the
    ''' account type, and a missing row returns False without a message. An account with FAcctType
    ''' 1, which loadInfo shows as bank deposit, must pass FrmCNInitOutStandAccount.CheckMoney;
    ''' otherwise it is refused with a message about an unbalanced opening.
    ''' </summary>
    Private Function SetAct(ByVal _fid As Integer, ByVal _Act As Integer) As Boolean
        Try
            Dim _Sql As String = ""
            Dim _dt As DataTable = Nothing
            ' The form is created on every call, pausing included, only so that its CheckMoney can
            ' be used; it is not shown here.
            Dim _frmExBalance As New FrmCNInitOutStandAccount

            If _Act = 1 Then
                _Sql = "Select FAcctType from S_CNAcct where FID=" & _fid & ""
                _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
                If _dt Is Nothing Then Return False
                If _dt.Rows.Count <= 0 Then Return False
                If vNes(_dt.Rows(0).Item("FAcctType")) = 1 AndAlso Not _frmExBalance.CheckMoney(_fid) Then
                    MessageBox.Show("账户期初不平衡，请先设置期初余额和未达账项。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return False
                End If
            End If

            _Sql = "Update S_CNAcct Set FEnable=" & _Act & " where FID=" & _fid & ""

            If ExecuteQuerys(_Sql, ModCommon.ConnType.DATA, True) Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            ' Errors, including a failed balance check query, are passed to the caller, which logs
            ' them and shows a message.
            Throw
        End Try
    End Function
#End Region
#Region "账户启用"
    ''' <summary>
    ''' Enabling is refused for an account that CheckAct already counts as enabled. Otherwise
    ''' SetAct(_fid, 1) runs its balance check and update, and the grid is reloaded with row i
    ''' reselected.
    ''' </summary>
    Private Sub tsEnable_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEnable.Click
        Try
            Dim _Acctype As String = ""
            Dim _fid As Integer = -1
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _Acctype = Nes(dgvInfo.Rows(i).Cells("账户类型").Value)
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If CheckAct(_fid) Then
                        MessageBox.Show("账户已经启用。", "信息提示", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    If SetAct(_fid, 1) Then
                        MessageBox.Show("启用账户完成！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call loadInfo(i)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA008", "", "")
        End Try
    End Sub
#End Region
#Region "账户暂停"
    ''' <summary>
    ''' Pausing is the reverse: only an account that CheckAct counts as enabled gets SetAct(_fid,
    ''' 0), which skips the balance check.
    ''' </summary>
    Private Sub tsStop_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsStop.Click
        Try
            Dim _fid As Integer = -1
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If CheckAct(_fid) = False Then
                        MessageBox.Show("账户尚未启用。", "信息提示", MessageBoxButtons.OK)
                        Exit Sub
                    End If
                    If SetAct(_fid, 0) Then
                        MessageBox.Show("账户暂停完成！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Call loadInfo(i)
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA009", "", "")
        End Try
    End Sub
#End Region
    '检查账户是否启用
    Private Function CheckAct(ByVal _fid As Object) As Boolean
        ' Reads FEnable for the account and returns the negation of bNes on it. Any exception,
        ' including the one Rows(0) raises when no row matches, returns False, so an unreadable
        ' account counts as not enabled. Edit and delete then go on, while pausing reports that it
        ' is not enabled.
        Try
            Dim _Sql As String = ""
            Dim _dt As DataTable = Nothing
            _Sql = "Select FEnable from S_CNAcct where FID=" & _fid & ""
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            Return Not bNes(CInt(_dt.Rows(0).Item("FEnable")))
        Catch ex As Exception
            Return False
        End Try
    End Function
    '检查账户是否冻结
    Private Function CheckFreeze(ByVal _fid As Object) As Boolean
        ' Reads FFreeze and returns bNes of it. A missing table, no matching row or any exception
        ' all return True, so an account whose state cannot be read counts as frozen, and delete
        ' and freeze are refused.
        Try
            Dim _Sql As String = ""
            Dim _dt As DataTable = Nothing
            _Sql = "Select FFreeze from S_CNAcct where FID=" & _fid & ""
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Return True
            If _dt.Rows.Count <= 0 Then Return True
            Return bNes(CInt(_dt.Rows(0).Item("FFreeze")))
        Catch ex As Exception
            Return True
        End Try
    End Function
    '设置未达账
    Private Sub tsOutAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutAccount.Click
        ' Opens the outstanding-items setup for the first selected row and stops there whatever
        ' the result. Cash accounts (现金) exit without a message, and enabled accounts must be
        ' paused first. The dialog result is not checked and the grid is not reloaded.
        Try
            Dim _fid As Integer = -1
            Dim _Acctype As String = ""
            Dim _Sql As String = ""
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    _Acctype = Nes(dgvInfo.Rows(i).Cells("账户类型").Value)
                    _fid = CInt(dgvInfo.Rows(i).Cells("账户编号").Value)
                    If _Acctype = "现金" Then
                        Exit Sub
                    End If
                    If CheckAct(_fid) Then
                        MessageBox.Show("账户已经启用，请先暂停账户。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    Dim _Frm As New FrmCNInitOutStandAccount
                    _Frm.mFID = _fid
                    _Frm.ShowDialog()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNA010", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the outstanding-items button off when the selected row is a cash account and on
    ''' otherwise. With several rows selected, the last selected row in grid order decides; with
    ''' none selected, the button stays enabled. Errors are ignored.
    ''' </summary>
    Private Sub dgvInfo_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellClick
        Try
            Me.tsOutAccount.Enabled = True
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If CBool(dgvInfo.Rows(i).Selected) Then
                    If Nes(dgvInfo.Rows(i).Cells("账户类型").Value) = "现金" Then
                        Me.tsOutAccount.Enabled = False
                    Else
                        Me.tsOutAccount.Enabled = True
                    End If
                End If
            Next
        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' Double-clicking a cell runs the same path as the edit button, passing the cell event args as
    ''' its EventArgs.
    ''' </summary>
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Call Me.tsEdit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Returns True as soon as S_CNJournal, S_CNBankStateMent or S_CNCashCount holds a row for the
    ''' account, checked in that order with TOP 1 so each query fetches at most one row. On an
    ''' exception it logs and also returns True, which stops tsDel_Click from deleting an account
    ''' whose data could not be checked.
    ''' </summary>
    Private Function CheckAcctData(ByVal _AcctID As Integer) As Boolean
        Try
            Dim _Sql As String = ""
            Dim _dt As DataTable = Nothing

            _Sql = "Select top 1 * from S_CNJournal where FAcctID=" & _AcctID & ""
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                Return True
            End If
            _Sql = "Select top 1 * from S_CNBankStateMent where FAcctID=" & _AcctID & ""
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                Return True
            End If
            _Sql = "Select top 1 * from S_CNCashCount where FAcctID=" & _AcctID & ""
            _dt = SelectRecord(_Sql, ModCommon.ConnType.DATA, True).Tables(0)
            If _dt IsNot Nothing AndAlso _dt.Rows.Count > 0 Then
                Return True
            End If
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return True
        End Try
    End Function
End Class
