''' <summary>
''' Lists the saved summary phrases from the S_Summary table in a grid and lets the user add, edit,
''' delete, import and export them. Adding and editing open FrmNewSummary as a modal dialog, passing
''' this form in frmUseNew. BillLoadInfo is public so the grid can be reloaded from outside, and
''' deletion calls it itself. When a caller sets GetValue to True, double-clicking a row stops
''' editing it and instead returns its text and ID through SetValue and ValueID, closing with OK.
''' </summary>
Public Class FrmSummary
    ''' <summary>
    ''' Holds the result of the last BillLoadInfo call; its first table is what the grid shows.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' selectID and info are taken from the first selected row before the editor opens or a delete
    ''' runs.
    ''' </summary>
    Dim selectID As Integer            '选中的记录
    Dim info As String

    '选择时传回的值
    Private _GetValue As Boolean = False             '是否获取值
    Public Property GetValue() As Boolean
        Get
            Return _GetValue
        End Get
        Set(ByVal value As Boolean)
            _GetValue = value
        End Set
    End Property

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
    ''' Starts at -1 so a caller can tell that no row was picked.
    ''' </summary>
    Private _ValueID As Integer = -1
    Public Property ValueID() As Integer
        Get
            Return _ValueID
        End Get
        Set(ByVal value As Integer)
            _ValueID = value
        End Set
    End Property

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click   '退出
        Me.Close()
    End Sub

    Private Sub FrmBillUse_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load    '窗体加载
        BillLoadInfo()        '加载常用摘要信息
    End Sub

    Public Sub BillLoadInfo()         '加载常用摘要信息
        Try
            ' Column 0 is the ID and column 1 is the text under the alias 常用摘要, which the
            ' double-click handler looks up by name; hiding column 0 depends on this order.
            ds = SelectRecord("select ID,Context as 常用摘要 from S_Summary ")
            Me.dgvInfo.DataSource = ds.Tables(0)
            dgvInfo.Columns(0).Visible = False
            dgvInfo.Columns(1).Width = 260

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "73001")
        End Try
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click   '增加一条摘要信息
        Try
            ' Add mode is opened with ID 0 and empty text, and Dispose is called because a form
            ' shown with ShowDialog is not disposed when it closes.
            Dim aa As New FrmNewSummary("add", 0, "")
            aa.frmUseNew = Me
            aa.ShowDialog()
            aa.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click   '修改一条摘要信息
        updateItem()
    End Sub

    Private Sub updateItem()
        Try
            If Me.dgvInfo.Rows.Count <= 0 Then
                Exit Sub
            End If
            ' Only the first selected row is used; if none is selected, selectID and info keep
            ' their previous values.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected = True Then
                    selectID = dgvInfo.Rows(i).Cells(0).Value
                    info = dgvInfo.Rows(i).Cells(1).Value
                    Exit For
                End If
            Next
            Dim aa As New FrmNewSummary("update", selectID, info)
            aa.frmUseNew = Me
            aa.ShowDialog()
            aa.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "73002")
        End Try
    End Sub


    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click   '删除一条摘要信息
        Me.Cursor = Cursors.WaitCursor
        deleteItem()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub deleteItem()
        Try
            If Me.dgvInfo.Rows.Count <= 0 Then
                Exit Sub
            End If
            ' Every selected row is deleted one at a time, with a success log for each. The first
            ' failed delete logs a failure and stops the loop, but rows already deleted stay
            ' deleted. The grid is reloaded afterwards in both cases.
            If MessageBox.Show("确定要删除所选摘要吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                For i As Integer = 0 To dgvInfo.Rows.Count - 1
                    If dgvInfo.Rows(i).Selected = True Then
                        selectID = dgvInfo.Rows(i).Cells(0).Value
                        If ExecuteQuerys("delete from S_Summary where ID=" & selectID & "") = False Then
                            MessageBox.Show("删除常用摘要失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Fun.Save_Logs(Fun.LogMsgType.BaseDelSummary, Fun.eStatusType.Failure)
                            Exit For
                        End If
                        Fun.Save_Logs(Fun.LogMsgType.BaseDelSummary, Fun.eStatusType.Success)
                    End If
                Next
                BillLoadInfo()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "73003")
        End Try
    End Sub

    Private Sub dgvInfo_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvInfo.KeyDown
        ' The Delete key goes through the same confirmation and delete path as the toolbar button.
        If e.KeyCode = Keys.Delete Then   '删除按键
            deleteItem()
        End If
    End Sub

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        If GetValue Then
            ' In pick mode the first selected row is returned. Setting DialogResult closes the
            ' form when it is shown modally.
            For rowid As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(rowid).Selected = True Then
                    SetValue = Nes(dgvInfo.Rows(rowid).Cells("常用摘要").Value)
                    ValueID = CInt(vNes(dgvInfo.Rows(rowid).Cells("ID").Value))
                    DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            Next
        Else
            ' Outside pick mode a double-click edits the selected row instead.
            updateItem()
        End If
    End Sub

    Private Sub tsInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsInsert.Click   '数据导入

        Try
            ' The import dialog receives the grid's bound table and the key "Summary", plus a
            ' reference back to this form.
            Dim aa As DataInsert = New DataInsert(dgvInfo.DataSource, "Summary") '窗体启动!
            aa._Summary = Me
            aa.ShowDialog()
            aa.Dispose()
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

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click   '数据导出
        '导出Excel表
        Try
            ' The cursor is reset in both the normal path and the error path, so it does not stay
            ' on the wait cursor.
            Me.Cursor = Cursors.WaitCursor
            If dgvInfo.DataSource IsNot Nothing Then
                ' The grid's own data source is exported, so the hidden ID column goes with the
                ' data.
                Dim recordSet As New DataSet_Excel(dgvInfo.DataSource, "")
                recordSet.Save()
            Else
                MessageBox.Show("没有可引出的数据", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "73004", "引出Excel失败。")
        End Try
    End Sub
End Class
