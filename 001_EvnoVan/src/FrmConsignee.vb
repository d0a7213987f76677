' Lists the records of the S_Consignee table in a grid and lets the user filter, delete, add,
' edit, bulk-insert and export them. LoadConsignee queries the table into the ds field and binds
' its first table to dgvInfo. Every other action reads either ds or the grid's current DataSource.
' Deleting reloads the list through LoadConsignee, while add, edit and insert open modal dialogs
' that are handed a reference to this form. Filtering always starts from the full loaded table in
' ds and rebinds the grid to a filtered copy, so later actions that read the grid see only the
' visible rows.
Imports CommonClass
Imports CommonClass.ModCommon
Public Class FrmConsignee
    ''' <summary>
    ''' Holds the last result of LoadConsignee; the filter and export handlers treat Nothing as no
    ''' data loaded.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' ID of the row most recently deleted; only deleteItem writes it.
    ''' </summary>
    Dim sId As Integer

    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click

        Me.Close()
    End Sub


    Private Sub FrmPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        LoadConsignee()
    End Sub

    Public Sub LoadConsignee()
        Try
            ' Column 0 is ID, which is hidden after binding and used as the key by delete and
            ' edit. The filter relies on columns 1, 2 and 8 being recipient, company and address
            ' in this order.
            Dim strSQL As String = "select ID,UserName as 收件人,UserCompany as 单位名称,UserTel as 电话,UserMoblie as 手机,Province as 省,City as 市,District as 区,UserAddress as 收件地址 from S_Consignee"
            ds = CommonClass.ModCommon.SelectRecord(strSQL)
            ' When no data comes back, ds becomes Nothing and the grid is cleared.
            ' Export then reports that there is nothing to export.
            If ds Is Nothing Then
                dgvInfo.DataSource = Nothing
                Return
            End If
            dgvInfo.DataSource = ds.Tables(0)
            dgvInfo.Columns(0).Visible = False
            dgvInfo.Select()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "76001")
        End Try
    End Sub

    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Me.Cursor = Cursors.WaitCursor
        deleteItem()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub deleteItem()
        Try
            If dgvInfo.Rows.Count <= 0 Then Return
            If MessageBox.Show("确定要删除所选收件人信息吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ' Every selected row is deleted with its own statement. The grid is not changed
                ' inside the loop, so the indices stay valid. The first failure stops further
                ' deletes, but the list is still reloaded afterwards.
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(i).Selected Then
                        sId = dgvInfo.Rows(i).Cells(0).Value
                        If Not CommonClass.ModCommon.ExecuteQuerys("delete from S_Consignee where ID=" & sId & "") Then
                            MessageBox.Show("删除收件人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Fun.Save_Logs(Fun.LogMsgType.BaseDelConsignee, Fun.eStatusType.Failure)
                            Exit For
                        Else
                            Fun.Save_Logs(Fun.LogMsgType.BaseDelConsignee, Fun.eStatusType.Success)
                        End If
                    End If
                Next
                LoadConsignee()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "76002")
        End Try
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim cNpayee As New FrmNewConsignee("add", 0)
            cNpayee.frmNpayee = Me
            cNpayee.ShowDialog()
            cNpayee.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        UpdateUser()
    End Sub

    Private Sub UpdateUser()
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    ' Only the first selected row in grid order is edited, even when several rows
                    ' are selected.
                    Dim cNpayee As New FrmNewConsignee("update", CInt(dgvInfo.Rows(i).Cells(0).Value))
                    cNpayee.frmNpayee = Me
                    cNpayee.ShowDialog()
                    cNpayee.Dispose()
                    Exit For
                End If
            Next
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "76003")
        End Try
    End Sub

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick

        UpdateUser()
    End Sub

    Private Sub dgvInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvInfo.KeyDown
        ' The Delete key goes through the same confirmation as the toolbar button, but without the
        ' wait cursor.
        If e.KeyCode = Keys.Delete Then
            deleteItem()
        End If
    End Sub

    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            ' The dialog receives whatever the grid currently shows, which is the filtered copy
            ' once a filter has been applied.
            Dim frmInsert As New DataInsert(dgvInfo.DataSource, "Consignee")
            frmInsert._Consignee = Me
            frmInsert.ShowDialog()
            frmInsert.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Sub New()
        InitializeComponent()
        Me.Icon = CommonClass.ModCommon.GetIcon
    End Sub


    Private Sub btnFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFilter.Click
        Try
            If ds Is Nothing Then Return
            Dim myDataTable As DataTable = ds.Tables(0)
            ' This is the view of the full loaded table, so each filter replaces the previous one
            ' instead of narrowing it.
            Dim dt As DataView = myDataTable.DefaultView
            ' The always-true start lets each condition be appended with " and ". For example, the
            ' name Li alone gives " 1=1  and 收件人 Like '%Li%'".
            dt.RowFilter = " 1=1 "
            If txtConsignee.Text.Trim <> "" Then
                dt.RowFilter = dt.RowFilter & " and " & myDataTable.Columns(1).ColumnName & " Like '%" & EscapeLikeValue(txtConsignee.Text.Trim) & "%'"
            End If
            If txtCompany.Text.Trim <> "" Then
                dt.RowFilter = dt.RowFilter & " and " & myDataTable.Columns(2).ColumnName & " Like '%" & EscapeLikeValue(txtCompany.Text.Trim) & "%'"
            End If
            If txtAddress.Text.Trim <> "" Then
                dt.RowFilter = dt.RowFilter & " and " & myDataTable.Columns(8).ColumnName & " Like '%" & EscapeLikeValue(txtAddress.Text.Trim) & "%'"
            End If
            ' ToTable copies the matching rows into a new table, which leaves ds intact as the
            ' source for the next filter.
            dgvInfo.DataSource = dt.ToTable
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "76004")
        End Try
    End Sub

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The check is made on ds, but the export takes the grid's current source, so after a
            ' filter only the filtered rows are written.
            If ds IsNot Nothing Then
                Dim dX As New DataSet_Excel(dgvInfo.DataSource)
                dX.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            ' The reset on the normal path is skipped when an exception is thrown, so the cursor
            ' is restored here as well.
            Me.Cursor = Cursors.Default
            CommonClass.ModCommon.MsgShow(ex, "76005", "引出Excel失败。")

        End Try
    End Sub

End Class
