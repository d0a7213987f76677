''' <summary>
''' Dialog for choosing an account, a currency and a date range: on first load it fills both combo
''' boxes from database tables, and OK closes it only when an account is selected and the begin date
''' is not after the end date, while Cancel closes it unconditionally.
''' </summary>
Public Class FrmCNDepositChoose

    ''' <summary>
    ''' Cleared on the first Load so later loads skip the queries and keep the filled lists;
    ''' FirstLoadISlFilter can set it back to True to reload.
    ''' </summary>
    Private m_FirstLoading As Boolean = True
    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    '加载选择页
    Private Sub FrmCNDepositChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If m_FirstLoading Then
                m_FirstLoading = False
                Dim rsTmp As DataTable
                Dim SQL As String = ""
                rsTmp = Nothing
                '加载账户
                SQL = "Select * from S_CNAcct where FAcctType=1 And FEnable=1"
                rsTmp = CommonClass.ModCommon.SelectRecord(SQL, 0, True).Tables(0)
                cbAcct.DataSource = rsTmp
                cbAcct.DisplayMember = "FAcctName"
                cbAcct.ValueMember = "FID"
                '加载币别信息
                SQL = "Select * from S_CNCurrency"
                rsTmp = CommonClass.ModCommon.SelectRecord(SQL, 0, True).Tables(0)
                cbCurrency.DataSource = rsTmp
                cbCurrency.DisplayMember = "FCurrency"
                cbCurrency.ValueMember = "FID"
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim iAcct As Integer = Convert.ToInt32(cbAcct.SelectedValue)
            ' An empty selection makes SelectedValue Nothing, which converts to 0 and so also
            ' lands here.
            If iAcct <= 0 Then
                MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                ' Only the calendar dates are compared, so equal dates pass whatever their times.
                If dtpBegin.Value.Date > dtpEnd.Value.Date Then
                    MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Setting DialogResult closes a modally shown form with OK.
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
