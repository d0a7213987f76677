' Shows a dialog for choosing an account and a currency. On first load, it fills one combo box
' with S_CNAcct rows where FAcctType=1 and another with all S_CNCurrency rows; each lists a name
' and uses FID as its value. Confirm closes with OK only when the selected account ID is positive,
' and Cancel closes with Cancel.
Imports CommonClass.ModCommon
Imports CommonClass.PublicFunction

Public Class FrmCNAccountInTransitChoose
    ''' <summary>
    ''' While this is True, the next Load runs loadInfo and then clears it, so the queries run only
    ''' once.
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
    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Exit Sub
    End Sub

    Private Sub FrmCNAccountInTransitChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If m_FirstLoading Then
            m_FirstLoading = False
            loadInfo()
        End If
    End Sub
    Private Sub loadInfo()
        Try
            Dim sql As String = ""
            Dim dtTmp As DataTable = Nothing
            sql = "Select * from S_CNAcct where FAcctType=1"
            dtTmp = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            cbAcct.DataSource = dtTmp
            cbAcct.DisplayMember = "FAcctName"
            cbAcct.ValueMember = "FID"

            sql = "Select * from S_CNCurrency"
            dtTmp = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            cbCurrency.DataSource = dtTmp
            cbCurrency.DisplayMember = "FCurrency"
            cbCurrency.ValueMember = "FID"
        Catch ex As Exception
            ' If either query fails, the error is logged and shown with code CN00120; any combo
            ' box bound before the failure keeps its list.
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120")

        End Try

    End Sub

    Private Sub btnConfrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfrim.Click
        ' Convert.ToInt32 gives 0 when SelectedValue is Nothing, for example with an empty account
        ' list, so that case takes the prompt below.
        Dim acctID As Integer = Convert.ToInt32(cbAcct.SelectedValue)
        If acctID <= 0 Then
            MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return
        End If
        DialogResult = Windows.Forms.DialogResult.OK
    End Sub

End Class
