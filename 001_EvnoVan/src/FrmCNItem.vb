' Lists the rows of S_CNItem in dgvInfo, with the key FID hidden and FItem shown as the 核算项目
' column, and offers add, edit, delete, Excel export and Excel import from the toolbar. Add, edit
' and delete each end by calling loadInfo, which rebinds the grid from a new query. A caller can
' set GetValue to True before showing the form; a double-click then stores the chosen item's text
' in SetValue and closes the form with OK. Otherwise a double-click opens the edit dialog.
Imports CommonClass

Public Class FrmCNItem
    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Using frm As New FrmCNItemEdit
            ' The grid is reloaded only when the edit dialog returns OK; a cancelled dialog leaves
            ' it unchanged.
            If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                Call Me.loadInfo()
            End If
            End Using
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNI003")
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        Try
            Dim i As Integer = 0
            ' If the dialog is cancelled the loop goes on, so with rows 2 and 5 selected,
            ' cancelling row 2 opens a second dialog for row 5. An OK on any row ends the handler.
            For i = 0 To dgvInfo.Rows.Count - 1 Step 1
                If dgvInfo.Rows(i).Selected Then
                    Using frm As New FrmCNItemEdit
                    '修改
                    frm.Text = "核算项目 - 修改"
                    frm.mUpdate = True
                    ' The FID key tells the edit form which record to load and save in update
                    ' mode.
                    frm.mFID = dgvInfo.Rows(i).Cells("FID").Value
                    If frm.ShowDialog = Windows.Forms.DialogResult.OK Then
                        Call Me.loadInfo()
                        Exit Sub
                    End If
                    End Using
                End If
            Next
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNI004")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            ' With an empty grid, no confirmation is shown.
            If dgvInfo.Rows.Count <= 0 Then
                Exit Sub
            End If
            If MessageBox.Show("确定要删除所选核算项目吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                Dim i As Integer = 0
                ' Each selected row is deleted by its FID. The grid is rebound only after the
                ' loop, so the row indexes stay valid while it runs.
                For i = 0 To dgvInfo.Rows.Count - 1 Step 1
                    If dgvInfo.Rows(i).Selected Then
                        Call DeleteRows(dgvInfo.Rows(i).Cells("FID").Value)
                    End If
                Next
                Call loadInfo()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNI005")
        End Try
    End Sub

    ''' <summary>
    ''' Pick-mode flag, read by the double-click handler.
    ''' </summary>
    Private _GetValue As Boolean = False
    Public Property GetValue() As Boolean
        Get
            Return _GetValue
        End Get
        Set(ByVal value As Boolean)
            _GetValue = value
        End Set
    End Property
    ''' <summary>
    ''' After a pick-mode double-click, holds the 核算项目 text of the chosen row.
    ''' </summary>
    Private _SetValue As String
    Public Property SetValue() As String
        Get
            Return _SetValue
        End Get
        Set(ByVal value As String)
            _SetValue = value
        End Set
    End Property

    ''' <summary>
    ''' 初始化
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub loadInfo()
        Try
            ' The alias gives the column the name 核算项目, which the double-click handler reads.
            ' Column 1 is that visible column, and it is widened to 260.
            dgvInfo.DataSource = SelectRecord("Select FID,FItem as 核算项目 from S_CNItem").Tables(0)
            dgvInfo.Columns("FID").Visible = False
            dgvInfo.Columns.Item(1).Width = 260
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNI006")
        End Try
    End Sub
    Private Sub FrmCNSettlement_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadInfo()
    End Sub
    ''' <summary>
    ''' Errors are caught here, so a failed delete shows its message and the loop in tsDel_Click
    ''' moves on to the next selected row.
    ''' </summary>
    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            ExecuteQuerys("Delete from S_CNItem where FID=" & _fid)
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CNI007")
        End Try
    End Sub

    ''' <summary>
    ''' 引出到Excel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The grid has no DataSource only if loadInfo never bound one.
            If Not dgvInfo.DataSource Is Nothing Then
                Dim nDs As New DataSet_Excel(dgvInfo.DataSource)
                nDs.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            Call MsgShow(ex, "CNI008", "引出Excel失败。")
        End Try
    End Sub

    ''' <summary>
    ''' 导入Excel
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click
        Try
            ' The dialog gets the current grid table and the tag "Item". Setting _Item gives it a
            ' reference back to this form. Errors here are only logged, with no message to the
            ' user.
            Dim frm As New DataInsert(dgvInfo.DataSource, "Item")
            frm._Item = Me
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 单元格双击事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Try
            ' In pick mode, the first selected row supplies the value, and setting DialogResult
            ' closes the form.
            If GetValue Then
                Dim i As Integer = 0
                For i = 0 To dgvInfo.Rows.Count - 1 Step 1
                    If dgvInfo.Rows(i).Selected Then
                        SetValue = Nes(dgvInfo.Rows(i).Cells("核算项目").Value)
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                        Exit Sub
                    End If
                Next
            Else
                ' Outside pick mode, a double-click behaves like the Edit button.
                Call Me.tsUpdate_Click(sender, e)
            End If
        Catch ex As Exception

        End Try
    End Sub

End Class
