' A dialog for adding or editing one row of the S_Payee table, opened in "add" or "update" mode
' with an optional record ID. Before it is shown, the owner form is assigned through frmNpayee. In
' update mode, loading the form copies that owner's selected grid row into the text boxes. Saving
' validates the input, rejects duplicates, then inserts or updates the row and logs the outcome.
' It then tells the owner to reload its "S_Payee" list and closes.
Imports System.Data.OleDb
Imports CommonClass.ModCommon
Imports CommonClass.modSharp


Public Class FrmNewPayee
    ''' <summary>
    ''' Mode string set by the constructor; only "add" and "update" lead to a database write.
    ''' </summary>
    Private ptype As String
    Private pPayee As FrmBasicDef
    ''' <summary>
    ''' ID of the row being edited; it defaults to 0 when the constructor gets no ID, and is used
    ''' only in update mode.
    ''' </summary>
    Private selectID As Integer
    ''' <summary>
    ''' Must be set before the form loads; otherwise update mode shows empty fields and no list is
    ''' refreshed after saving.
    ''' </summary>
    Public Property frmNpayee()
        Get
            Return pPayee
        End Get
        Set(ByVal Value)
            pPayee = Value
        End Set
    End Property

#Region "保存按钮"
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If txtNumber.Text.Trim = "" Then
                MessageBox.Show("请输入代码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtNumber.Focus()
                Exit Sub
            End If

            If txtName.Text.Trim = "" Then
                MessageBox.Show("请输入名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtName.Focus()
                Exit Sub
            End If

            Dim strSQL As String
            ' A row counts as a duplicate only when both FNumber and UserName match; for example,
            ' the same code with a different name passes this check.
            strSQL = "select * from S_Payee where FNumber='" & CheckSQL(txtNumber.Text.Trim) & "' And UserName='" & CheckSQL(txtName.Text.Trim) & "'"
            ' Excludes the row being edited, so saving it unchanged does not match itself as a
            ' duplicate.
            If ptype = "update" Then
                strSQL = strSQL & " And ID<>" & selectID
            End If
            Dim ds As DataSet
            ds = SelectRecord(strSQL)
            ' A null result from SelectRecord ends the save silently, leaving the dialog open.
            If IsNothing(ds) Then Exit Sub

            If ds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("存在相同的客户信息。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            ' In any mode other than "add" or "update", no write happens, but the owner is still
            ' reloaded and the dialog still closes.
            If ptype = "add" Then
                strSQL = "insert into S_Payee(FNumber,LinkMan,FTel,FDec,UserName,UserAccount,UserAddress,UserBank,Province,City,District) values ('" & CheckSQL(txtNumber.Text.Trim) & "','" & CheckSQL(txtlinkman.Text.Trim) & "','" & CheckSQL(txtTel.Text.Trim) & "','" & CheckSQL(txtDec.Text.Trim) & "','" & CheckSQL(txtName.Text.Trim) & "','" & CheckSQL(txtAccount.Text.Trim) & "','" & CheckSQL(txtAddress.Text.Trim) & "','" & CheckSQL(txtBank.Text.Trim) & "','" & CheckSQL(txtProvince.Text.Trim) & "','" & CheckSQL(txtCity.Text.Trim) & "','" & CheckSQL(txtDistrict.Text.Trim) & "')"
                If Not ExecuteQuerys(strSQL) Then
                    MessageBox.Show("添加客户信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Fun.Save_Logs(Fun.LogMsgType.BaseAddPayee, Fun.eStatusType.Failure)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.BaseAddPayee, Fun.eStatusType.Success)
                End If
            ElseIf ptype = "update" Then
                ' The WHERE clause uses selectID, so only the row passed to the constructor is
                ' changed.
                strSQL = "update S_Payee set FNumber='" & CheckSQL(txtNumber.Text.Trim) & "',LinkMan='" & CheckSQL(txtlinkman.Text.Trim) & "',FTel='" & CheckSQL(txtTel.Text.Trim) & "',FDec='" & CheckSQL(txtDec.Text.Trim) & "',UserName='" & CheckSQL(txtName.Text.Trim) & "',UserAccount='" & CheckSQL(txtAccount.Text.Trim) & "',UserAddress='" & CheckSQL(txtAddress.Text.Trim) & "',UserBank='" & CheckSQL(txtBank.Text.Trim) & "',Province='" & CheckSQL(txtProvince.Text.Trim) & "',City='" & CheckSQL(txtCity.Text.Trim) & "',District='" & CheckSQL(txtDistrict.Text.Trim) & "' where ID=" & selectID & ""
                If Not ExecuteQuerys(strSQL) = True Then
                    MessageBox.Show("修改客户信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Fun.Save_Logs(Fun.LogMsgType.BaseModePayee, Fun.eStatusType.Failure)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.BaseModePayee, Fun.eStatusType.Success)
                End If
            End If

            ' Reached after either a success or a failure of the write, so the owner's list
            ' reloads in both cases.
            If pPayee IsNot Nothing Then
                pPayee.LoadSubItemsInfo("S_Payee")
            End If

            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74004")
            ' The failure is logged as a modify in update mode, and as an add in every other mode.
            Fun.Save_Logs(If(ptype = "update", Fun.LogMsgType.BaseModePayee, Fun.LogMsgType.BaseAddPayee), Fun.eStatusType.Failure)
        End Try

    End Sub
#End Region

    ''' <summary>
    ''' Valid type values are "add" and "update"; tID is needed only for "update".
    ''' </summary>
    Public Sub New(ByVal type As String, Optional ByVal tID As Integer = 0)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        ptype = type
        selectID = tID
        Me.Icon = CommonClass.ModCommon.GetIcon()
    End Sub
#Region "窗体加载事件"
    Private Sub FrmNewPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            If ptype = "update" Then
                ' Without an owner there is no grid to copy from, so the fields stay blank.
                If pPayee Is Nothing Then Exit Sub

                Me.Text = "客户 - 修改"
                ' Only the first selected row is used; if no row is selected, the fields stay
                ' empty.
                For i As Integer = 0 To pPayee.dgvInfo.Rows.Count - 1

                    If pPayee.dgvInfo.Rows(i).Selected = True Then

                        ' Cells 1 to 11 map in order to code, name, account, bank, contact, phone,
                        ' province, city, district, address and description; cell 0 is not read
                        ' here.
                        txtNumber.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(1).Value)
                        txtName.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(2).Value)
                        txtAccount.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(3).Value)
                        txtBank.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(4).Value)
                        txtlinkman.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(5).Value)
                        txtTel.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(6).Value)
                        txtProvince.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(7).Value)
                        txtCity.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(8).Value)
                        txtDistrict.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(9).Value)
                        txtAddress.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(10).Value)
                        txtDec.Text = Fun.Nes(pPayee.dgvInfo.Rows(i).Cells(11).Value)
                        Exit For
                    End If
                Next
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "74005")
        End Try
    End Sub
#End Region

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
