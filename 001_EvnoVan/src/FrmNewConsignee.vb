Imports CommonClass

Public Class FrmNewConsignee
    ''' <summary>
    ''' Mode string passed to the constructor; only "add" and "update" are acted on, and the
    ''' comparison is case-sensitive.
    ''' </summary>
    Private ptype As String
    ''' <summary>
    ''' Owning list form, used to prefill fields on load and to refresh its list after a save; it
    ''' stays Nothing unless frmNpayee is assigned.
    ''' </summary>
    Private pConsignee As FrmConsignee
    ''' <summary>
    ''' Row ID targeted by the update statement; it defaults to 0 when the constructor gets no ID.
    ''' </summary>
    Private selectID As Integer

    ''' <summary>
    ''' The property is untyped, so any object can be assigned. It must be set before the form
    ''' loads, because the load handler reads the parent's grid and exits quietly when this is
    ''' Nothing.
    ''' </summary>
    Public Property frmNpayee()
        Get
            Return pConsignee
        End Get
        Set(ByVal value)
            pConsignee = value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Only the name is required; every other field may be blank and is stored as an empty
            ' string after trimming.
            If txtName.Text.Trim = "" Then
                MessageBox.Show("请输入收件人。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Exit Sub
            End If
            Dim dsTmp As DataSet
            ' The duplicate check compares all eight trimmed fields. In update mode, an edit that
            ' changes nothing matches its own row and is refused here.
            dsTmp = SelectRecord("select * from S_Consignee where UserName='" & CheckSQL(txtName.Text.Trim) & "' And UserMoblie='" & CheckSQL(txtMoblie.Text.Trim) & "' And UserTel='" & CheckSQL(txtTel.Text.Trim) & "' And UserAddress='" & CheckSQL(txtAddress.Text.Trim) & "' And UserCompany='" & CheckSQL(txtCompany.Text.Trim) & "' And Province='" & CheckSQL(txtProvince.Text.Trim) & "' And City='" & CheckSQL(txtCity.Text.Trim) & "' And District='" & CheckSQL(txtDistrict.Text.Trim) & "'", ModCommon.ConnType.DATA, True)
            ' A Nothing result ends the handler silently, leaving the dialog open with nothing
            ' written.
            If dsTmp Is Nothing Then Exit Sub
            If dsTmp.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("存在相同的收件人信息。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Any other mode value skips both writes but still refreshes the parent and closes.
            If ptype = "add" Then
                If ExecuteQuerys("insert into S_Consignee(UserName,UserMoblie,UserTel,UserAddress,UserCompany,Province,City,District) values ('" & CheckSQL(txtName.Text.Trim) & "','" & CheckSQL(txtMoblie.Text.Trim) & "','" & CheckSQL(txtTel.Text.Trim) & "','" & CheckSQL(txtAddress.Text.Trim) & "','" & CheckSQL(txtCompany.Text.Trim) & "','" & CheckSQL(txtProvince.Text.Trim) & "','" & CheckSQL(txtCity.Text.Trim) & "','" & CheckSQL(txtDistrict.Text.Trim) & "')", ModCommon.ConnType.DATA, False) = False Then
                    MessageBox.Show("添加收件人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Fun.Save_Logs(Fun.LogMsgType.BaseAddConsignee, Fun.eStatusType.Failure)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.BaseAddConsignee, Fun.eStatusType.Success)
                End If
            ElseIf ptype = "update" Then
                ' The WHERE clause uses selectID from the constructor, not the grid row the fields
                ' were copied from, so the caller must pass the matching ID.
                If ExecuteQuerys("update S_Consignee set UserName='" & CheckSQL(txtName.Text.Trim) & "',UserMoblie='" & CheckSQL(txtMoblie.Text.Trim) & "',UserTel='" & CheckSQL(txtTel.Text.Trim) & "',UserAddress='" & CheckSQL(txtAddress.Text.Trim) & "',UserCompany='" & CheckSQL(txtCompany.Text.Trim) & "',Province='" & CheckSQL(txtProvince.Text.Trim) & "',City='" & CheckSQL(txtCity.Text.Trim.Trim) & "',District='" & CheckSQL(txtDistrict.Text.Trim) & "' where ID=" & selectID & "", ModCommon.ConnType.DATA, False) = False Then
                    MessageBox.Show("修改收件人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Fun.Save_Logs(Fun.LogMsgType.BaseModConsignee, Fun.eStatusType.Failure)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.BaseModConsignee, Fun.eStatusType.Success)
                End If
            End If
            ' The refresh runs after a failed write too, since a failure only shows a message.
            If pConsignee IsNot Nothing Then
                pConsignee.LoadConsignee()
            End If
            ' Close also follows a failed write; only the validation, duplicate, Nothing-result
            ' and exception paths keep the form open.
            Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "76004", "", "")
            ' The log category follows the mode: "update" logs a modify failure, and anything else
            ' logs an add failure.
            Fun.Save_Logs(If(ptype = "update", Fun.LogMsgType.BaseModConsignee, Fun.LogMsgType.BaseAddConsignee), Fun.eStatusType.Failure)
        End Try
    End Sub

    ''' <summary>
    ''' type chooses add or update; tID is the row that update mode writes to.
    ''' </summary>
    Public Sub New(ByVal type As String, Optional ByVal tID As Integer = 0)
        InitializeComponent()
        ptype = type
        selectID = tID
    End Sub

    Private Sub FrmNewPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If ptype = "update" Then
                If pConsignee Is Nothing Then Exit Sub
                Dim i As Integer
                ' Copies from the first selected row only, and leaves the fields empty if no row
                ' is selected. Cells 1 to 8 are read in grid column order, which differs from the
                ' insert column order; cell 0 is not read.
                For i = 0 To pConsignee.dgvInfo.Rows.Count - 1
                    If pConsignee.dgvInfo.Rows(i).Selected Then
                        txtName.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(1).Value)
                        txtCompany.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(2).Value)
                        txtTel.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(3).Value)
                        txtMoblie.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(4).Value)
                        txtProvince.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(5).Value)
                        txtCity.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(6).Value)
                        txtDistrict.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(7).Value)
                        txtAddress.Text = Fun.Nes(pConsignee.dgvInfo.Rows(i).Cells(8).Value)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "76005", "", "")
        End Try
    End Sub
End Class
