' A WinForms list of staff records, loaded into a grid from a join with departments. Adding and
' editing open FrmCNPersonalEdit and pass this form to it as mPer. Deleting asks for confirmation
' and then reloads the grid. When GetValue is True, double-clicking a row hands back that row's
' name and key through SetValue and ValueID, then closes with OK.
Imports CommonClass

Public Class FrmCNPersonal
    Public Property GetValue As Boolean = False
    Public Property SetValue As String
    ''' <summary>
    ''' Stays -1 until a row is picked in pick mode, so callers can tell whether anything was
    ''' chosen.
    ''' </summary>
    Public Property ValueID As Integer = -1

    Private Sub tsDepartment_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDepartment.Click
        Try
            ' A form shown with ShowDialog is not disposed when closed, hence the Using
            ' block.
            Using frm As New FrmCNDepartment
                frm.ShowDialog()
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show(ex.Message, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Using frm As New FrmCNPersonalEdit()
                frm.mPer = Me
                If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    ' The grid is refreshed only when the add dialog returns OK.
                    loadInfo()
                End If
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show(ex.Message, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            Dim mSql As String = ""

            ' Only the first confirmed and successful delete reloads the grid and exits. If the
            ' user cancels one row, the loop goes on to the next selected row. For example, with
            ' rows 2 and 5 selected, cancelling row 2 and confirming row 5 deletes only row 5.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    If MessageBox.Show("确定要删除职员 " & dgvInfo.Rows(i).Cells("职员名称").Value & " 吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        ' The hidden column 部门编号 holds p.FID, the staff row's own key rather than
                        ' a department key. CInt makes sure an integer is concatenated into the
                        ' SQL.
                        mSql = "Delete from S_CNPersonal where FID=" & CInt(dgvInfo.Rows(i).Cells("部门编号").Value) & ""
                        If ExecuteQuerys(mSql, ConnType.DATA, True) = True Then
                            loadInfo()
                            Exit Sub
                        End If
                    End If

                End If
            Next i
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP001", "", "")
        End Try
    End Sub

    Private Sub tsEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsEdit.Click
        Try
            ' Opens one edit dialog per selected row, in turn. The grid is not reloaded here,
            ' whatever each dialog returns.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    Using frm As New FrmCNPersonalEdit()
                        frm.Text = "职员信息 - 修改"
                        frm.pID = dgvInfo.Rows(i).Cells("部门编号").Value
                        frm.mPer = Me
                        frm.IsperAdd = False
                        frm.ShowDialog()
                    End Using
                End If
            Next i
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP002", "", "")
        End Try
    End Sub

    Private Sub FrmCNPersonal_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub

    Public Sub loadInfo()
        Try
            ' The left join keeps staff whose FDepartID matches no department, and 部门 is empty for
            ' them.
            Dim mSql As String = "Select p.FID as 部门编号,FPerNum as 职员编号,FPerName as 职员名称,FDepartMent as 部门,FRemark as 备注 from S_CNPersonal p left join S_CNDepartment d on p.FDepartID=d.FID"
            Dim dt As DataTable = SelectRecord(mSql, ConnType.DATA, True).Tables(0)
            dgvInfo.DataSource = dt
            dgvInfo.Columns("部门编号").Visible = False
            ' The indexes 1 to 4 follow the SELECT order after the hidden key column, so
            ' reordering the query shifts these widths.
            dgvInfo.Columns(1).Width = 80
            dgvInfo.Columns(2).Width = 100
            dgvInfo.Columns(3).Width = 80
            dgvInfo.Columns(4).Width = 200
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP003", "", "")
        End Try
    End Sub

    Private Sub dgvInfo_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInfo.DoubleClick
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected Then
                    ' Outside pick mode a double-click does nothing. Inside it, every selected row
                    ' overwrites SetValue and ValueID, so the last selected row wins. Setting
                    ' DialogResult closes the form when it was shown with ShowDialog.
                    If GetValue Then
                        SetValue = Nes(dgvInfo.Rows(i).Cells("职员名称").Value)
                        ValueID = CInt(vNes(dgvInfo.Rows(i).Cells("部门编号").Value))
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
            Next i
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP004", "", "")
        End Try
    End Sub

End Class
