' Maintains the list of consignor (sender) records stored in S_Consignor: it loads them into a
' grid, filters them locally, deletes selected rows, and opens dialogs to add, edit or bulk-insert
' records. The ds field keeps the full unfiltered query result. Search binds the grid to a
' filtered copy of that result, so the delete, edit, insert and export actions work on whatever
' table the grid shows at that moment. Each edit-style dialog receives a reference to this form,
' and every successful delete ends with a reload from the database.
Imports CommonClass
Public Class FrmConsignor
    ''' <summary>
    ''' Full query result from the last LoadConsignor; searches read from it and never replace it.
    ''' </summary>
    Dim ds As DataSet
    Dim sId As Integer
    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub
    Private Sub FrmPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LoadConsignor()
    End Sub
    ''' <summary>
    ''' Rebinding here also clears any search results, because the grid goes back to the full table.
    ''' </summary>
    Sub LoadConsignor()
        Try
            ds = ModCommon.SelectRecord("select ID,UserName as 寄件人,UserCompany as 单位名称,UserTel as 电话,UserMoblie as 手机,Province as 省,City as 市,District as 区,UserAddress as 寄件地址 from S_Consignor", ModCommon.ConnType.DATA, True)
            dgvInfo.DataSource = ds.Tables(0)
            ' Column 0 is the ID key. It stays in the table for delete and update, but it is
            ' hidden from the user.
            dgvInfo.Columns(0).Visible = False
            dgvInfo.Select()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "77001", "", "")
        End Try
    End Sub
    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Me.Cursor = Cursors.WaitCursor
        deleteItem()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Deletes every selected row by its ID in grid order and stops at the first failure. For
    ''' example, if rows 2 and 5 are selected and row 2 fails, the failure is shown and logged, row
    ''' 5 is not tried, and the grid still reloads.
    ''' </summary>
    Private Sub deleteItem()
        Try
            If dgvInfo.Rows.Count <= 0 Then
                Exit Sub
            End If

            Dim dr As DialogResult = MessageBox.Show("确定要删除所选寄件人信息吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information)
            If dr = Windows.Forms.DialogResult.OK Then
                For s As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(s).Selected = True Then
                        sId = dgvInfo.Rows(s).Cells(0).Value
                        If Not ModCommon.ExecuteQuerys("delete from S_Consignor where ID=" & sId & "", ModCommon.ConnType.DATA, False) Then
                            System.Windows.Forms.MessageBox.Show("删除寄件人信息失败。", "信息提示", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                            Save_Logs(LogMsgType.BaseDelConsignor, eStatusType.Failure)
                            Exit For
                        Else
                            Save_Logs(LogMsgType.BaseDelConsignor, eStatusType.Success)
                        End If
                    End If
                Next
                LoadConsignor()
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "77002", "", "")
        End Try
    End Sub
    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim frmNew As New FrmNewConsignor("add", 0)
            frmNew.frmNpayee = Me
            frmNew.ShowDialog()
            frmNew.Dispose()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        UpdateUser()
    End Sub
    ''' <summary>
    ''' Only the first selected row is edited; the Exit Sub ends the loop after its dialog closes.
    ''' </summary>
    Private Sub UpdateUser()
        Try
            For s As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(s).Selected = True Then
                    Dim frmNewConsi As New FrmNewConsignor("update", CInt(dgvInfo.Rows(s).Cells(0).Value))
                    frmNewConsi.frmNpayee = Me
                    frmNewConsi.ShowDialog()
                    frmNewConsi.Dispose()
                    Exit Sub
                End If
            Next
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "77003", "", "")
        End Try
    End Sub
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        UpdateUser()
    End Sub
    Private Sub dgvInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvInfo.KeyDown
        ' Pressing Delete in the grid goes through the same confirmed delete as the toolbar, but
        ' without the wait cursor.
        If e.KeyCode = Keys.Delete Then
            deleteItem()
        End If
    End Sub
    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            ' Passes the grid's current table, which is the filtered copy after a search.
            Dim dinsert As New DataInsert(CType(dgvInfo.DataSource, DataTable), "Consignor")
            dinsert._Consignor = Me
            dinsert.ShowDialog()
            dinsert.Dispose()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = ModCommon.GetIcon()
    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim dt As DataTable = ds.Tables(0)
            Dim dv As DataView = dt.DefaultView
            ' Starting with the always-true " 1=1 " lets each optional condition be appended with
            ' a leading " and ". For example, filling only the consignor box with Li gives " 1=1
            ' and 寄件人 Like '%Li%'".
            dv.RowFilter = " 1=1 "
            If txtConsignor.Text.Trim <> "" Then
                ' Columns 1, 2 and 8 follow the aliases in LoadConsignor's select list. The input
                ' is escaped before it is placed inside the Like pattern.
                dv.RowFilter &= " and " & dt.Columns(1).ColumnName & " Like '%" & ModCommon.EscapeLikeValue(txtConsignor.Text.Trim) & "%'"
            End If
            If txtCompany.Text.Trim <> "" Then
                dv.RowFilter &= " and " & dt.Columns(2).ColumnName & " Like '%" & ModCommon.EscapeLikeValue(txtCompany.Text.Trim) & "%'"
            End If
            If txtAddress.Text.Trim <> "" Then
                dv.RowFilter &= " and " & dt.Columns(8).ColumnName & " Like '%" & ModCommon.EscapeLikeValue(txtAddress.Text.Trim) & "%'"
            End If
            ' ToTable binds a detached copy, so the grid shows only the matching rows while ds
            ' keeps all rows.
            dgvInfo.DataSource = dv.ToTable
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "77004", "", "")
        End Try
    End Sub

    Private Sub tsOutput_Click(sender As System.Object, e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' The check is on ds, but the export takes the grid's current, possibly filtered,
            ' table.
            If Not ds Is Nothing Then
                Dim ExcelOutput As New DataSet_Excel(CType(dgvInfo.DataSource, DataTable), "")
                ExcelOutput.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' The cursor is reset on both branches here and also in the Catch block, so it never
            ' stays as a wait cursor.
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ModCommon.MsgShow(ex, "77005", "引出Excel失败。", "")
        End Try
    End Sub
End Class
