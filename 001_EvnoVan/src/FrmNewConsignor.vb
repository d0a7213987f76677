Imports System.Windows.Forms
Imports CommonClass

Public Class FrmNewConsignor

    Private ptype As String
    Private pConsignor As FrmConsignor
    ''' <summary>
    ''' Set by the constructor, "add" or "update", it decides which SQL statement btnOK_Click runs
    ''' and whether the load handler fills the boxes; with any other value no write happens, but the
    ''' owner list still refreshes and the form closes.
    ''' </summary>
    Private selectID As Integer
    ''' <summary>
    ''' The property is typed Object, but the setter uses DirectCast, so assigning anything other
    ''' than a FrmConsignor or Nothing throws. Nothing makes the load handler skip prefilling and
    ''' makes the save skip the list refresh.
    ''' </summary>
    Public Property frmNpayee As Object
        Get
            Return pConsignor
        End Get
        Set(ByVal value As Object)
            pConsignor = DirectCast(value, FrmConsignor)
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks that a name is present, rejects an exact duplicate, then inserts or updates according
    ''' to ptype, logs the outcome and closes; any early Return leaves the form open for correction.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            If txtName.Text.Trim() = "" Then
                MessageBox.Show("请输入寄件人。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtName.Focus()
                Return
            End If

            ' A row counts as a duplicate only if all eight trimmed fields match, so changing any
            ' single field, even the district, lets the save go ahead.
            Dim mDataSet As DataSet = SelectRecord("select * from S_Consignor where UserName='" & CheckSQL(txtName.Text.Trim()) & "' And UserMoblie='" & CheckSQL(txtMoblie.Text.Trim()) & "' And UserTel='" & CheckSQL(txtTel.Text.Trim()) & "' And UserAddress='" & CheckSQL(txtAddress.Text.Trim()) & "' And UserCompany='" & CheckSQL(txtCompany.Text.Trim()) & "' And Province='" & CheckSQL(txtProvince.Text.Trim()) & "' And City='" & CheckSQL(txtCity.Text.Trim()) & "' And District='" & CheckSQL(txtDistrict.Text.Trim()) & "'", ConnType.DATA, True)

            ' When the query gives back Nothing, the method returns with no message and the form
            ' stays open.
            If mDataSet Is Nothing Then Return
            If Not mDataSet.Tables(0).Rows.Count <= 0 Then
                MessageBox.Show("存在相同的寄件人信息。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            If ptype = "add" Then

                ' A False result shows a warning, logs a failed add and returns, so the list is
                ' not refreshed.
                If Not ExecuteQuerys("insert into S_Consignor(UserName,UserMoblie,UserTel,UserAddress,UserCompany,Province,City,District) values ('" & CheckSQL(txtName.Text.Trim()) & "','" & CheckSQL(txtMoblie.Text.Trim()) & "','" & CheckSQL(txtTel.Text.Trim()) & "','" & CheckSQL(txtAddress.Text.Trim()) & "','" & CheckSQL(txtCompany.Text.Trim()) & "','" & CheckSQL(txtProvince.Text.Trim()) & "','" & CheckSQL(txtCity.Text.Trim()) & "','" & CheckSQL(txtDistrict.Text.Trim()) & "')", ConnType.DATA, False) Then
                    MessageBox.Show("添加寄件人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Save_Logs(LogMsgType.BaseAddConsignor, eStatusType.Failure)
                    Return
                End If
                Save_Logs(LogMsgType.BaseAddConsignor, eStatusType.Success)
            ElseIf ptype = "update" Then


                ' The row is chosen only by selectID, which is 0 when the caller passed no ID.
                If Not ExecuteQuerys("update S_Consignor set UserName='" & CheckSQL(txtName.Text.Trim()) & "',UserMoblie='" & CheckSQL(txtMoblie.Text.Trim()) & "',UserTel='" & CheckSQL(txtTel.Text.Trim()) & "',UserAddress='" & CheckSQL(txtAddress.Text.Trim()) & "',UserCompany='" & CheckSQL(txtCompany.Text.Trim()) & "',Province='" & CheckSQL(txtProvince.Text.Trim()) & "',City='" & CheckSQL(txtCity.Text.Trim().Trim()) & "',District='" & CheckSQL(txtDistrict.Text.Trim()) & "' where ID=" & selectID & "", ConnType.DATA, False) Then
                    MessageBox.Show("修改寄件人信息失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Save_Logs(LogMsgType.BaseModConsignor, eStatusType.Failure)
                    Return
                End If
                Save_Logs(LogMsgType.BaseModConsignor, eStatusType.Success)
            End If

            ' The owner reloads its list only after a write succeeds, so the new or changed row
            ' appears there.
            If (pConsignor IsNot Nothing) Then
                pConsignor.LoadConsignor()
            End If
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "77004", "", "")
            ' Only "update" is logged as a failed modification; any other ptype is logged as a
            ' failed add.
            If ptype = "update" Then
                Save_Logs(LogMsgType.BaseModConsignor, eStatusType.Failure)
            Else
                Save_Logs(LogMsgType.BaseAddConsignor, eStatusType.Failure)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Pass type "update" together with the record's tID; for "add" the ID is never read.
    ''' </summary>
    Public Sub New(ByVal type As String, Optional ByVal tID As Integer = 0)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.ptype = type
        Me.selectID = tID
    End Sub

    Private Sub FrmNewPayee_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Prefilling needs frmNpayee to be set before the form loads, because this handler
            ' reads the owner's grid.
            If ptype = "update" Then
                If pConsignor Is Nothing Then
                    Return
                End If
                ' Every row is scanned, so if several rows are selected, the last one's values are
                ' the ones left in the boxes. Cells 1 to 8 fill the text boxes, and cell 0 is
                ' never read.
                For i As Integer = 0 To pConsignor.dgvInfo.Rows.Count - 1
                    If pConsignor.dgvInfo.Rows(i).Selected Then
                        txtName.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(1).Value)
                        txtCompany.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(2).Value)
                        txtTel.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(3).Value)
                        txtMoblie.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(4).Value)
                        txtProvince.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(5).Value)
                        txtCity.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(6).Value)
                        txtDistrict.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(7).Value)
                        txtAddress.Text = Nes(Me.pConsignor.dgvInfo.Rows(i).Cells(8).Value)
                    End If
                Next
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "77005", "", "")
        End Try
    End Sub
End Class
