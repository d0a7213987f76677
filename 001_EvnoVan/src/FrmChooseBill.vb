' Lets the user pick a bill template from S_NoteName and opens a FrmFilter dialog for it, tied to
' the frmDemand form given to the constructor. loadInfo fills the grid on load. The OK button and
' a cell double-click both run CallFrmDemand. Errors are logged and shown with a numeric code.
Imports CommonClass

Public Class FrmChooseBill

    Dim mfrm As frmDemand
    Private Sub FrmChooseBill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        loadInfo()
    End Sub

    Private Sub loadInfo()
        Try

            Dim tbls = SelectRecord("select FNoteID,FNoteName from S_NoteName Order by FNoteID").Tables(0)
            If tbls Is Nothing Then Exit Sub
            tbls.Columns(1).ColumnName = "票据模板名称"

            dgvShowBill.DataSource = tbls
            ' Column 0 holds FNoteID: it is hidden but still read as the template ID in
            ' CallFrmDemand.
            dgvShowBill.Columns(0).Visible = False
            dgvShowBill.Columns(1).Width = 250
            dgvShowBill.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "57001")

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        CallFrmDemand()
    End Sub
    Private Sub CallFrmDemand()
        Try
            Dim i As Integer = 0
            For i = 0 To dgvShowBill.Rows.Count - 1

                If dgvShowBill.Rows(i).Selected = True Then
                    ' Without a demand form no dialog opens, yet the form still returns OK below.
                    If mfrm Is Nothing Then Exit For
                    _frmFilter = New FrmFilter(mfrm, dgvShowBill.Rows(i).Cells(0).Value.ToString.Trim, False, dgvShowBill.Rows(i).Cells(1).Value.ToString.Trim)
                    ' If the filter dialog is cancelled, the loop goes on, so the next selected
                    ' row, if any, gets its own dialog.
                    If _frmFilter.ShowDialog() = DialogResult.OK Then
                        Save_Logs(LogMsgType.ChooseNote, eStatusType.Success)
                        Exit For
                    End If

                End If
            Next
            ' Set whatever the filter dialog returned, which closes this form when it is shown
            ' modally.
            Me.DialogResult = DialogResult.OK


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "57002")
            Save_Logs(LogMsgType.ChooseNote, eStatusType.Failure)
        End Try

    End Sub
    Sub New(ByVal frm As frmDemand)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        mfrm = frm
        Me.Icon = GetIcon()
    End Sub

    Private Sub dgvShowBill_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvShowBill.CellDoubleClick
        CallFrmDemand()
    End Sub
End Class
