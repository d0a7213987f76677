' A dialog that either adds a display name to the property grid of the owning FrmBasicDefType or
' renames the grid row under its current cell. Names are stored in FieldShowName of S_BaseFiled.
' Adding fills the first field of the selected tree node's class that has no display name yet.
' Renaming updates the record whose ID is in column 2 of the current row. After a successful write
' the owner's grid is reloaded from the selected node.
Imports CommonClass.ModCommon
Imports EvnoVan.NControls.IO.InOutPut

Public Class FrmBasicDefAdd

    Private mfrmBDef As FrmBasicDefType
    ''' <summary>
    ''' The value "update" selects rename mode. Any other value, including the default "add",
    ''' selects add mode.
    ''' </summary>
    Private mstrAct As String = ""

    Private Sub FrmBasicDefAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Errors here are suppressed, so a missing current cell leaves the fields at their
        ' designer defaults.
        On Error Resume Next
        If mstrAct = "update" Then
            Me.Text = "属性 - 修改"
            If mfrmBDef Is Nothing Then Exit Sub
            txtName.Text = mfrmBDef.dgvType.Rows(mfrmBDef.dgvType.CurrentCell.RowIndex).Cells(1).Value
            txtName.Enabled = True
            btnOk.Enabled = True
            ' The row named "代码" cannot be edited, so both the text box and OK are disabled for
            ' it.
            If txtName.Text.Trim = "代码" Then
                txtName.Enabled = False
                btnOk.Enabled = False
            End If
        End If
    End Sub

    Public Sub New(ByRef _frmBDef As FrmBasicDefType, Optional ByRef _action As String = "add")

        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        mfrmBDef = _frmBDef
        mstrAct = _action
        Me.Icon = CommonClass.ModCommon.GetIcon
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If txtName.Text.Trim = "" Then
                MessageBox.Show("请输入名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If
            If CommonClass.ModCommon.CheckSpecialChar(txtName.Text.Trim) = False Then
                txtName.SelectAll()
                txtName.Focus()
                Exit Sub
            End If
            If IsNumeric(txtName.Text.Trim) = True Then
                MessageBox.Show("名称不能输入数字。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtName.Focus()
                Exit Sub
            End If

            Dim i As Integer
            ' Column 1 of every row is compared, including the row being renamed, so resubmitting
            ' a row's current name is reported as a duplicate.
            For i = 0 To mfrmBDef.dgvType.Rows.Count - 1
                If txtName.Text.Trim = mfrmBDef.dgvType.Rows(i).Cells(1).Value Then
                    MessageBox.Show("已存在相同的属性名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            Next
            If mfrmBDef Is Nothing Then Exit Sub
            If mstrAct = "update" Then
                ' 修改
                If ExecuteQuerys("Update S_BaseFiled set FieldShowName='" & txtName.Text.Trim.Replace("'", "''") & "' where ID=" & _
                                 vNes(mfrmBDef.dgvType.Rows(mfrmBDef.dgvType.CurrentCell.RowIndex).Cells(2).Value), ConnType.DATA, True) = False Then Exit Sub
            Else
                ' 增加
                Dim dgr As New DataGridViewRow

                dgr.CreateCells(mfrmBDef.dgvType)
                dgr.Cells(1).Value = txtName.Text.Trim

                Dim lclassid As Integer
                lclassid = getLevelClassID(mfrmBDef.tvType.SelectedNode.Tag)
                ' A class ID of zero means no class could be resolved, so nothing is written.
                If lclassid = 0 Then Exit Sub
                Dim rs As DataSet
                ' This picks one field of the class whose display name is null or empty. If no
                ' such field exists, the method exits without a message.
                rs = SelectRecord("Select top 1 FieldName from S_BaseFiled where iif(isnull(FieldShowName),'',FieldShowName)='' And ClassID=" & lclassid, ConnType.DATA, True)
                If rs Is Nothing Then Exit Sub
                If rs.Tables(0).Rows.Count <= 0 Then Exit Sub
                If ExecuteQuerys("Update S_BaseFiled set FieldShowName='" & txtName.Text.Trim.Replace("'", "''") & "' where FieldName='" & Nes(rs.Tables(0).Rows(0).Item("FieldName")) & _
                                "' And ClassID=" & lclassid, ConnType.DATA, True) = False Then Exit Sub
                mfrmBDef.dgvType.Rows.Add(dgr)
            End If
            ' Reloading rebuilds the grid from the database for the selected node.
            mfrmBDef.LoaddgvFileds(mfrmBDef.tvType.SelectedNode.Tag)
            Me.Close()
        Catch ex As Exception
            ' The full exception is logged before it is shown under code 070001.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "070001", "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
