' Lists the roles in S_Role in a grid and acts on the selected row: it opens FrmRoleAdd to insert
' or edit a role, deletes the role, opens FrmLimit for it, or returns its FID through FRoleID. If
' FManagerRole is set before the form loads, the editing buttons are hidden and the form works as
' a picker that closes on Confirm or on a row double-click. FrmRoleAdd keeps a reference to this
' form and calls InitInfo after a save, so the grid reloads from the table.
Imports CommonClass
Public Class FrmRole

    ''' <summary>
    ''' Receives the FID of the row chosen on Confirm. If no row is selected it keeps its earlier
    ''' value, which is 0 if it was never set.
    ''' </summary>
    Private _FRoleID As Integer
    Public Property FRoleID() As Integer
        Get
            Return _FRoleID
        End Get
        Set(ByVal value As Integer)
            _FRoleID = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set before Load runs InitInfo, because the buttons are hidden only there.
    ''' </summary>
    Private _FManagerRole As Boolean = False
    Public Property FManagerRole() As Boolean
        Get
            Return _FManagerRole
        End Get
        Set(ByVal value As Boolean)
            _FManagerRole = value
        End Set
    End Property

    Private Sub FrmRole_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call InitInfo()
    End Sub


    ''' <summary>
    ''' This is public so FrmRoleAdd can refresh the grid. The column order of the query fixes the
    ''' grid indexes the form relies on: 0 is the name, 1 is the description and 2 is the hidden
    ''' FID.
    ''' </summary>
    Public Sub InitInfo()
        Try
            Dim dt As DataTable = ModCommon.SelectRecord("Select FRoleName as 角色名称,FInfo as 说明,FID from S_Role", ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            dgvInfo.DataSource = dt
            dgvInfo.Columns(0).Width = 120
            dgvInfo.Columns(1).Width = 120
            dgvInfo.Columns(2).Visible = False

            If FManagerRole Then
                btnAdd.Visible = False
                btnMod.Visible = False
                btnDel.Visible = False
                btnRole.Visible = False
            End If
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub btnComfrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComfrim.Click

        Try
            '--在数据记录集中循环取出主键值
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                ' Only the first selected row is taken. With no selection the dialog still closes
                ' with OK.
                If dgvInfo.Rows(i).Selected = True Then
                    FRoleID = dgvInfo.Rows(i).Cells("FID").Value
                    Exit For
                End If
            Next
            ' Setting DialogResult closes the modal form, so FRoleID is ready when ShowDialog
            ' returns OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            ' True selects insert mode. Passing Me lets the dialog call InitInfo after it saves.
            Dim frm As New FrmRoleAdd(True)
            frm.FmRole = Me
            frm.ShowDialog()
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click

        Try
            Dim i As Integer
            For i = 0 To Me.dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected = True Then
                    If MessageBox.Show("您确定要删除此角色吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        ' Exit For runs only after a successful delete, because InitInfo rebinds
                        ' the grid and the old row indexes would then point at the reloaded rows.
                        If ModCommon.ExecuteQuerys("Delete from S_Role where FID=" & CInt(Me.dgvInfo.Rows(i).Cells(2).Value) & "", ModCommon.ConnType.DATA, True) Then
                            Call InitInfo()
                            Exit For
                        End If
                    End If
                End If

            Next

        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub

    Private Sub btnMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMod.Click
        Try
            Dim i As Integer
            For i = 0 To Me.dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected = True Then
                    ' False selects edit mode, and the FID in column 2 tells the dialog which row
                    ' to load and update. A dialog opens for each selected row in turn.
                    Dim frmAdd As New FrmRoleAdd(False, dgvInfo.Rows(i).Cells(2).Value)
                    frmAdd.FmRole = Me
                    frmAdd.ShowDialog()
                End If
            Next

        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub

    Private Sub btnRole_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRole.Click
        '对某一角色进行授权
        Try
            Dim i As Integer
            For i = 0 To Me.dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Selected = True Then
                    Dim frmLim As New FrmLimit
                    ' Passes the hidden FID of the row through sFID, and one FrmLimit opens for
                    ' each selected row.
                    frmLim.sFID = dgvInfo.Rows(i).Cells(2).Value
                    frmLim.ShowDialog()
                End If
            Next

        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Try
            ' A double-click confirms only in picker mode. In any other mode it does nothing.
            If FManagerRole Then
                Call btnComfrim_Click(sender, e)
            End If
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
End Class
