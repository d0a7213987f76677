' Shows the payees stored in S_Payee in a grid and lets the user add, edit, delete, filter,
' bulk-insert and export them to Excel. loadPayee fills the shared DataSet ds and binds its table
' to the grid. Search filters ds and binds a copy, and export and insert take whatever the grid
' currently shows. Add and edit open FrmNewPayee with a reference to this form, and deletions
' reload from the database afterwards. Search needs loadPayee to have filled ds first.
Imports CommonClass

Public Class FrmPayee
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Holds the last database result from loadPayee. Search rebuilds its filter from here, so
    ''' filtering always starts from the full list.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' ID of the row being deleted, set only inside deleteItem's loop.
    ''' </summary>
    Dim sId As Integer

    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub

    Private Sub FrmPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadPayee()
    End Sub

    Public Sub loadPayee()
        Try
            ' ID must stay at index 0 because it is hidden and read through Cells(0). Search
            ' addresses the payee name and address by indexes 1 and 7, so the column order
            ' matters.
            Dim strSql As String = "select ID,UserName as 收款人全称,UserAccount as 收款人账号,UserBank as 汇入行名称,Province as 省,City as 市,District as 区,UserAddress as 汇入地址 from S_Payee"
            ds = SelectRecord(strSql)
            ' With no result the grid keeps its previous binding.
            If ds Is Nothing Then
                Exit Sub
            End If
            dgvInfo.DataSource = ds.Tables(0)
            dgvInfo.Columns(0).Visible = False '隐藏ID列
            dgvInfo.Select()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74001")
        End Try
    End Sub

    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Me.Cursor = Cursors.WaitCursor

        Call deleteItem()

        Me.Cursor = Cursors.Default
    End Sub


    Private Sub deleteItem()
        Try
            ' An empty grid means there is nothing to delete and no prompt is shown.
            If dgvInfo.Rows.Count <= 0 Then Exit Sub
            If MessageBox.Show("确定要删除所选收款人信息吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ' Each selected row is deleted by its own statement. A failure stops the loop but
                ' keeps the rows already deleted, and each row logs success or failure.
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(i).Selected Then
                        sId = CType(dgvInfo.Rows(i).Cells(0).Value, Integer)
                        If Not ExecuteQuerys("delete from S_Payee where ID=" & sId & "") Then
                            MessageBox.Show("删除收款人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            Fun.Save_Logs(Fun.LogMsgType.BaseDelPayee, Fun.eStatusType.Failure)
                            Exit For
                        End If
                        Fun.Save_Logs(Fun.LogMsgType.BaseDelPayee, Fun.eStatusType.Success)
                    End If
                Next
                ' The reload rebinds from the database, which also drops any active search filter.
                Call loadPayee()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74002")
            Fun.Save_Logs(Fun.LogMsgType.BaseDelPayee, Fun.eStatusType.Failure)
        End Try
    End Sub


    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim frmNew As New FrmNewPayee("add")
            ' Hands this form to the dialog so it can refer back to the list.
            frmNew.frmNpayee = Me
            frmNew.ShowDialog()
            frmNew.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        Call UpdateUser()
    End Sub

    Private Sub UpdateUser()
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    ' Only the first selected row is edited, even when several are selected.
                    Dim frmUpdate As New FrmNewPayee("update", CType(dgvInfo.Rows(i).Cells(0).Value, Integer))
                    frmUpdate.frmNpayee = Me
                    frmUpdate.ShowDialog()
                    frmUpdate.Dispose()
                    Exit For
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74003")
        End Try
    End Sub


    ''' <summary>
    ''' Works on the current selection, not on the cell's row index.
    ''' </summary>
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Call UpdateUser()
    End Sub

    Private Sub dgvInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvInfo.KeyDown
        If e.KeyCode = Keys.Delete Then
            Call deleteItem()
        End If
    End Sub

    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            ' Passes the grid's current source, which after a search is the filtered copy.
            Dim frmNew As New DataInsert(dgvInfo.DataSource, "Payee")
            frmNew._Payee = Me
            frmNew.ShowDialog()
            frmNew.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub


    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = GetIcon()

    End Sub

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            Dim dt As DataTable = ds.Tables(0)
            Dim dv As DataView = dt.DefaultView

            ' Seeds the filter with an always-true term so each criterion can be appended with "
            ' and ". With only a name entered it becomes " 1=1  and <col1> Like '%text%'".
            dv.RowFilter = " 1=1 "

            If txtPayee.Text.Trim <> "" Then
                dv.RowFilter &= " and " & dt.Columns(1).ColumnName & " Like '%" & EscapeLikeValue(txtPayee.Text.Trim) & "%'"
            End If
            If txtAddress.Text.Trim <> "" Then
                dv.RowFilter &= " and " & dt.Columns(7).ColumnName & " Like '%" & EscapeLikeValue(txtAddress.Text.Trim) & "%'"
            End If

            ' ToTable binds a detached copy, so later searches never narrow an already filtered
            ' result. With both boxes empty every row is shown.
            dgvInfo.DataSource = dv.ToTable
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74004")
        End Try
    End Sub


    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Checks ds rather than the grid, and exports the grid's current, possibly filtered,
            ' data.
            If Not ds Is Nothing Then
                Dim excl As New DataSet_Excel(dgvInfo.DataSource)
                excl.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "74005", "引出Excel失败。")
        End Try
    End Sub
End Class
