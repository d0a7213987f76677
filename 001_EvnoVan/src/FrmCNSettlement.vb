' Shows the settlement methods stored in S_CNSettlement in a grid and lets the user add, edit,
' delete, export and import them. Every change made through the edit dialog, a delete or the
' initial load ends in loadInfo, which re-queries the table and rebinds the grid. When a caller
' sets GetValue to True before showing the form, a double-click does not edit. It instead hands
' the chosen row's text and FID back through SetValue and ValueID and closes the form with OK.
Imports System.Windows.Forms
Imports CommonClass.ModCommon


Public Class FrmCNSettlement
    ''' <summary>
    ''' selectID and info are filled by updateItem from the first selected row, and selectID is then
    ''' passed to the edit dialog as the record to change.
    ''' </summary>
    Dim selectID As Integer
    Dim info As String

#Region " 定义参数 "
    ''' <summary>
    ''' When True the form works as a picker: a double-click returns the selection instead of
    ''' opening the editor. The caller must set it before showing the form.
    ''' </summary>
    Private _GetValue As Boolean = False
    Private _SetValue As String
    ''' <summary>
    ''' Starts at -1, so a caller can tell no row was picked if the form closes without a
    ''' double-click choice.
    ''' </summary>
    Private _ValueID As Integer = -1

    Public Property GetValue() As Boolean
        Get
            Return _GetValue
        End Get
        Set(ByVal value As Boolean)
            _GetValue = value
        End Set
    End Property

    Public Property SetValue() As String
        Get
            Return _SetValue
        End Get
        Set(ByVal value As String)
            _SetValue = value
        End Set
    End Property

    Public Property ValueID() As Integer
        Get
            Return _ValueID
        End Get
        Set(ByVal value As Integer)
            _ValueID = value
        End Set
    End Property

#End Region

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim frmCNSettlementEdit As New FrmCNSettlementEdit
            Dim rs As DialogResult
            ' The result is read before Dispose, and the grid reloads only on OK, so a cancelled
            ' add causes no re-query.
            rs = frmCNSettlementEdit.ShowDialog
            frmCNSettlementEdit.Dispose()
            If rs = Windows.Forms.DialogResult.OK Then
                loadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNS003")
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        Try
            ' Opens an editor for each selected row in turn. With two rows selected and the first
            ' editor cancelled, the second still opens, but after the first OK the remaining rows
            ' are skipped.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    Dim frmCNSettlementEdit As New FrmCNSettlementEdit
                    frmCNSettlementEdit.Text = "结算方式 - 修改"
                    frmCNSettlementEdit.mUpdate = True
                    frmCNSettlementEdit.mFID = CInt(dgvInfo.Rows(i).Cells("FID").Value)
                    Dim rs As DialogResult
                    rs = frmCNSettlementEdit.ShowDialog
                    frmCNSettlementEdit.Dispose()
                    If rs = Windows.Forms.DialogResult.OK Then
                        loadInfo()
                        Exit For
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNS004")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            ' An empty grid returns before the confirmation prompt is shown.
            If dgvInfo.Rows.Count <= 0 Then Exit Sub
            If MessageBox.Show("确定要删除所选结算方式吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                ' Deletes each selected row by its FID, one statement per row. DeleteRows catches
                ' its own errors, so a failed row shows a message and the loop moves on; the grid
                ' reloads once at the end.
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(i).Selected Then
                        DeleteRows(CInt(dgvInfo.Rows(i).Cells("FID").Value))
                    End If
                Next
                loadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNS005")
        End Try
    End Sub

    Public Sub loadInfo()
        Try
            ' FID is fetched but hidden. The settlement column is aliased to the header that the
            ' double-click code reads by name, and column 1 is that same column, widened to 260.
            dgvInfo.DataSource = SelectRecord("Select FID,FSettlement as 结算方式 from S_CNSettlement").Tables(0)
            dgvInfo.Columns("FID").Visible = False
            dgvInfo.Columns(1).Width = 260
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNS006")
        End Try
    End Sub

    Private Sub FrmCNSettlement_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub

    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            ExecuteQuerys("Delete from S_CNSettlement where FID=" & _fid)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNS007")
        End Try
    End Sub

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            If dgvInfo.DataSource IsNot Nothing Then
                ' Exports the DataTable bound by loadInfo. The cursor is reset on both the normal
                ' path and the error path.
                Dim _ds As New DataSet_Excel(CType(dgvInfo.DataSource, DataTable), "")
                _ds.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "CNS008", "引出Excel失败。")
        End Try
    End Sub

    '引入数据处理
    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            Dim _rs As DialogResult
            ' The import dialog gets the current table, the "Settle" key and, through _Settle, a
            ' reference back to this form. Errors here are only logged, with no message shown.
            Dim dataInsert As New DataInsert(CType(dgvInfo.DataSource, DataTable), "Settle")
            dataInsert._Settle = Me
            _rs = dataInsert.ShowDialog
            dataInsert.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Try

            ' Picker mode copies the first selected row into SetValue and ValueID. Setting
            ' DialogResult then closes the modal form with OK.
            If GetValue Then
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(i).Selected Then
                        SetValue = Fun.Nes(dgvInfo.Rows(i).Cells("结算方式").Value)
                        ValueID = CInt(Fun.vNes(dgvInfo.Rows(i).Cells("FID").Value))
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Exit Sub
                    End If
                Next
            Else
                updateItem()
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try

    End Sub
    Private Sub updateItem()
        Try

            ' Reads the FID and text by column position (0 and 1), which relies on the column
            ' order of loadInfo's query. If no row is selected, selectID keeps its earlier value,
            ' 0 at first.
            If dgvInfo.Rows.Count <= 0 Then Exit Sub

            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    selectID = CInt(dgvInfo.Rows(i).Cells(0).Value)
                    info = CStr(dgvInfo.Rows(i).Cells(1).Value)
                    Exit For
                End If
            Next

            Dim _rs As DialogResult
            Dim settlementEdit As New FrmCNSettlementEdit
            settlementEdit.mUpdate = True
            settlementEdit.mFID = selectID
            _rs = settlementEdit.ShowDialog
            ' The grid reloads only when the edit dialog returns OK, and the dialog is disposed
            ' after its result has been checked.
            If _rs = Windows.Forms.DialogResult.OK Then
                loadInfo()
            End If
            settlementEdit.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "73002")
        End Try
    End Sub

End Class
