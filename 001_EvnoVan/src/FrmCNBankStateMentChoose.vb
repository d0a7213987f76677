' Lets the user pick an enabled account of type 1 and a date range, and closes with OK only when
' an account id above zero is chosen and the begin date is not after the end date. On first load
' it fills the account list and then runs the selection handler directly. That handler shows the
' account's currency and limits both date pickers to the first of the month of Fun.GetBuildDate
' for that account. Errors are logged and shown with code CN00120, not rethrown.
Imports CommonClass.ModCommon

Public Class FrmCNBankStateMentChoose
 
    ''' <summary>
    ''' Load fills the account list only while this is True and then clears it, so a second Load on
    ''' the same instance keeps the existing list.
    ''' </summary>
    Private m_FirstLoading As Boolean = True   '首次加载过滤列标识

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Convert.ToInt32 turns a Nothing selection into 0, so an empty choice fails the check
            ' below.
            Dim _AcctId As Integer = Convert.ToInt32(Me.cbAcct.SelectedValue)
            If _AcctId <= 0 Then
                MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Only the date parts are compared, so the same day with different times passes.
            If dtpBeginDate.Value.Date > dtpEndDate.Value.Date Then
                MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub


    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            Me.m_FirstLoading = value
        End Set
    End Property

    Private Sub FrmCNBankStateMentChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_FirstLoading Then
            m_FirstLoading = False
            InitLoad()
            ' Called directly so the currency and date limits are set once the list is bound.
            cbAcct_SelectedIndexChanged(sender, e)
        End If
    End Sub

    Private Sub InitLoad()
        Try
            Dim sql As String = ""
            Dim dt As DataTable = Nothing
            sql = "Select * from S_CNAcct where FAcctType=1 And FEnable=1"
            dt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            cbAcct.DisplayMember = "FAcctName"
            cbAcct.ValueMember = "FID"
            cbAcct.DataSource = dt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub


    Private Sub cbAcct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAcct.SelectedIndexChanged
        Try
            Dim _Ds As DataSet = SelectRecord("Select c.FCurrency from S_CNCurrency c left join S_CNAcct a on a.FCurrencyID=c.FID where a.FID=" & CStr(Fun.vNes(cbAcct.SelectedValue)), ConnType.DATA, True)
            If _Ds Is Nothing Then Exit Sub

            If _Ds.Tables(0).Rows.Count > 0 Then
                Me.txtCuy.Text = Fun.Nes(_Ds.Tables(0).Rows(0)("FCurrency"))
            Else
                Me.txtCuy.Text = ""
            End If

            Dim bdate As Date = Fun.GetBuildDate(CInt(Fun.vNes(cbAcct.SelectedValue)))
            ' AddDays(1 - Day) moves to the 1st of the month, e.g. the 17th plus -16 days gives
            ' the 1st.
            bdate = bdate.AddDays(1 - bdate.Day)
            Me.dtpBeginDate.MinDate = bdate
            Me.dtpBeginDate.Value = bdate
            Me.dtpEndDate.MinDate = bdate
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
