' A dialog adds or edits one row of the S_CNBankStateMent table for a bank account. The caller
' sets FEdit, mFID, FAcctID, mOutStandEntry and, optionally, the owning FrmCNInitOutStandAccount
' before showing it. The caller must set FAcctID before Load, because Load uses it to limit the
' date picker to the open accounting period; in edit mode Load then fills the fields from the row
' with that FID. btnOK checks the amounts, builds an UPDATE or INSERT statement, refreshes the
' owner form on success and closes with DialogResult.OK.
Imports CommonClass

Public Class FrmCNBankStateMentEdit
    ''' <summary>
    ''' Chooses the mode: True updates the row identified by _mFID, False inserts a new row for
    ''' _FAcctID.
    ''' </summary>
    Private _FEdit As Boolean = False
    Private _mFID As Integer = -1
    Private _FAcctID As Integer = -1
    ''' <summary>
    ''' Written as FOutStandEntry on both insert and update; Load never reads it from the row, so
    ''' the caller must supply it even when editing.
    ''' </summary>
    Private _mOutStandEntry As Integer = 0

    ''' <summary>
    ''' Owner form to reload after a successful save; Nothing is allowed and skips the reload.
    ''' </summary>
    Private _mFrmCNInitOutStandAccount As FrmCNInitOutStandAccount


    Public Property FEdit() As Boolean
        Get
            Return _FEdit
        End Get
        Set(ByVal value As Boolean)
            _FEdit = value
        End Set
    End Property

    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal value As Integer)
            _mFID = value
        End Set
    End Property


    Public Property FAcctID() As Integer
        Get
            Return _FAcctID
        End Get
        Set(ByVal value As Integer)
            _FAcctID = value
        End Set
    End Property

    Public Property mOutStandEntry() As Integer
        Get
            Return _mOutStandEntry
        End Get
        Set(ByVal value As Integer)
            _mOutStandEntry = value
        End Set
    End Property

    Public Property mFrmCNInitOutStandAccount() As FrmCNInitOutStandAccount
        Get
            Return _mFrmCNInitOutStandAccount
        End Get
        Set(ByVal value As FrmCNInitOutStandAccount)
            _mFrmCNInitOutStandAccount = value
        End Set
    End Property


    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim mSql As String = ""
            Dim mCreditMoney As Double
            Dim mDebitMoney As Double

            mCreditMoney = Fun.vNes(txtCreditMoney.Text.Trim())
            mDebitMoney = Fun.vNes(txtDebitMoney.Text.Trim())

            ' Exactly one side must carry an amount: debit 100 with credit 0 passes, while 50 on
            ' both sides or 0 on both sides is rejected.
            If (mCreditMoney <> 0 And mDebitMoney <> 0) Or (mCreditMoney = 0 And mDebitMoney = 0) Then
                MessageBox.Show("借贷方不能全为零或全不为零。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            '提示日期合法
            If dtpTime.Value < dtpTime.MinDate Then
                MessageBox.Show("录入日期不能小于结账期间", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Dates are sent as #yyyy-MM-dd# literals and numbers are concatenated unquoted, while
            ' every free-text field goes through CheckSQL. The update leaves FAcctID, FMakers and
            ' FDirection untouched.
            If FEdit Then
                mSql = "Update S_CNBankStateMent Set " & _
                       "FDate=#" & dtpTime.Value.ToString("yyyy-MM-dd") & "#," & _
                       "FSummary='" & CheckSQL(txtSummary.Text.Trim()) & "'," & _
                       "FClearingForm='" & CheckSQL(txtClearingForm.Text.Trim()) & "'," & _
                       "FSettlement='" & CheckSQL(txtSettlement.Text.Trim()) & "'," & _
                       "FDebitMoney=" & mDebitMoney & "," & _
                       "FCreditMoney=" & mCreditMoney & "," & _
                       "FRemarks='" & CheckSQL(txtRemarks.Text.Trim()) & "'," & _
                        "FOutStandEntry=" & mOutStandEntry & _
                       " where FID=" & mFID & ""
            Else
                ' A new row records the current user as FMakers and an empty FDirection.
                mSql = "Insert into S_CNBankStateMent(" & _
                       "FAcctID,FDate,FSummary,FClearingForm,FSettlement," & _
                        "FDebitMoney,FCreditMoney,FDirection," & _
                        "FMakers,FRemarks,FOutStandEntry" & _
                        ") values (" & _
                        FAcctID & ",#" & dtpTime.Value.ToString("yyyy-MM-dd") & "#,'" & CheckSQL(txtSummary.Text.Trim()) & "','" & _
                        CheckSQL(txtClearingForm.Text.Trim()) & "','" & CheckSQL(txtSettlement.Text.Trim()) & "'," & _
                        mDebitMoney & "," & mCreditMoney & ",'','" & _
                        CheckSQL(Fun.mUserName) & "','" & CheckSQL(txtRemarks.Text.Trim()) & "'," & mOutStandEntry & ")"
            End If

            ' If the statement does not succeed, DialogResult is left unset and the dialog stays
            ' open for correction. Setting DialogResult to OK closes a modal dialog.
            If ExecuteQuerys(mSql, ConnType.DATA, True) Then
                If Not mFrmCNInitOutStandAccount Is Nothing Then
                    mFrmCNInitOutStandAccount.loadInitInfo()
                End If
                Me.DialogResult = Windows.Forms.DialogResult.OK

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnSettlement_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSettlement.Click
        Try

            ' The picker runs in selection mode (GetValue = True). Only the chosen text is saved
            ' by btnOK; the ValueID kept in Tag is not written to the table.
            Dim mFrmCNSettlement As New FrmCNSettlement

            mFrmCNSettlement.GetValue = True
            If mFrmCNSettlement.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtClearingForm.Text = mFrmCNSettlement.SetValue
                txtClearingForm.Tag = mFrmCNSettlement.ValueID
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSummary.Click
        Try

            ' Same selection pattern as the settlement picker: the text fills txtSummary and the
            ' ValueID goes to Tag.
            Dim mFrmSummary As New FrmSummary

            mFrmSummary.GetValue = True
            If mFrmSummary.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtSummary.Text = mFrmSummary.SetValue
                txtSummary.Tag = mFrmSummary.ValueID
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub txtDebitMoney_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitMoney.TextChanged
        Fun.LimitTextBox_Num(txtDebitMoney, False)
    End Sub

    Private Sub txtCreditMoney_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditMoney.TextChanged
        Fun.LimitTextBox_Num(txtCreditMoney, False)
    End Sub


    ''' <summary>
    ''' Fills an emptied box with "0.00" on leave, so the amount text holds a number when btnOK
    ''' converts it.
    ''' </summary>
    Private Sub DebitFocusOut(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDebitMoney.Leave
        If txtDebitMoney.Text.Trim() = "" Then
            txtDebitMoney.Text = "0.00"
        End If
    End Sub

    Private Sub CreditFocusOut(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCreditMoney.Leave
        If txtCreditMoney.Text.Trim() = "" Then
            txtCreditMoney.Text = "0.00"
        End If
    End Sub

    Private Sub FrmCNBankStateMentEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim mSql As String = ""
            Dim mDs As DataTable = Nothing
            ' The close date comes from the account in FAcctID, so that property must be set
            ' before the form loads.
            Dim mDate As Date = Fun.GetCloseDate(FAcctID)
            Dim mDateTime As Date = Nothing

            '初始化为第一个账期
            dtpTime.MinDate = mDate.AddDays(1 - mDate.Day)
            mDateTime = dtpTime.MinDate

            ' The string is converted implicitly to a Date for this comparison. The default entry
            ' date is today when the period start is already past, and the period start otherwise.
            If dtpTime.MinDate < Now.ToString("yyyy-MM-dd") Then
                mDateTime = Now.ToString("yyyy-MM-dd")
            End If
            dtpTime.Value = mDateTime


            ' Edit mode overwrites the defaults above with the stored values; any failure, such as
            ' a stored date that the picker rejects, is caught below and logged.
            If FEdit Then

                mSql = "Select * from S_CNBankStateMent where FID=" & mFID & ""
                mDs = SelectRecord(mSql, ConnType.DATA, True).Tables(0)

                If mDs Is Nothing Then
                    Exit Sub
                End If

                If mDs.Rows.Count > 0 Then
                    dtpTime.Value = Fun.Nes(mDs.Rows(0)("FDate"))
                    txtSummary.Text = Fun.Nes(mDs.Rows(0)("FSummary"))
                    txtClearingForm.Text = Fun.Nes(mDs.Rows(0)("FClearingForm"))
                    txtSettlement.Text = Fun.Nes(mDs.Rows(0)("FSettlement"))
                    ' Amounts go through vNes, the same conversion btnOK uses, so an empty column
                    ' shows as a number.
                    txtDebitMoney.Text = Fun.vNes(mDs.Rows(0)("FDebitMoney"))
                    txtCreditMoney.Text = Fun.vNes(mDs.Rows(0)("FCreditMoney"))
                    txtRemarks.Text = Fun.Nes(mDs.Rows(0)("FRemarks"))
                End If
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
