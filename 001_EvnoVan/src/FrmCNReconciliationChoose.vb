' Lets the user pick an enabled account of type 1 and a date range, then closes with an OK result
' once the choice is valid. On first Load, InitLoad binds the account combo, and the currency
' handler fills the currency box for whichever account is selected. The form stores no result
' fields, so the outcome is the DialogResult plus the values left in the controls. m_FirstLoading
' keeps a reused instance from reloading the list unless FirstLoadISlFilter is set back to True.
Imports CommonClass

Public Class FrmCNReconciliationChoose

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Set to False on the first Load, so showing the same instance again skips InitLoad and keeps
    ''' the current selection.
    ''' </summary>
    Private m_FirstLoading As Boolean = True

    Private Sub InitLoad()
        Try
            Dim strTemp As String = ""
            Dim dtResultTemp As DataTable = Nothing

            ' FID is bound as the combo's value, and both the currency lookup and the OK check
            ' read that value.
            strTemp = "Select * from S_CNAcct where FAcctType=1 And FEnable=1"

            dtResultTemp = ModCommon.SelectRecord(strTemp, ModCommon.ConnType.DATA, True).Tables(0)

            cbAcct.DataSource = dtResultTemp
            cbAcct.DisplayMember = "FAcctName"
            cbAcct.ValueMember = "FID"

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub cbAcct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAcct.SelectedIndexChanged
        Try
            Dim dtResult As DataSet = ModCommon.SelectRecord("Select c.FCurrency from S_CNCurrency c left join S_CNAcct a on a.FCurrencyID=c.FID where a.FID=" & Fun.vNes(cbAcct.SelectedValue), ModCommon.ConnType.DATA, True)
            If IsNothing(dtResult) = True Then Exit Sub
            ' If no currency row matches the selected account, the box is cleared rather than left
            ' showing the previous account's currency.
            If dtResult.Tables(0).Rows.Count > 0 Then
                txtCuy.Text = Fun.Nes(dtResult.Tables(0).Rows(0).Item("FCurrency"))
            Else
                txtCuy.Text = ""
            End If

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNReconciliationChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_FirstLoading Then
            m_FirstLoading = False

            InitLoad()
            ' Called directly so the currency box is filled for the initially selected account
            ' without waiting for the user to change the selection.
            cbAcct_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Convert.ToInt32(Nothing) returns 0, so an empty account list fails this check rather
            ' than throwing.
            Dim AcctID As Integer = Convert.ToInt32(cbAcct.SelectedValue)
            If AcctID <= 0 Then
                MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' Only the date parts are compared, so a begin and end on the same day pass even when
            ' their times differ.
            If dtpBeginDate.Value.Date > dtpEndDate.Value.Date Then
                MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Me.DialogResult = Windows.Forms.DialogResult.OK

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
