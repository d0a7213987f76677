' Lists every user except the current one (mUserID) in a grid and lets the operator add, edit or
' delete users, assign note templates and open cashier settings. loadInfo runs the query, stores
' the result in ds and rebinds the grid, and deleteUser calls it again after deleting. Adding and
' editing both go through CallFrmUser, which passes this form and a mode string to FrmNewUser.
' Each action finds its target by scanning the grid rows for Selected ones and reads the hidden ID
' column of that row.
Imports CommonClass
Public Class FrmUserManager
    ''' <summary>
    ''' Holds the result of the latest loadInfo query; the grid is bound to its first table.
    ''' </summary>
    Private ds As DataSet
    ''' <summary>
    ''' 用户管理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmUserManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        tsCashier.Visible = True
        Call loadInfo()
    End Sub
    ''' <summary>
    ''' i is a row index to select after reloading; the default -1 keeps the grid's own selection,
    ''' and an index out of range throws, which is logged and reported with code 82001.
    ''' </summary>
    Public Sub loadInfo(Optional ByVal i As Integer = -1)
        Try
            '加载用户信息
            ds = SelectRecord("select ID as 用户编号,UserName as 用户名,Description as 权限描述 from S_Users  where ID<>" & mUserID & " ", ConnType.DATA, True)
            dgvUsers.DataSource = ds.Tables(0)
            ' The ID column is hidden but stays in the row, where the delete, note and cashier
            ' handlers read it as Cells(0).
            dgvUsers.Columns(0).Visible = False
            dgvUsers.Columns(1).Width = 150
            dgvUsers.Columns(2).Width = 150
            If Not i = -1 Then
                dgvUsers.Rows(i).Selected = True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "82001", "", "")
        End Try
    End Sub

    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub

    Private Sub tsAddUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAddUser.Click
        Call CallFrmUser()
    End Sub

    Private Sub tsDeleteUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDeleteUser.Click
        Call deleteUser()
    End Sub
    ''' <summary>
    ''' Each selected row is confirmed on its own. Answering No exits the whole method, so later
    ''' rows are skipped and the grid is not reloaded. A failed delete stops the loop, but the
    ''' reload after the loop still runs.
    ''' </summary>
    Private Sub deleteUser()
        Try
            If dgvUsers.Rows.Count <= 0 Then
                Return
            End If

            For i As Integer = 0 To dgvUsers.Rows.Count - 1
                If dgvUsers.Rows(i).Selected Then
                    ' When mIsManager is not -1, rows described as 管理员 or 超级管理员 block the
                    ' operation, and rows after them are not processed either.
                    If mIsManager <> -1 Then
                        If dgvUsers.Rows(i).Cells(2).Value = "管理员" Or dgvUsers.Rows(i).Cells(2).Value = "超级管理员" Then
                            MessageBox.Show("不能删除所选用户！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                    End If

                    If MessageBox.Show("确定要删除所选用户吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.No Then
                        Exit Sub
                    Else
                        ' The row's ID is concatenated into the statement, and both outcomes are
                        ' written with Save_Logs.
                        If ExecuteQuerys("Delete from S_Users where ID=" & dgvUsers.Rows(i).Cells(0).Value & "", ConnType.DATA, False) = False Then
                            MessageBox.Show("删除用户出错！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                            Call Save_Logs(LogMsgType.DelUer, eStatusType.Failure)
                            Exit For
                        Else
                            Call Save_Logs(LogMsgType.DelUer, eStatusType.Success)

                        End If
                    End If
                End If
            Next
            '重新加载用户信息
            Call loadInfo()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "82002", "", "")
        End Try
    End Sub

    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        If dgvUsers.Rows.Count <= 0 Then Exit Sub
        Call CallFrmUser("update")
    End Sub

    ''' <summary>
    ''' F is the mode for FrmNewUser: empty when adding, "update" from the toolbar button and a
    ''' double-click. The dialog is modal and is disposed once it closes.
    ''' </summary>
    Private Sub CallFrmUser(Optional ByVal F As String = "")
        Try
            Dim frm As New FrmNewUser(Me, F)
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            ' Failures here are only logged; no message is shown.
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub dgvUsers_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgvUsers.KeyDown

        If e.KeyCode = Keys.Delete Then
            Call deleteUser()
        End If
    End Sub

    Private Sub dgvUsers_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvUsers.CellDoubleClick
        If dgvUsers.Rows.Count <= 0 Then Exit Sub
        Call CallFrmUser("update")
    End Sub

    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent()  调用之后添加任何初始化。
        Me.Icon = GetIcon()
    End Sub

    ''' <summary>
    ''' Assigns note templates to the first selected user. If no row is selected, userId stays -1
    ''' and the dialog still opens.
    ''' </summary>
    Private Sub tsShowNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsShowNote.Click
        Try
            If dgvUsers.Rows.Count <= 0 Then
                Exit Sub
            End If
            Dim userName As String = "", userId As Integer = -1
            Dim i As Integer, j As Integer
            Dim notemc As String = ""
            Dim _tok() As String
            Dim strTmp As String = ""
            Dim arrList As ArrayList
            Dim ocllec As Collection
            Dim count As Integer

            For i = 0 To dgvUsers.Rows.Count - 1
                If dgvUsers.Rows(i).Selected Then
                    userId = dgvUsers.Rows(i).Cells.Item(0).Value
                    userName = dgvUsers.Rows(i).Cells.Item(1).Value
                    Exit For
                End If
            Next
            Dim frm As New frmSelectBill(True, "", False, "")
            frm.tree.CheckBoxes = True
            frm.UserId = userId
            ' IIf evaluates both branches, so frm.NoteList is read even when the dialog is
            ' cancelled, but it is kept only on OK.
            arrList = IIf(frm.ShowDialog() = Windows.Forms.DialogResult.OK, frm.NoteList, Nothing)

            frm.Dispose()
            frm = Nothing
            GC.Collect()
            notemc = ""
            If arrList Is Nothing Then Exit Sub
            ocllec = New Collection
            strTmp = ""
            ' The assignment replaces the old one. The batch first deletes all the user's rows and
            ' then inserts one row for each chosen entry, where the note ID is the second
            ' comma-separated field. For example, user 5 with entries "a,N1" and "b,N2" gives one
            ' delete and two inserts.
            strTmp = "Delete from S_UserNote where UserID=" & userId & ""
            ocllec.Add(strTmp)
            Dim str As String
            For j = 0 To arrList.Count - 1
                str = arrList.Item(j)
                _tok = str.Split(",")
                notemc = _tok(1)
                strTmp = "Insert into S_UserNote(UserID,NoteID) values (" & userId & ",'" & Replace(notemc, "'", "''") & "')"
                ocllec.Add(strTmp)
            Next
            ' A result of -1 or lower counts as failure; success shows no message.
            count = ExecuteNonQuerys(ocllec, oOlecon)

            If count <= -1 Then
                MessageBox.Show("模板分配操作失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "82003", "", "")
        End Try
    End Sub

    Private Sub tsRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRole.Click
        Dim frm As New FrmRole
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    ''' <summary>
    ''' Opens a cashier dialog for each selected row in turn, passing that row's ID as mFAcctID.
    ''' </summary>
    Private Sub tsCashier_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCashier.Click
        Try
            If dgvUsers.Rows.Count <= 0 Then
                Exit Sub
            End If

            For j As Integer = 0 To dgvUsers.Rows.Count - 1
                If dgvUsers.Rows(j).Selected Then
                    Dim frm As New FrmCNManager
                    frm.mFAcctID = dgvUsers.Rows(j).Cells.Item(0).Value
                    frm.ShowDialog()
                    frm.Dispose()
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "82004", "", "")
        End Try
    End Sub
End Class
