Imports CommonClass
Imports CommonClass.ModCommon
''' <summary>
''' Lists the bill uses in S_BillUse (the pick list of a bill's use field) with add, edit, delete
''' and Excel export; made from the FrmSummary pattern.
''' </summary>
Public Class FrmBillUse
    ''' <summary>
    ''' Holds the result of the latest BillLoadInfo. Each reload replaces it and rebinds the grid.
    ''' </summary>
    Dim ds As DataSet

    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub FrmBillUse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Fills the grid once when the form opens. Every add, edit and delete later reloads it the
        ' same way.
        BillLoadInfo()
    End Sub

    ''' <summary>
    ''' Column 0 is the hidden ID and column 1 the aliased use text. The edit and delete handlers
    ''' read Cells(0) as the ID and Cells(1) as the text, so this column order must be kept.
    ''' </summary>
    Public Sub BillLoadInfo()
        Try
            ds = SelectRecord("select ID,Context as 票据用途 from S_BillUse")
            ' A failed query returns Nothing, and the grid keeps showing its earlier rows.
            If ds Is Nothing Then Exit Sub
            dgvInfo.DataSource = ds.Tables(0)
            dgvInfo.Columns(0).Visible = False
            dgvInfo.Columns(1).Width = 260
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "72001")
        End Try
    End Sub

    ''' <summary>
    ''' Asks for the text (FrmInputBox refuses an empty one) and refuses a use already listed under
    ''' another ID; _id 0 adds a row.
    ''' </summary>
    Private Sub EditItem(ByVal _id As Integer, ByVal _text As String)
        Try
            Dim frm As New FrmInputBox
            frm.Text = IIf(_id = 0, "票据用途 - 增加", "票据用途 - 修改")
            frm.lblShowText.Text = "票据用途："
            frm.DefaultValue = _text
            Dim sText As String = ""
            ' Cancel leaves sText empty, so a cancel and a blank entry both stop at the next check
            ' with nothing saved.
            If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then sText = frm.txtInput.Text.Trim
            frm.Dispose()
            If sText = "" Then Exit Sub
            ' The ID<>_id term lets an edit keep its own text. Renaming ID 5 to a text only ID 5
            ' holds passes, while a text held by ID 7 is refused. An add passes 0, so every other
            ' row counts.
            Dim cbds As DataSet = SelectRecord("Select ID From S_BillUse Where Context='" & CheckSQL(sText) & "' And ID<>" & _id)
            If cbds Is Nothing Then Exit Sub
            If cbds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("存在相同的票据用途。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If _id = 0 Then
                ExecuteParams("insert into S_BillUse (Context) values (?)", ConnType.DATA, Nothing, sText)
            Else
                ExecuteParams("update S_BillUse set Context=? where ID=?", ConnType.DATA, Nothing, sText, _id)
            End If
            ' Reloads the grid so it shows the saved row.
            BillLoadInfo()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "72002", "保存票据用途失败。")
        End Try
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        EditItem(0, "")
    End Sub

    ''' <summary>
    ''' A double-click on a cell also opens the editor. Only the first selected row is edited,
    ''' because of the Exit For.
    ''' </summary>
    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click, dgvInfo.CellDoubleClick
        For Each r As DataGridViewRow In dgvInfo.SelectedRows
            EditItem(CInt(r.Cells(0).Value), Fun.Nes(r.Cells(1).Value))
            Exit For
        Next
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            If dgvInfo.SelectedRows.Count = 0 Then Exit Sub
            If MessageBox.Show("确定要删除所选票据用途吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' Rows are deleted one at a time. An error stops at that row, and the rows already
            ' deleted stay deleted.
            For Each r As DataGridViewRow In dgvInfo.SelectedRows
                ExecuteParams("delete from S_BillUse where ID=?", ConnType.DATA, Nothing, CInt(r.Cells(0).Value))
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "72003", "删除票据用途失败。")
        End Try
        ' Sits outside the Try, so the grid is refreshed even after a failed delete.
        BillLoadInfo()
    End Sub

    Private Sub dgvInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvInfo.KeyDown
        ' Sends the key to the button handler, so the Delete key gets the same confirmation.
        If e.KeyCode = Keys.Delete Then tsDel_Click(sender, e)
    End Sub

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' DataSource stays Nothing when no load has succeeded.
            If dgvInfo.DataSource IsNot Nothing Then
                Dim recordSet As New DataSet_Excel(dgvInfo.DataSource, "")
                recordSet.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "72004", "引出Excel失败。")
        Finally
            ' Restores the cursor whether the export succeeded or threw.
            Me.Cursor = Cursors.Default
        End Try
    End Sub
End Class
