' Inserts a new S_Role row or updates an existing one from the role name and description boxes.
' The constructor sets the mode and, for an edit, the FID. Load fills the boxes from that FID, and
' Confirm writes the row, reloads the owning FrmRole grid and closes with OK.
Imports CommonClass
Public Class FrmRoleAdd

    ''' <summary>
    ''' If this is left Nothing, the save still runs but no grid is refreshed.
    ''' </summary>
    Private _fmRole As FrmRole
    Public Property FmRole() As FrmRole
        Get
            Return _fmRole
        End Get
        Set(ByVal value As FrmRole)
            _fmRole = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private FID As Integer = 0 '--角色表中的ID主键值

    Private IsAdd As Boolean = False '--判断是添加还是修改记录

    ''' <summary>
    ''' For example, New(False, 5) sets the edit title and FID 5, while New(True) or an _Id of -1
    ''' leaves FID at 0.
    ''' </summary>
    Sub New(ByVal _IsAdd As Boolean, Optional ByVal _Id As Integer = -1)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        IsAdd = _IsAdd

        If Not _IsAdd Then
            Me.Text = "修改角色"
            If _Id > -1 Then
                FID = _Id
            End If
        End If

    End Sub


    Private Sub btnComfrim_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnComfrim.Click
        Try
            Dim sSql As String = ""

            ' Both statements trim the text and pass it through CheckSQL before adding it to the
            ' SQL. The update targets the FID set in the constructor.
            If IsAdd Then
                sSql = "Insert into S_Role(FRoleName,FInfo) values ('" & ModCommon.CheckSQL(txtRoleName.Text.Trim) & "','" & ModCommon.CheckSQL(txtDeclare.Text.Trim) & "')"
            Else
                sSql = "Update S_Role Set FRoleName='" & ModCommon.CheckSQL(txtRoleName.Text.Trim) & "',FInfo='" & ModCommon.CheckSQL(txtDeclare.Text.Trim) & "' where FID=" & FID & ""
            End If

            ' If the write fails, the dialog stays open and the grid is not reloaded.
            If ModCommon.ExecuteQuerys(sSql, ModCommon.ConnType.DATA, True) = False Then Exit Sub
            If Not Me.FmRole Is Nothing Then
                Me.FmRole.InitInfo()
            End If
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmRoleAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' In add mode FID is 0, so the boxes are filled only if a row with FID 0 exists.
            Dim dt As DataTable = ModCommon.SelectRecord("Select FRoleName,FInfo from S_Role where FID=" & FID & "", ModCommon.ConnType.DATA, True).Tables(0)
            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    txtRoleName.Text = dt.Rows(0)("FRoleName").ToString
                    txtDeclare.Text = dt.Rows(0)("FInfo").ToString
                End If
            End If
        Catch ex As Exception
            Call ModCommon.WriteErrorLogs(ex.ToString)
            Call ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
