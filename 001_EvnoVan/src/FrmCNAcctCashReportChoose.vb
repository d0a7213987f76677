Public Class FrmCNAcctCashReportChoose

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
        ' Callers must test for No, not Cancel; setting it closes a modal dialog.
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub FrmCNAcctCashReportChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The flag makes only the first Load fill the account list; setting FirstLoadISlFilter
        ' back to True makes the next Load reload it.
        If Me.m_FirstLoading Then
            Me.m_FirstLoading = False
            Me.loadInfo()
        End If
    End Sub

    Private Sub DataGridViewNoSort()
        Try
            For column As Integer = 0 To dgvAcctInfo.Columns.Count - 1
                dgvAcctInfo.Columns(column).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private _begDate As DateTime = Now.Date
    Private _endDate As DateTime = Now.Date
    Public mAllFilter As String = ""  '存储以前设置的区间
    Public mCollect As New Collection
End Class
