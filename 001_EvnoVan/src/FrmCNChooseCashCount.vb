' Shows a dialog for picking an enabled cash account, a date range, a counting person and a maker.
' The form's first Load binds the account list, applies the first account's currency and date
' limits, then binds the user list. Changing the account reloads its currency and moves the
' earliest allowed dates to the value from Fun.GetBuildDate. OK closes the dialog only when an
' account is chosen and the begin date is not after the end date. Every handler logs exceptions
' and shows them with code CN00120.
Imports CommonClass

Public Class FrmCNChooseCashCount
    ''' <summary>
    ''' Load binds the lists only while this is True and clears it first, so setting the property
    ''' back to True makes the next Load bind again.
    ''' </summary>
    Dim m_FirstLoading As Boolean = True

    Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' SelectedIndex is -1 when the list is empty or nothing is selected.
            If cbCashAcct.SelectedIndex < 0 Then
                System.Windows.Forms.MessageBox.Show("请选择账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            ' Only the dates are compared, so equal days pass whatever the time of day.
            If dtpBeginDate.Value.Date > dtpEndDate.Value.Date Then
                MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If
            ' Setting DialogResult closes the modal form; the early returns above leave it open.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub loadInfo()
        Try
            Dim strSql As String = ""
            Dim dt As DataTable = Nothing
            strSql = "Select * from S_CNAcct where FAcctType=0 And FEnable=1"
            dt = SelectRecord(strSql).Tables(0)
            cbCashAcct.DisplayMember = "FAcctName"
            cbCashAcct.ValueMember = "FID"
            ' The members are set before DataSource, so SelectedValue already gives FID if binding
            ' raises SelectedIndexChanged.
            cbCashAcct.DataSource = dt
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub
    Private Sub cbCashAcct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbCashAcct.SelectedIndexChanged
        Try
            Dim vDate As DateTime
            Dim strSql As String = ""
            Dim dt As DataTable = Nothing

            strSql = "Select * " & _
                     "from S_CNAcct a " & _
                     "left join S_CNCurrency c on a.FCurrencyID=c.FID " & _
                     "where a.FID=" & vNes(cbCashAcct.SelectedValue) & ""

            dt = SelectRecord(strSql).Tables(0)
            ' When no row comes back, the currency box keeps its previous text.
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                txtCurrency.Text = Nes(dt.Rows(0)("FCurrency"))
                txtCurrency.Enabled = False
            End If

            ' The account's build date becomes the earliest allowed begin and end date, and the
            ' begin date is reset to it.
            vDate = Fun.GetBuildDate(CInt(vNes(cbCashAcct.SelectedValue)))
            dtpBeginDate.MinDate = vDate
            dtpBeginDate.Value = vDate
            dtpEndDate.MinDate = vDate

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub FrmChooseCashCount_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_FirstLoading Then
            m_FirstLoading = False
            Call loadInfo()
            ' Called directly so the currency and date limits match the account selected after
            ' binding.
            Call cbCashAcct_SelectedIndexChanged(sender, e)
            Call loadSysUser()
        End If
    End Sub

    Private Sub btnChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoose.Click
        Try
            Using AltHF As FrmCNPersonal = New FrmCNPersonal
            AltHF.GetValue = True
            If AltHF.ShowDialog = Windows.Forms.DialogResult.OK Then
                ' The chosen name is shown, and its ID is kept in Tag.
                txtCountPeople.Text = AltHF.SetValue
                txtCountPeople.Tag = AltHF.ValueID
            End If
            End Using

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub loadSysUser()
        Try
            Dim strSql As String = ""
            Dim dt As DataTable = Nothing

            strSql = "Select * from S_Users"
            dt = SelectRecord(strSql).Tables(0)

            If dt Is Nothing Then Exit Sub

            If dt Is Nothing Then Exit Sub
            Dim dr As DataRow
            ' A row with ID -1 and an empty name goes first, so index 0 means no maker.
            dr = dt.NewRow
            dr("ID") = "-1"
            dr("UserName") = ""
            dt.Rows.InsertAt(dr, 0)


            cbMaker.DataSource = dt
            cbMaker.DisplayMember = "UserName"
            cbMaker.ValueMember = "ID"
            cbMaker.SelectedIndex = 0

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "CN00120")
        End Try
    End Sub

End Class
