' A modal dialog for choosing an enabled journal account of a given type and showing that
' account's currency and date range. The constructor stores the account type. On first load, the
' Load handler fills the combo box from S_CNAcct and calls the selection handler directly, so the
' first account's details appear at once. Each later selection reloads the currency and date
' limits. Confirm returns OK only for a positive account id, Cancel returns Cancel, and errors are
' logged and shown rather than thrown.
Imports CommonClass

Public Class FrmCNChooseJournalAcct

    ''' <summary>
    ''' Makes the Load handler bind the account list only once; FirstLoadISlFilter lets a caller
    ''' read or reset this flag.
    ''' </summary>
    Private m_FirstLoading As Boolean = True
    Private _mAType As Integer = -1

    Public Property mAType() As Integer
        Get
            Return _mAType
        End Get
        Set(ByVal value As Integer)
            _mAType = value
        End Set
    End Property

    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            Dim iAcct As Integer
            ' SelectedValue holds the FID set as ValueMember. With an empty list it is Nothing,
            ' which Convert.ToInt32 turns into 0, so the check below rejects it.
            iAcct = Convert.ToInt32(cbAcct.SelectedValue)
            If iAcct <= 0 Then
                MessageBox.Show("请选择一个账户。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
   
    Private Sub FrmCNChooseJournalAcct_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If m_FirstLoading Then
                m_FirstLoading = False

                Dim strSQL As String = ""
                Dim tab As DataTable = Nothing
                ' Lists only accounts whose FAcctType equals mAType and whose FEnable is 1. The
                ' same mAType picks the title below: 0 for cash, 1 for bank deposit.
                strSQL = "Select * from S_CNAcct where FAcctType=" & mAType & " And FEnable=1"
                tab = SelectRecord(strSQL, ConnType.DATA, True).Tables(0)
                cbAcct.DataSource = tab
                cbAcct.DisplayMember = "FAcctName"
                cbAcct.ValueMember = "FID"

                ' Called explicitly so the currency box and date pickers reflect the first bound
                ' account right after binding.
                cbAcct_SelectedIndexChanged(sender, e)

                If mAType = 0 Then
                    Me.Text = "现金日记账"
                ElseIf mAType = 1 Then
                    Me.Text = "银行存款日记账"

                End If

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub cbAcct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAcct.SelectedIndexChanged
        Try

            Dim strSQL As String = ""
            Dim tab As DataTable = Nothing
            strSQL = "Select * from S_CNAcct a left join S_CNCurrency c on a.FCurrencyID=c.FID where a.FID=" & vNes(cbAcct.SelectedValue) & ""
            tab = SelectRecord(strSQL, ConnType.DATA, True).Tables(0)
            If Not tab Is Nothing Then
                If tab.Rows.Count > 0 Then
                    txtCuy.Text = Nes(tab.Rows(0)("FCurrency"))
                    ' An FBaseCurrency of 1 disables both currency-view options; any other value
                    ' turns them back on.
                    If vNes(tab.Rows(0)("FBaseCurrency")) = 1 Then
                        rbAll.Enabled = False
                        rbStandradCurrency.Enabled = False
                    Else
                        rbAll.Enabled = True
                        rbStandradCurrency.Enabled = True
                    End If

                End If
            End If

            Dim dtStart As DateTime = GetBuildDate(CInt(vNes(cbAcct.SelectedValue)))
            Dim dtEnd As DateTime = GetCloseDate(CInt(vNes(cbAcct.SelectedValue)))

            ' MinDate is set before Value so that assigning the build date never falls below the
            ' picker's minimum. Both picker pairs get the same range.
            dptBeg.MinDate = dtStart
            dptEnd.MinDate = dtStart
            dptBeg.Value = dtStart
            dptEnd.Value = dtEnd

            dtpDateBeg.MinDate = dtStart
            dtpDateEnd.MinDate = dtStart
            dtpDateBeg.Value = dtStart
            dtpDateEnd.Value = dtEnd


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    ''' <summary>
    ''' mAType must be set here, before Load runs, because the account query and the title depend on
    ''' it.
    ''' </summary>
    Public Sub New(ByVal _mtype As Integer)
        InitializeComponent()
        mAType = _mtype
    End Sub

End Class
