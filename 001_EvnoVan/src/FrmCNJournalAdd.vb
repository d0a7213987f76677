Imports CommonClass

''' <summary>
''' Add or edit dialog for one journal entry (S_CNJournal). The caller sets the properties before
''' showing it: the journal sets mAcctID, mJouranalType and mCNJournal; the initial outstanding
''' items form sets mOutStandEntry and mFrmCNInitOutStandAccount; IsEdit with JourID edits a row.
''' </summary>
Public Class FrmCNJournalAdd
    ''' <summary>
    ''' With IsEdit True, Load reads row JourID and OK updates that row. Otherwise OK inserts a new
    ''' row.
    ''' </summary>
    Public Property IsEdit As Boolean = False
    Public Property JourID As Integer = -1
    ''' <summary>
    ''' The account whose close date bounds the date picker and whose currency gives the default
    ''' rate. It is also written into FAcctID of new rows.
    ''' </summary>
    Public Property mAcctID As Integer = -1
    ''' <summary>0 cash journal, 1 bank journal; the initial outstanding items are bank entries.</summary>
    Public Property mJouranalType As Integer = 1
    ''' <summary>
    ''' Written into FOutStandEntry of new rows only.
    ''' </summary>
    Public Property mOutStandEntry As Integer = 0
    Public Property mCNJournal As FrmCNJournal
    Public Property mFrmCNInitOutStandAccount As FrmCNInitOutStandAccount

    ''' <summary>
    ''' Starts at 1. It then takes the account currency's rate and, when editing, the row's own
    ''' rate. A zero rate is never taken.
    ''' </summary>
    Private mExchange As Double = 1
    ' S_CNDBSet: each text box whose setting is on must be filled; FcnbhAuto numbers new entries.
    Private mMust As New Dictionary(Of String, TextBox)
    ''' <summary>
    ''' Set in Load from FcnbhAuto and read by SetCashierNum.
    ''' </summary>
    Private mAutoNum As Boolean = False

    Private Sub FrmCNJournalAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' For a close date on day 15, AddDays(1 - 15) moves back 14 days to day 1 of that
            ' month, which is the first date allowed.
            Dim mDate As Date = Fun.GetCloseDate(mAcctID)
            ' Dates before the open period (the close date's month) cannot be picked.
            dtpTime.MinDate = mDate.AddDays(1 - mDate.Day)
            ' Today is used unless it lies before MinDate. Assigning a Value below MinDate would
            ' throw.
            dtpTime.Value = If(dtpTime.MinDate < Now.Date, Now.Date, dtpTime.MinDate)
            If Not IsEdit Then Me.Text = "新增-" & If(mJouranalType = 0, "现金", "银行") & Me.Text
            Dim dt As DataTable = SelectParams("Select FExchange from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=?", ConnType.DATA, True, mAcctID)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso Fun.vNes(dt.Rows(0)("FExchange")) <> 0 Then mExchange = Fun.vNes(dt.Rows(0)("FExchange"))
            dt = SelectParams("Select * from S_CNDBSet", ConnType.DATA, True)
            If dt IsNot Nothing AndAlso dt.Rows.Count > 0 Then
                Dim r As DataRow = dt.Rows(0)
                ' Each setting with its text box and the box's caption, which the message names.
                Dim tMap() As Object = {"Fpzh", txtVoucherNum, Label3, "Fcnbh", txtCashierNum, Label2, "Fjsfs", txtSettlement, Label5, "Fjsh", txtSettlementNum, Label6, _
                                        "Fzy", txtSummary, Label14, "Fbm", txtDepartMent, Label9, "Ffkr", txtPersonnel, Label10, "Fwldw", txtBType, Label12, "Fhsxm", txtCheckProject, Label11}
                ' tMap is read in steps of three: setting name, text box, caption. The caption
                ' without its trailing full-width colon becomes the key the message names, so two
                ' equal captions would make Add throw.
                For k As Integer = 0 To tMap.Length - 1 Step 3
                    If Not Fun.bNes(CInt(Fun.vNes(r(tMap(k))))) Then mMust.Add(tMap(k + 2).Text.TrimEnd("："c), tMap(k + 1))
                Next
                ' Read with the same inverted bNes test as the required-field settings above.
                mAutoNum = Not Fun.bNes(CInt(Fun.vNes(r("FcnbhAuto"))))
            End If
            If IsEdit Then
                dt = SelectParams("Select * from S_CNJournal where FID=?", ConnType.DATA, True, JourID)
                If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
                Dim r As DataRow = dt.Rows(0)
                ' An edited row shows its stored values, replacing the defaults set above.
                dtpTime.Value = CDate(r("AddDate"))
                txtCashierNum.Text = Fun.Nes(r("CashierNum"))
                txtVoucherNum.Text = Fun.Nes(r("VoucherNum"))
                txtOpposite.Text = Fun.Nes(r("Opposite"))
                txtSettlement.Text = Fun.Nes(r("Settlement"))
                txtSettlementNum.Text = Fun.Nes(r("SettlementNum"))
                txtSummary.Text = Fun.Nes(r("Summary"))
                txtDebitMoney.Text = Format(Fun.vNes(r("DebitMoney")), "0.00")
                txtCreditMoney.Text = Format(Fun.vNes(r("CreditMoney")), "0.00")
                txtDepartMent.Text = Fun.Nes(r("DepartMent"))
                txtPersonnel.Text = Fun.Nes(r("Personnel"))
                txtCheckProject.Text = Fun.Nes(r("CheckProject"))
                txtBType.Text = Fun.Nes(r("BType"))
                txtFjzs.Text = Fun.Nes(r("FFjzs"))
                ' The stored rate wins over the account's, so an edit keeps the rate the entry was
                ' saved with.
                If Fun.vNes(r("Exchange")) <> 0 Then mExchange = Fun.vNes(r("Exchange"))
            Else
                ' Only new entries get an automatic cashier number.
                SetCashierNum()
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>With FcnbhAuto on, a new entry gets the account's highest numeric cashier number plus one.</summary>
    Private Sub SetCashierNum()
        If Not mAutoNum Then Exit Sub
        ' Numbering runs per account and per journal type, so cash and bank entries count
        ' separately.
        Dim dt As DataTable = SelectParams("Select CashierNum from S_CNJournal where FAcctID=? And JouranalType=?", ConnType.DATA, True, mAcctID, mJouranalType)
        Dim n As Long = 0
        If dt IsNot Nothing Then
            For Each r As DataRow In dt.Rows
                Dim s As String = Fun.Nes(r(0))
                ' Non-numeric numbers are skipped. For example, "7", "12" and "A3" give 12, so the
                ' box gets 13. No rows at all give 1.
                If IsNumeric(s) AndAlso CLng(Val(s)) > n Then n = CLng(Val(s))
            Next
        End If
        txtCashierNum.Text = CStr(n + 1)
    End Sub

    ''' <summary>
    ''' Checks the amounts: each must be a number (an empty one counts as zero), and exactly one side
    ''' must be non-zero. Returns the message to show, or "" when they pass.
    ''' </summary>
    Public Shared Function CheckMoney(ByVal _debit As String, ByVal _credit As String) As String
        ' Shared, so it can be called without a form instance. For example, "100" and "" pass, "0"
        ' and "0" fail, "5" and "3" fail, and "x" fails as not a number.
        _debit = _debit.Trim : _credit = _credit.Trim
        If (_debit <> "" AndAlso Not IsNumeric(_debit)) OrElse (_credit <> "" AndAlso Not IsNumeric(_credit)) Then Return "金额必须为数字。"
        Dim d As Double = Fun.vNes(_debit), c As Double = Fun.vNes(_credit)
        If (d <> 0 And c <> 0) Or (d = 0 And c = 0) Then Return "借贷方不能全为零或全不为零。"
        Return ""
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Checks run in order: amounts, then required fields, then date. The first failure
            ' shows its message and keeps the dialog open.
            Dim tMsg As String = CheckMoney(txtDebitMoney.Text, txtCreditMoney.Text)
            If tMsg <> "" Then
                MessageBox.Show(tMsg, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            For Each k As KeyValuePair(Of String, TextBox) In mMust
                If k.Value.Text.Trim = "" Then
                    MessageBox.Show(k.Key & "为必填项。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    k.Value.Focus()
                    Exit Sub
                End If
            Next
            ' The picker already refuses earlier dates. This check compares whole days only.
            If dtpTime.Value.Date < dtpTime.MinDate.Date Then
                MessageBox.Show("录入日期不能小于结账期间", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The 15 values follow the column order in tCols. Changing one list without the other
            ' would write values into the wrong columns.
            Dim v() As Object = {dtpTime.Value.ToString("yyyy-MM-dd"), txtCashierNum.Text.Trim, txtVoucherNum.Text.Trim, txtOpposite.Text.Trim, _
                txtSettlement.Text.Trim, txtSettlementNum.Text.Trim, txtSummary.Text.Trim, Fun.vNes(txtDebitMoney.Text.Trim), Fun.vNes(txtCreditMoney.Text.Trim), _
                mExchange, txtDepartMent.Text.Trim, txtPersonnel.Text.Trim, txtCheckProject.Text.Trim, txtBType.Text.Trim, txtFjzs.Text.Trim}
            Dim tCols As String = "AddDate=?,CashierNum=?,VoucherNum=?,Opposite=?,Settlement=?,SettlementNum=?,Summary=?,DebitMoney=?,CreditMoney=?," & _
                                  "Exchange=?,DepartMent=?,Personnel=?,CheckProject=?,BType=?,FFjzs=?"
            Dim tOK As Boolean
            If IsEdit Then
                ' FID goes last to fill the where clause placeholder.
                Dim a As New List(Of Object)(v) : a.Add(JourID)
                tOK = ExecuteParams("Update S_CNJournal set " & tCols & " where FID=?", ConnType.DATA, True, a.ToArray) >= 0
            Else
                Dim a As New List(Of Object)(v)
                a.AddRange(New Object() {mAcctID, mJouranalType, mOutStandEntry, Fun.mUserName})
                ' Removing "=?" turns tCols into a plain column list. With the four appended
                ' values there are 19 placeholders. FIdentify and IsPost start at 0, so new
                ' entries are unposted.
                tOK = ExecuteParams("Insert into S_CNJournal(" & tCols.Replace("=?", "") & ",FAcctID,JouranalType,FOutStandEntry,BulidUser,FIdentify,IsPost) " & _
                                "values (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,0,0)", ConnType.DATA, True, a.ToArray) >= 0
            End If
            ' A failed write leaves the dialog open with its input.
            If Not tOK Then Exit Sub
            ' Refreshes whichever owner form was set before showing the dialog.
            If mCNJournal IsNot Nothing Then mCNJournal.LoadJourInfo()
            If mFrmCNInitOutStandAccount IsNot Nothing Then mFrmCNInitOutStandAccount.loadInitInfo()
            If Not IsEdit AndAlso cbContine.Checked Then
                ' Continue adding: keep the date and settlement, clear the rest.
                For Each t As TextBox In New TextBox() {txtVoucherNum, txtSettlementNum, txtSummary, txtOpposite, txtFjzs}
                    t.Text = ""
                Next
                txtDebitMoney.Text = "0.00" : txtCreditMoney.Text = "0.00"
                ' A fresh number is drawn after the save, so continued entries count up.
                SetCashierNum()
                txtSummary.Focus()
            Else
                ' Closes the dialog with OK once the entry is saved and continue mode is off.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>The pickers: each list form in pick mode hands back the chosen name.</summary>
    Private Sub btnPick_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettlement.Click, btnSummary.Click, btnDepartMent.Click, btnPersonnel.Click, btnCheckProject.Click
        Try
            ' f is Object, so each form's GetValue and SetValue are bound late. A form without
            ' them fails at run time and goes to the Catch.
            Dim f As Object
            Dim t As TextBox
            If sender Is btnSettlement Then
                f = New FrmCNSettlement : t = txtSettlement
            ElseIf sender Is btnSummary Then
                f = New FrmSummary : t = txtSummary
            ElseIf sender Is btnDepartMent Then
                f = New FrmCNDepartment : t = txtDepartMent
            ElseIf sender Is btnPersonnel Then
                f = New FrmCNPersonal : t = txtPersonnel
            Else
                f = New FrmCNItem : t = txtCheckProject
            End If
            f.GetValue = True
            ' The box changes only when the picker returns OK.
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then t.Text = f.SetValue
            f.Dispose()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString())
            ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' CheckMoney already treats an empty amount as zero, so this only keeps the shown text
    ''' consistent.
    ''' </summary>
    Private Sub txtMoney_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitMoney.Leave, txtCreditMoney.Leave
        ' A cleared amount goes back to "0.00", as in the statement editor.
        If CType(sender, TextBox).Text.Trim() = "" Then CType(sender, TextBox).Text = "0.00"
    End Sub
End Class
