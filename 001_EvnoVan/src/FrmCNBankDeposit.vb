' Reconciles bank statement rows against cash-journal rows for one account, currency and date
' range taken from a filter form. loadInfo queries both tables into two grids whose tick column
' reflects the stored FIdentify flag. The user changes ticks by double-click, tick-all, clear-all
' or the automatic matcher, and all of these edit only the grids. Nothing reaches the database
' until OK, which writes FIdentify as 1 or 0 for every grid row through setListState. The filter
' form in mflt must be set before loading, since loadInfo reads every criterion from it, and the
' form hides instead of closing so the same instance and its grids are reused.
Imports CommonClass.ModCommon

Public Class FrmCNBankDeposit
    ''' <summary>
    ''' Filter form supplied to the constructor; loadInfo reads dates, currency, account and the
    ''' include option from its controls on every load, and btnFilter and cbAll act on it.
    ''' </summary>
    Friend mflt As FrmCNDepositChoose
    ''' <summary>
    ''' Account key used in both queries; it stays -1 until loadInfo copies it from the filter form.
    ''' </summary>
    Dim _mFAcctID As Integer = -1
    Public Property mFAcctId() As Integer
        Get
            Return _mFAcctID
        End Get
        Set(ByVal value As Integer)
            _mFAcctID = value
        End Set
    End Property
    Dim _mCurrencyId As Integer = -1
    Public Property mCurrencyId() As Integer
        Get
            Return _mCurrencyId
        End Get
        Set(ByVal value As Integer)
            _mCurrencyId = value
        End Set
    End Property
    ''' <summary>
    ''' When this is 0 both queries add FIdentify=0, so only unreconciled rows are loaded; any other
    ''' value loads ticked and unticked rows alike.
    ''' </summary>
    Dim _mIdentify As Integer = 0
    Public Property mIdentify() As Integer
        Get
            Return _mIdentify
        End Get
        Set(ByVal value As Integer)
            _mIdentify = value
        End Set
    End Property
    ''' <summary>
    ''' Stored with the time of day removed by loadInfo, and used as an inclusive lower bound on the
    ''' row date.
    ''' </summary>
    Dim _mDateBegin As Date
    Public Property mDateBegin() As Date
        Get
            Return _mDateBegin
        End Get
        Set(ByVal value As Date)
            _mDateBegin = value
        End Set
    End Property
    Dim _mDateEnd As Date
    Public Property mDateEnd() As Date
        Get
            Return _mDateEnd
        End Get
        Set(ByVal value As Date)
            _mDateEnd = value
        End Set
    End Property
    ''' <summary>
    ''' Set when the form is hidden, so the first position change after it is shown again maximises
    ''' it once.
    ''' </summary>
    Dim blnChangeState As Boolean = False
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        ' With a main window registered, its menu is switched to the main-UI state each time this
        ' form is activated.
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close becomes a hide; closes for other reasons go ahead normally so the form
        ' can be disposed.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        If Not blnChangeState Then Exit Sub
        ' Clearing the flag right after maximising stops later moves by the user from being forced
        ' back to maximised.
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Not Visible Then blnChangeState = True
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Each update catches and reports its own errors. The form closes only when both have
            ' saved every row. Bank statement rows are written before journal rows.
            If UpdateBankDeposit() AndAlso UpdateDayInfo() Then Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNBankDeposit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        loadInfo()
    End Sub
    ''' <summary>
    ''' Rebuilds both grids from the database and discards any unsaved tick changes. It exits
    ''' without touching the grids when no filter form is set. An error is logged and shown, and the
    ''' bank grid may already be refreshed when the journal query fails.
    ''' </summary>
    Public Sub loadInfo()
        Try
            If mflt Is Nothing Then Exit Sub
            ' Formatting to yyyy-MM-dd and parsing back drops the time of day, so a picker value
            ' of 3:45 PM on a day becomes midnight of that day.
            Me.mDateBegin = CDate(mflt.dtpBegin.Value.ToString("yyyy-MM-dd"))
            Me.mDateEnd = CDate(mflt.dtpEnd.Value.ToString("yyyy-MM-dd"))
            Me.mCurrencyId = CInt(mflt.cbCurrency.SelectedValue)
            Me.mFAcctId = CInt(mflt.cbAcct.SelectedValue)
            ' Copied from the filter form on every load, so a value set on mIdentify beforehand is
            ' overwritten.
            Me.mIdentify = iNes(Not mflt.cbContain.Checked)
            'Find bank infos
            Dim _sSql As String = ""
            Dim _dTValue As DataTable = Nothing
            ' Currency is reached through the account's FCurrencyID. The tick column is computed
            ' from FIdentify, so it arrives as the tick mark or an empty string. The Chinese
            ' column aliases are the names every other method uses to find cells, so renaming one
            ' here breaks those lookups.
            _sSql = "Select m.FID,FDate as 日期,FCurrency as 币别,iif(FIdentify=1,'" & ChrW(8730) & "','') as 勾对,FDebitMoney as 银行借方,FCreditMoney as 银行贷方,FClearingForm as 结算方式,FSettlement as 结算号,FIfDate as 勾对日期,FSummary as 摘要 from (S_CNBankStateMent m left join S_CNAcct a on m.FAcctID=a.FID) left join S_CNCurrency c on a.FCurrencyID=c.FID where FAcctID=" & Me.mFAcctId & ""
            If Me.mIdentify = 0 Then _sSql = _sSql & " And FIdentify=" & Me.mIdentify & ""
            ' Dates go in with Access-style # delimiters, using the Date's default string form.
            _sSql = _sSql & " And c.FID=" & Me.mCurrencyId & " And FDate>=#" & Me.mDateBegin & "# And FDate<=#" & Me.mDateEnd & "#  Order By FDate"
            _dTValue = SelectRecord(_sSql, 0, True).Tables(0)
            dgvBankDeposit.DataSource = _dTValue
            ' FID stays in the table but is hidden; UpdateBankDeposit reads it to know which
            ' statement row to write.
            dgvBankDeposit.Columns("FID").Visible = False
            dgvBankDeposit.Columns("银行借方").DefaultCellStyle.Format = "n2"
            dgvBankDeposit.Columns("银行贷方").DefaultCellStyle.Format = "n2"
            'Find day info
            _sSql = "Select m.FID,AddDate as 日期,VoucherNum as 凭证号,iif(FIdentify=1,'" & ("√") & "','') as 勾对,FCurrency as 币别,DebitMoney as 借方金额,CreditMoney as 贷方金额,Settlement as 结算方式,SettlementNum as 结算号,FIfDate as 勾对日期,Summary as 摘要 from (S_CNJournal m left join S_CNAcct a on m.FAcctID=a.FID) left join S_CNCurrency c on a.FCurrencyID=c.FID where FAcctID=" & Me.mFAcctId & " And JouranalType<>0"
            If Me.mIdentify = 0 Then _sSql = _sSql & " And FIdentify=" & Me.mIdentify & ""
            _sSql = _sSql & " And c.FID=" & Me.mCurrencyId & " And AddDate>=#" & Me.mDateBegin & "# And AddDate<=#" & Me.mDateEnd & "#  Order By AddDate"
            _dTValue = SelectRecord(_sSql, 0, True).Tables(0)
            dgvDayInfo.DataSource = _dTValue
            dgvDayInfo.Columns("FID").Visible = False
            dgvDayInfo.Columns("借方金额").DefaultCellStyle.Format = "n2"
            dgvDayInfo.Columns("贷方金额").DefaultCellStyle.Format = "n2"
            dgvDayInfo.Columns("借方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvDayInfo.Columns("贷方金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRefresh.Click
        loadInfo()
    End Sub

    ''' <summary>
    ''' Toggles the tick of every selected row, not only the clicked one. A double tick written by
    ''' btnAuto is not empty and is therefore cleared. Only the grid changes until OK.
    ''' </summary>
    Private Sub dgvBankDeposit_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvBankDeposit.CellDoubleClick
        Try
            For _ii As Integer = 0 To Me.dgvBankDeposit.RowCount - 1
                If Me.dgvBankDeposit.Rows(_ii).Selected Then
                    If Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value = "" Then
                        Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value = ChrW(8730)
                    Else
                        Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value = ""
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Returns the negation of bNes applied to the stored FIdentify of one row in the table chosen
    ''' by _type. It returns False when the row is absent or any error occurs, so False alone does
    ''' not tell a missing row from the flag's value.
    ''' </summary>
    Private Function getListState(ByVal _type As String, ByVal _mFID As Integer) As Boolean
        Try
            Dim _sSql As String = ""
            Dim _dTValue As DataTable = Nothing
            If _type = "BankDeposit" Then
                _sSql = "Select * from S_CNBankStateMent where FID=" & _mFID
            ElseIf _type = "DayInfo" Then
                _sSql = "Select * from S_CNJournal where FID=" & _mFID
            End If
            _dTValue = SelectRecord(_sSql, 0, True).Tables(0)
            If Not _dTValue Is Nothing Then
                If _dTValue.Rows.Count > 0 Then Return Not bNes(_dTValue.Rows(0)("FIdentify"))
            End If
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Writes FIdentify for one row of the table chosen by _type and passes on the result of
    ''' ExecuteQuerys. An exception is logged and reported as False, which makes the calling loop
    ''' stop.
    ''' </summary>
    Private Function setListState(ByVal _type As String, ByVal _mFID As Integer, ByVal _state As Integer) As Boolean
        Try
            Dim _sSql As String = ""
            Dim _dTValue As DataTable = Nothing
            If _type = "BankDeposit" Then
                _sSql = "Update S_CNBankStateMent Set FIdentify=" & _state & " where FID=" & _mFID
            ElseIf _type = "DayInfo" Then
                _sSql = "Update S_CNJournal Set FIdentify=" & _state & " where FID=" & _mFID
            End If
            Return ExecuteQuerys(_sSql, 0, True)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    Private Sub dgvDayInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvDayInfo.CellDoubleClick
        Try
            For _ii As Integer = 0 To Me.dgvDayInfo.RowCount - 1
                If Me.dgvDayInfo.Rows(_ii).Selected Then
                    If Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value = "" Then
                        Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value = ChrW(8730)
                    Else
                        Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value = ""
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Writes each journal grid row's tick back as FIdentify: 1 when the cell contains the tick
    ''' mark anywhere, so both the single tick and btnAuto's double tick count, else 0. It stops at
    ''' the first failed update and returns False. The loop does not undo rows written before that,
    ''' and btnOK then keeps the form open.
    ''' </summary>
    Private Function UpdateDayInfo() As Boolean
        Try
            Dim _fsetid As Integer = 0
            For _ii As Integer = 0 To Me.dgvDayInfo.Rows.Count - 1
                ' FID is the hidden key column from loadInfo; if CInt cannot convert it, the Catch
                ' turns the error into False.
                _fsetid = CInt(Me.dgvDayInfo.Rows(_ii).Cells("FID").Value)
                If Nes(Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value).Contains(ChrW(8730)) Then
                    If Not setListState("DayInfo", _fsetid, 1) Then Return False
                Else
                    If Not setListState("DayInfo", _fsetid, 0) Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same write-back as UpdateDayInfo, for the bank statement grid; every row is written whether
    ''' or not its tick changed.
    ''' </summary>
    Private Function UpdateBankDeposit() As Boolean
        Try
            Dim _fsetid As Integer = 0
            For _ii As Integer = 0 To Me.dgvBankDeposit.Rows.Count - 1
                _fsetid = CInt(Me.dgvBankDeposit.Rows(_ii).Cells("FID").Value)
                If Nes(Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value).Contains(ChrW(8730)) Then
                    If Not setListState("BankDeposit", _fsetid, 1) Then Return False
                Else
                    If Not setListState("BankDeposit", _fsetid, 0) Then Return False
                End If
            Next
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Ticks every row in both grids regardless of selection; the change is stored only on OK.
    ''' </summary>
    Private Sub btnAllIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAllIF.Click
        Try
            For _ii As Integer = 0 To Me.dgvBankDeposit.RowCount - 1
                Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value = ChrW(8730)
            Next
            For _ii As Integer = 0 To Me.dgvDayInfo.RowCount - 1
                Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value = ChrW(8730)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Clears every tick in both grids; the cleared rows are written as 0 only on OK.
    ''' </summary>
    Private Sub btnCancelIF_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancelIF.Click
        Try
            For _ii As Integer = 0 To Me.dgvBankDeposit.RowCount - 1
                Me.dgvBankDeposit.Rows(_ii).Cells("勾对").Value = ""
            Next
            For _ii As Integer = 0 To Me.dgvDayInfo.RowCount - 1
                Me.dgvDayInfo.Rows(_ii).Cells("勾对").Value = ""
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' The filter form's checkbox is synced first because loadInfo recomputes mIdentify from it;
    ''' without the sync the reload would ignore this change. With no filter form, loadInfo exits
    ''' and the grids stay as they are.
    ''' </summary>
    Private Sub cbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAll.CheckedChanged
        Try
            mIdentify = iNes(Not cbAll.Checked)
            If mflt IsNot Nothing Then mflt.cbContain.Checked = cbAll.Checked
            loadInfo()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Suggests matches in the grids only. A pair is a candidate when amount text and currency text
    ''' are equal after trimming. The amount is the debit, or the credit when the debit is 0, so
    ''' direction is ignored: a journal credit of 500 with debit 0 meets a bank debit of 500.
    ''' Candidates then go through the optional field checks and get a double tick or are cleared.
    ''' </summary>
    Private Sub btnAuto_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAuto.Click
        Try
            Dim _sSql As String = ""
            Dim _dTValue As DataTable = Nothing
            Dim _FDate As Boolean = False
            Dim _FSummary As Boolean = False
            Dim _FClearingForm As Boolean = False
            Dim _FSettlement As Boolean = False
            Dim _FD11 As String = "", _FM11 As String = "", _FD12 As String = "", _FM12 As String = ""
            Dim _FD21 As String = "", _FD22 As String = ""
            Dim _FD31 As String = "", _FD32 As String = ""
            Dim _FD41 As String = "", _FM41 As String = "", _FD42 As String = "", _FM42 As String = ""
            Dim _ifdele As Boolean = False
            'Find auto ComList info.
            _sSql = "Select * from S_CNBankAutoCheck"
            _dTValue = SelectRecord(_sSql, 0, True).Tables(0)
            If _dTValue Is Nothing Then Exit Sub
            If _dTValue.Rows.Count > 0 Then
                ' Each flag turns on comparison of one field: date, summary, settlement method and
                ' settlement number.
                _FDate = Not bNes((_dTValue.Rows(0).Item("FDate")))
                _FSummary = Not bNes((_dTValue.Rows(0).Item("FSummary")))
                _FClearingForm = Not bNes((_dTValue.Rows(0).Item("FClearingForm")))
                _FSettlement = Not bNes((_dTValue.Rows(0).Item("FSettlement")))
            End If
            For _ii As Integer = 0 To Me.dgvDayInfo.RowCount - 1
                _FD11 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("日期").Value)
                _FM11 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("摘要").Value)
                _FD21 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("结算方式").Value)
                _FD31 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("结算号").Value)
                _FM41 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("币别").Value)

                ' vNes reads the debit as a number; a zero debit switches to the credit column.
                If vNes(Me.dgvDayInfo.Rows(_ii).Cells("借方金额").Value) = 0 Then
                    _FD41 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("贷方金额").Value)
                Else
                    _FD41 = Nes(Me.dgvDayInfo.Rows(_ii).Cells("借方金额").Value)
                End If
                ' Journal rows with no amount or currency text are never matched.
                If _FD41 = "" Or _FM41 = "" Then Continue For
                For _jj As Integer = 0 To Me.dgvBankDeposit.RowCount - 1
                    '匹配比较
                    _FD12 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("日期").Value)
                    _FM12 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("摘要").Value)
                    _FD22 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("结算方式").Value)
                    _FD32 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("结算号").Value)
                    _FM42 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("币别").Value)

                    If vNes(Me.dgvBankDeposit.Rows(_jj).Cells("银行借方").Value) = 0 Then
                        _FD42 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("银行贷方").Value)
                    Else
                        _FD42 = Nes(Me.dgvBankDeposit.Rows(_jj).Cells("银行借方").Value)
                    End If
                    If _FD42 = "" Or _FM42 = "" Then Continue For
                    If _FD41.Trim = _FD42.Trim And _FM41.Trim = _FM42.Trim Then
                        ' Set on any amount-and-currency match, even one the field checks then
                        ' clear. The no-match message therefore appears only when no pair agrees
                        ' on those two fields.
                        _ifdele = True
                        If _FDate Or _FSummary Or _FClearingForm Or _FSettlement Then
                            ' Only the fields switched on in the settings are compared. A pair is
                            ' cleared when any of those fields differs, so every enabled field
                            ' must be equal to keep both rows ticked.
                            If (_FDate And Not (_FD11 = _FD12)) Or (_FSummary And Not (_FM11 = _FM12)) Or (_FClearingForm And Not (_FD21 = _FD22)) Or (_FSettlement And Not (_FD31 = _FD32)) Then
                                ' A bank row compared with several journal rows keeps the mark
                                ' from the last pair that agreed on amount and currency, because
                                ' each later pair overwrites it.
                                dgvBankDeposit.Rows(_jj).Cells("勾对").Value = ""
                                dgvDayInfo.Rows(_ii).Cells("勾对").Value = ""
                            Else
                                ' The double tick sets automatic matches apart from manual ones.
                                ' The save still treats it as ticked because it contains the tick
                                ' mark.
                                dgvBankDeposit.Rows(_jj).Cells("勾对").Value = ChrW(8730) & ChrW(8730)
                                dgvDayInfo.Rows(_ii).Cells("勾对").Value = ChrW(8730) & ChrW(8730)
                            End If
                        Else
                            dgvBankDeposit.Rows(_jj).Cells("勾对").Value = ChrW(8730) & ChrW(8730)
                            dgvDayInfo.Rows(_ii).Cells("勾对").Value = ChrW(8730) & ChrW(8730)
                        End If
                    End If
                Next
            Next
            ' Shown only when no pair agreed on amount and currency; any ticks the loop set stay
            ' in place.
            If Not _ifdele Then
                MessageBox.Show("没有找到匹配的记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetting.Click
        Try
            ' The dialog is modal, so the user comes back here before matching again.
            Dim _FD As New FrmCNBankDepositAuto
            _FD.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Stores the filter form before the Load event runs loadInfo, which needs it.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNDepositChoose)
        InitializeComponent()
        Me.Icon = GetIcon()
        mflt = _mflt
    End Sub
    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        If mflt Is Nothing Then Exit Sub
        ' Reloads only when the dialog returns OK; cancelling keeps the current grids and any
        ' unsaved ticks.
        If mflt.ShowDialog() = Windows.Forms.DialogResult.OK Then
            loadInfo()
        End If
    End Sub

End Class
