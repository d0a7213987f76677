' Shows the records of the S_CNVoucher table in a grid and lets the user add, edit, delete, import
' and export them. loadInfo queries FID and the voucher text, binds the result to dgvInfo and
' hides FID. It runs again after the edit dialog closes with OK and after deletes. Adding and
' editing share FrmCNvoucherEdit; editing sets mUpdate and passes the selected row's FID. Every
' handler logs its exception and shows it with its own code.
Imports CommonClass.ClassCommon
Imports CommonClass.ModCommon
Imports System.Data

Public Class FrmCNVoucher

    Private Sub FrmCNVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        loadInfo()
    End Sub

    Public Sub loadInfo()
        Try
            Dim vDT As DataTable
            Dim vStrSQL As New String("")

            ' The voucher column gets a Chinese alias so the grid shows it as the header; FID is
            ' fetched only to find rows for editing and deleting.
            vStrSQL = "Select FID,FVoucher as 凭证字 from S_CNVoucher"
            vDT = SelectRecord(vStrSQL).Tables(0)
            dgvInfo.DataSource = vDT
            ' The lookup by name relies on FID keeping its name in the query, while index 1 is the
            ' aliased voucher column.
            dgvInfo.Columns("FID").Visible = False
            dgvInfo.Columns(1).Width = 260

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV001")
        End Try
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim vFrmCNvoucher As New FrmCNvoucherEdit

            Dim rs As DialogResult = vFrmCNvoucher.ShowDialog
            vFrmCNvoucher.Dispose()
            If rs = Windows.Forms.DialogResult.OK Then
                loadInfo()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV002")
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        Try
            ' Only the first selected row in grid order is edited; Exit Sub stops after one dialog
            ' even when several rows are selected.
            For iInt As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(iInt).Selected Then
                    Dim vFrmCNVoucher As New FrmCNvoucherEdit

                    vFrmCNVoucher.Text = "凭证字 - 修改"
                    vFrmCNVoucher.mUpdate = True
                    vFrmCNVoucher.mFID = dgvInfo.Rows(iInt).Cells("FID").Value
                    Dim rs As DialogResult = vFrmCNVoucher.ShowDialog
                    ' The dialog result is kept in rs before the form is disposed, since a form
                    ' shown with ShowDialog is not disposed on close.
                    vFrmCNVoucher.Dispose()
                    If rs = Windows.Forms.DialogResult.OK Then
                        loadInfo()
                    End If
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV003")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            If dgvInfo.Rows.Count <= 0 Then Exit Sub
            If MessageBox.Show("确定要删除所选凭证字吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ' Each selected row is deleted by its own statement. DeleteRows catches its own
                ' errors, so a failed row is reported and the loop goes on to the next. The grid
                ' is reloaded once at the end.
                For iInt As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(iInt).Selected Then
                        Call DeleteRows(dgvInfo.Rows(iInt).Cells("FID").Value)
                    End If
                Next

                loadInfo()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV004")
        End Try
    End Sub

    ''' <summary>
    ''' The FID cell value is converted to Integer when it is passed to this method.
    ''' </summary>
    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            Dim vStrSQL As String

            vStrSQL = "Delete from S_CNVoucher where FID=" & _fid & ""

            ExecuteQuerys(vStrSQL)
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV005")
        End Try
    End Sub

    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            ' The grid's bound table and the key "Voucher" go to the import dialog, which also
            ' gets this form through _Voucher.
            Dim vDataInsert As New DataInsert(dgvInfo.DataSource, "Voucher")

            vDataInsert._Voucher = Me
            vDataInsert.ShowDialog()
            vDataInsert.Dispose()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNV007")
        End Try
    End Sub

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            ' Export runs only once the grid has been bound; an empty table is still passed on.
            If Not dgvInfo.DataSource Is Nothing Then
                Dim vReadExecl As New DataSet_Excel(dgvInfo.DataSource)

                vReadExecl.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            ' The cursor is also reset here, so a failed export does not leave the wait cursor
            ' showing.
            Me.Cursor = Cursors.Default
            Call MsgShow(ex, "CNV006", "引出Excel失败。")
        End Try
    End Sub

End Class
