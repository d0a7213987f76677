' Edits one cashier account row in S_CNAcct, either adding a new one or updating the one whose FID
' is mFID. The caller must set mFID and mUpdate before the form loads, because Load reads them
' once to choose the mode, fill the fields and lock controls. Load binds the currency list from
' S_CNCurrency first, then copies the stored row into the controls. Saving builds a single SQL
' statement from the controls, runs it through ExecuteNonQuerys, and sets DialogResult to OK only
' when at least one row is affected.
Imports CommonClass
Imports CommonClass.ModCommon

Public Class FrmCNAcctEdit
    ''' <summary>
    ''' -1 means no record is chosen; the value is read only when mUpdate is True, in the load query
    ''' and the update statement.
    ''' </summary>
    Private _mFID As Integer = -1
    ''' <summary>
    ''' False means add mode. Set it before showing the form, since Load checks it only once.
    ''' </summary>
    Private _mUpdate As Boolean = False

    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal value As Integer)
            _mFID = value
        End Set
    End Property

    Public Property mUpdate() As Boolean
        Get
            Return _mUpdate
        End Get
        Set(ByVal value As Boolean)
            _mUpdate = value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' The name is the only field checked for being empty before the SQL is built.
            If txtAcctName.Text.Trim() = "" Then
                MessageBox.Show("请输入账户名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtAcctName.Focus()
                Exit Sub
            End If
            Dim strSQL As String = ""
            Dim oColl As New Collection
            '账户名称	FAcctName
            Dim FAcctName As String = ""
            '币别	FCurrencyID
            Dim FCurrencyID As Integer = -1
            '建账银行	FBuildBank
            Dim FBuildBank As String = ""
            '建账日期	FBuildDate
            '启动期初余额	FDayBalance
            Dim FDayBalance As Double = -1
            '期初借方累计	FDayDbAccumulate
            Dim FDayDbAccumulate As Double = -1
            '期初贷方累计	FDayCbAccumulate
            Dim FDayCbAccumulate As Double = -1
            '银行期初额	FBankBalance
            Dim FBankBalance As Double = -1
            Dim dtNow As Date = Now
            Dim FBuildDate As Date = dtNow.Date
            '账户类型	FAcctType
            Dim FAcctType As Integer = -1

            FAcctName = txtAcctName.Text.Trim
            ' SelectedValue holds the FID from S_CNCurrency, because Load bound the combo with
            ' ValueMember "FID".
            FCurrencyID = cbType.SelectedValue
            FBuildBank = txtBank.Text.Trim
            FDayCbAccumulate = Convert.ToDouble(Fun.rNum(txtCredit.Text.Trim))
            FDayDbAccumulate = Convert.ToDouble(Fun.rNum(txtDebit.Text.Trim))
            FDayBalance = Convert.ToDouble(Fun.rNum(txtDayMoney.Text.Trim))
            FBankBalance = Convert.ToDouble(Fun.rNum(txtBankMoney.Text.Trim))
            ' This replaces the earlier Now.Date default, and only the date part of the picker is
            ' kept.
            FBuildDate = dtpDate.Value.Date
            ' rbCash gives type 0 and any other state gives 1. Load maps 0 back to rbCash and
            ' everything else to rbCashBank.
            If rbCash.Checked = True Then
                FAcctType = 0
            Else
                FAcctType = 1
            End If
            Dim rsTmp As DataSet = Nothing
            ' The duplicate check runs only in add mode and uses name plus currency, so name "A"
            ' in currency 1 and "A" in currency 2 can both exist.
            If mUpdate = False Then
                rsTmp = SelectRecord("select top 1 * from S_CNAcct where FAcctName='" & ModCommon.CheckSQL(FAcctName) & "' And FCurrencyID=" & FCurrencyID, ModCommon.ConnType.DATA, True)
                If rsTmp.Tables(0).Rows.Count > 0 Then
                    MessageBox.Show("存在相同的账户。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' A new account gets FCloseDate equal to its build date and FFreeze set to 1.
                ' Dates and doubles are joined in with default string conversion, so their text
                ' follows the current culture.
                strSQL = "Insert into S_CNAcct(FAcctName,FCurrencyID,FBuildBank,FBuildDate,FAcctType,FDayBalance,FDayDbAccumulate,FDayCbAccumulate,FBankBalance,FCloseDate,FFreeze) values ('" & ModCommon.CheckSQL(FAcctName) & "'," & FCurrencyID & ",'" & ModCommon.CheckSQL(FBuildBank) & "','" & FBuildDate & "'," & FAcctType & "," & FDayBalance & "," & FDayDbAccumulate & "," & FDayCbAccumulate & "," & FBankBalance & ",'" & FBuildDate & "',1)"
            Else
                ' The update rewrites the editable columns by mFID and leaves FCloseDate and
                ' FFreeze untouched.
                strSQL = "Update S_CNAcct Set FAcctName='" & ModCommon.CheckSQL(FAcctName) & "',FCurrencyID=" & FCurrencyID & ",FBuildBank='" & ModCommon.CheckSQL(FBuildBank) & "',FBuildDate='" & FBuildDate & "',FAcctType=" & FAcctType & ",FDayBalance=" & FDayBalance & ",FDayDbAccumulate=" & FDayDbAccumulate & ",FDayCbAccumulate=" & FDayCbAccumulate & ",FBankBalance=" & FBankBalance & " where FID=" & mFID & ""
            End If
            oColl.Add(strSQL)
            ' A result of 0 leaves the form open and shows no message.
            If ModCommon.ExecuteNonQuerys(oColl, ModCommon.oOlecon) > 0 Then
                ' On a modal form, setting DialogResult closes it and returns OK to the caller.
                DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNAcctEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The balance label shows 借 (debit) when myhdzd returns False and 贷 (credit)
            ' otherwise.
            If myhdzd() = False Then
                labDC.Text = "借"
            Else
                labDC.Text = "贷"
            End If
            Dim rsTmp As DataTable = Nothing
            Dim strSQL As String = ""
            strSQL = "Select * from S_CNCurrency"
            ' The combo is bound before the record is read so that the SelectedValue assignment
            ' below can find a matching FID.
            rsTmp = SelectRecord(strSQL, ModCommon.ConnType.DATA, True).Tables(0)
            cbType.DataSource = rsTmp
            cbType.DisplayMember = "FCurrency"
            cbType.ValueMember = "FID"
            If mUpdate Then
                Me.Text = "出纳账户 - 修改"
                strSQL = "Select * from S_CNAcct where FID=" & mFID & ""
                rsTmp = SelectRecord(strSQL, ModCommon.ConnType.DATA, True).Tables(0)
                If rsTmp Is Nothing Then Exit Sub
                ' If no row matches mFID, the fields keep their defaults and the controls stay
                ' enabled.
                If rsTmp.Rows.Count <= 0 Then Exit Sub
                txtAcctName.Text = Nes(rsTmp.Rows(0).Item("FAcctName"))
                cbType.SelectedValue = vNes(rsTmp.Rows(0).Item("FCurrencyID"))
                txtBank.Text = Nes(rsTmp.Rows(0).Item("FBuildBank"))
                dtpDate.Value = Nes(rsTmp.Rows(0).Item("FBuildDate"))
                If vNes(rsTmp.Rows(0).Item("FAcctType")) = 0 Then
                    rbCash.Checked = True
                Else
                    rbCashBank.Checked = True
                End If
                ' Amounts are shown using idsCurFmt, and saving reads them back through Fun.rNum.
                txtDayMoney.Text = Format(vNes(rsTmp.Rows(0).Item("FDayBalance")), idsCurFmt)
                txtDebit.Text = Format(vNes(rsTmp.Rows(0).Item("FDayDbAccumulate")), idsCurFmt)
                txtCredit.Text = Format(vNes(rsTmp.Rows(0).Item("FDayCbAccumulate")), idsCurFmt)
                txtBankMoney.Text = Format(vNes(rsTmp.Rows(0).Item("FBankBalance")), idsCurFmt)
                ' Because these controls are disabled, saving in update mode writes back the
                ' values just loaded.
                dtpDate.Enabled = False
                txtBank.Enabled = False
                gbAcctType.Enabled = False
                cbType.Enabled = False
                gbCash.Enabled = False
                gbBank.Enabled = False
                txtAcctName.Enabled = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub rbCashBank_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCashBank.CheckedChanged
        ' Load sets a radio button before it disables gbBank, so in update mode that later disable
        ' decides the final state.
        gbBank.Enabled = True
    End Sub

    Private Sub rbCash_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbCash.CheckedChanged
        gbBank.Enabled = False
    End Sub

    Private Sub txtDayMoney_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDayMoney.TextChanged
        ' Each amount box runs through LimitTextBox_Num on every change, and all four pass False.
        LimitTextBox_Num(txtDayMoney, False)
    End Sub

    Private Sub txtDebit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtDebit.TextChanged
        LimitTextBox_Num(txtDebit, False)
    End Sub

    Private Sub txtCredit_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtCredit.TextChanged
        LimitTextBox_Num(txtCredit, False)
    End Sub

    Private Sub txtBankMoney_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtBankMoney.TextChanged
        LimitTextBox_Num(txtBankMoney, False)
    End Sub
End Class
