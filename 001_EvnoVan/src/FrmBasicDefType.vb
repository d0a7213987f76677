' Lets the user maintain user-defined item categories: a tree lists the named categories from
' S_LevelClass, and a grid lists the labelled fields in S_BaseFiled for the selected category.
' Categories are not created as new rows; adding one claims the lowest ClassID whose name is
' empty, and deleting one blanks its name and field labels and empties its data table so the slot
' can be reused. The Add, Update and Delete toolbar buttons act on the tree or the grid, depending
' on which control has focus. LoaddgvFileds stores the selected table name and class ID in shared
' fields, which the delete paths then reuse. On closing, the form refreshes the FrmBasicDef form
' it was given, if one was set.
Imports CommonClass.ModCommon

Public Class FrmBasicDefType
    ''' <summary>
    ''' Table name of the category last loaded into the grid; it stays empty while the root node is
    ''' selected, and tree deletion requires it to be set.
    ''' </summary>
    Dim _mTName As String = ""
    ''' <summary>
    ''' ClassID matching _mTName; 0 means the lookup failed, and loading stops when it is 0.
    ''' </summary>
    Dim _mClsID As Integer = 0
    ''' <summary>
    ''' Form to refresh when this one closes; it may be left as Nothing.
    ''' </summary>
    Dim _mFrmBItem As FrmBasicDef = Nothing
    Public Property FFrmBItem() As FrmBasicDef
        Get
            Return _mFrmBItem
        End Get
        Set(ByVal value As FrmBasicDef)
            _mFrmBItem = value
        End Set
    End Property
    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub
    Private Sub FrmBasicDefType_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Refreshes the owning form so its data reflects any categories that were added, renamed
        ' or deleted here.
        If _mFrmBItem Is Nothing = False Then _mFrmBItem.LoadAllInfo()
    End Sub
    Private Sub FrmBasicDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadAllInfo()
    End Sub
    ''' <summary>
    ''' Rebuilds the tree from scratch under one root node and then resets the grid to the root's
    ''' empty state.
    ''' </summary>
    Private Sub LoadAllInfo()
        Try
            tvType.Nodes.Clear()
            ' The root has an empty Tag, and the update, delete and grid-loading code uses that to
            ' tell it apart from real categories.
            Dim tvNote As New TreeNode("自定义项目")
            tvNote.Tag = ""
            tvType.Nodes.Add(tvNote)
            ' Only rows with IsDef=1 and a name that is neither null nor empty are listed, so
            ' unused slots stay hidden; the iif/isnull form is Access SQL.
            Dim SQLDatable As DataTable = CommonClass.ModCommon.SelectRecord("select ClassID,ClassName,TableName from S_LevelClass Where iif(isnull(ClassName),'',ClassName)<>'' And IsDef=1 Order By ClassID DESC").Tables(0)
            If SQLDatable Is Nothing = True Then Exit Sub
            For j As Integer = 0 To SQLDatable.Rows.Count - 1
                Dim FrmNode As New TreeNode
                FrmNode.Text = EvnoVan.Fun.Nes(SQLDatable.Rows(j).Item("ClassName"))
                ' The Tag holds the category's data table name, which the grid load and the delete
                ' queries use as the key.
                FrmNode.Tag = EvnoVan.Fun.Nes(SQLDatable.Rows(j).Item("TableName"))
                tvNote.Nodes.Add(FrmNode)
            Next
            tvType.ExpandAll()
            ' Setting the selection may raise AfterSelect, which calls LoaddgvFileds with the
            ' root's empty Tag.
            tvType.SelectedNode = tvNote
            Call LoaddgvFileds()
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "ITM0001")
        End Try
    End Sub
    ''' <summary>
    ''' Fills the grid with the labelled fields of the table _tname; an empty name clears the grid,
    ''' disables Update and Delete, and resets the title.
    ''' </summary>
    Sub LoaddgvFileds(Optional ByRef _tname As String = "")
        Try
            dgvType.Rows.Clear()
            tsUpdate.Enabled = True : tsDelete.Enabled = True
            If _tname = "" Then
                tsUpdate.Enabled = False : tsDelete.Enabled = False
                Me.Text = "自定义项目"
                Exit Sub
            End If
            Dim SQLDatable As DataTable = Nothing
            _mTName = _tname
            ' Turns the table name into a ClassID; 0 leaves the grid empty.
            _mClsID = EvnoVan.Fun.getLevelClassID(_tname)
            If _mClsID = 0 Then Exit Sub
            ' Fields whose FieldShowName is empty count as deleted and are skipped; ordering by
            ' FieldID keeps the code and name fields first.
            SQLDatable = CommonClass.ModCommon.SelectRecord("Select * from S_BaseFiled where ClassID=" & _mClsID & " And iif(isnull(FieldShowName),'',FieldShowName)<>'' Order By FieldID").Tables(0)
            If SQLDatable Is Nothing Then Exit Sub
            If SQLDatable.Rows.Count = 0 Then Exit Sub
            For j As Integer = 0 To SQLDatable.Rows.Count - 1
                Dim Tmp_Row As New DataGridViewRow
                Tmp_Row.CreateCells(dgvType)
                ' Column 0 shows the key flag as the text "True"/"False", column 1 shows the
                ' display name, and column 2 holds the row ID in a hidden column.
                If EvnoVan.Fun.vNes(SQLDatable.Rows(j).Item("IsKey")) = 1 Then
                    '主键
                    Tmp_Row.Cells(0).Value = "True"
                Else
                    Tmp_Row.Cells(0).Value = "False"
                End If
                Tmp_Row.Cells(1).Value = EvnoVan.Fun.Nes(SQLDatable.Rows(j).Item("FieldShowName"))
                Tmp_Row.Cells(2).Value = EvnoVan.Fun.vNes(SQLDatable.Rows(j).Item("ID"))
                dgvType.Rows.Add(Tmp_Row)
            Next
            ' The first two rows are the code and name fields labelled when a category is added,
            ' so they are locked; the delete paths also skip them.
            dgvType.Rows(0).ReadOnly = True
            dgvType.Rows(1).ReadOnly = True

            dgvType.Columns.Item(2).Visible = False

            Me.Text = "自定义项目 - " & tvType.SelectedNode.Text
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "087008")
        End Try
    End Sub
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Icon = GetIcon()
    End Sub
    '增加
    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        ' The action depends on focus: with the tree focused it creates a category, and with the
        ' grid focused it opens the field editor in "add" mode.
        Try
            If tvType.Focused = True Then
                '添加类别
                Dim _clsName As String = "" : Dim _seData As String = ""
                Dim FrmInput As New FrmInputBox
                FrmInput.Text = "增加项目名称"
                FrmInput.lblShowText.Text = "项目名称："
                If FrmInput.ShowDialog() = Windows.Forms.DialogResult.OK Then _clsName = FrmInput.txtInput.Text.Trim()
                FrmInput.Dispose()
                If _clsName = "" Then Exit Sub
                ' Returns 0 when no unnamed slot is left, so no further category can be added.
                Dim MaxClass As Integer = getMaxClassID()
                If MaxClass = 0 Then Exit Sub
                ' A name already used by any S_LevelClass row is rejected, not only names among
                ' listed categories.
                If CheckClsName(_clsName) Then
                    MessageBox.Show("存在相同的项目名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                ' All three updates go through one ExecuteNonQuerys call: naming the slot and
                ' labelling its FItem0/FItem1 fields makes the category and its first two grid
                ' rows appear.
                Dim sSqls As New Collection
                sSqls.Add("Update S_LevelClass set ClassName='" & Replace(_clsName, "'", "''") & "' where ClassID=" & MaxClass)
                sSqls.Add("Update S_BaseFiled set FieldShowName='代码' where FieldName='FItem0' And ClassID=" & MaxClass)
                sSqls.Add("Update S_BaseFiled set FieldShowName='名称' where FieldName='FItem1' And ClassID=" & MaxClass)

                ' A return above -1 counts as success; on failure the tree is not reloaded.
                If CommonClass.ModCommon.ExecuteNonQuerys(sSqls, CommonClass.ModCommon.oOlecon) > -1 Then
                    Call LoadAllInfo()
                End If
            ElseIf dgvType.Focused = True Then
                ' An empty grid means no category is selected, so no field dialog is opened.
                If dgvType.Rows.Count <= 0 Then Exit Sub
                Dim _itemsAdd As New FrmBasicDefAdd(Me, "add")
                _itemsAdd.ShowDialog()
                _itemsAdd.Dispose()
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "087001")
        End Try
    End Sub
    ''' <summary>
    ''' Despite the name, it returns the lowest free slot: for example, with ClassIDs 5, 6 and 7 all
    ''' unnamed, the ascending order and top 1 give 5. It returns 0 when there is none or on error.
    ''' </summary>
    Private Function getMaxClassID() As Integer
        Try
            Dim SQLDatable As DataTable = CommonClass.ModCommon.SelectRecord("select top 1 ClassID from S_LevelClass Where iif(isnull(ClassName),'',ClassName)='' Order By ClassID").Tables(0)
            If SQLDatable Is Nothing = True Then Return 0
            If SQLDatable.Rows.Count > 0 Then
                Return Fun.vNes(SQLDatable.Rows(0).Item("ClassID"))
            Else
                Return 0
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Return 0
        End Try
    End Function
    ''' <summary>
    ''' Returns True if any row already has this name; on error it logs and returns False, which
    ''' lets the caller continue.
    ''' </summary>
    Private Function CheckClsName(ByRef _ClsName As String) As Boolean
        Try
            Dim SQLDatable As DataTable = CommonClass.ModCommon.SelectRecord("select top 1 * from S_LevelClass where ClassName='" & Replace(_ClsName, "'", "''") & "'").Tables(0)
            If SQLDatable Is Nothing = True Then Return False
            If SQLDatable.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Return False
        End Try
    End Function
    '修改
    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click
        Try
            If tvType.Focused = True Then
                If tvType.SelectedNode Is Nothing Then Exit Sub
                ' The root node (empty Tag) cannot be renamed.
                If tvType.SelectedNode.Tag = "" Then Exit Sub
                Dim _clsName As String = ""

                Dim FrmInput As New FrmInputBox
                FrmInput.Text = "修改项目名称"
                FrmInput.lblShowText.Text = "项目名称："
                FrmInput.DefaultValue() = tvType.SelectedNode.Text
                If FrmInput.ShowDialog() = Windows.Forms.DialogResult.OK Then _clsName = FrmInput.txtInput.Text.Trim()
                FrmInput.Dispose()
                If _clsName = "" Then Exit Sub
                ' The current name also matches its own row, so submitting it unchanged shows the
                ' duplicate message.
                If CheckClsName(_clsName) Then
                    MessageBox.Show("存在相同的项目名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
                End If
                ' The row is found by table name, taken from the node's Tag, not by ClassID.
                If CommonClass.ModCommon.ExecuteQuerys("Update S_LevelClass set ClassName='" & Replace(_clsName, "'", "''") & "' where TableName='" & tvType.SelectedNode.Tag & "'") = True Then
                    Call LoadAllInfo()
                End If
            ElseIf dgvType.Focused = True Then
                If dgvType.Rows.Count <= 0 Then Exit Sub
                ' The field dialog gets this form and the "update" mode string.
                Dim _itemsAdd As New FrmBasicDefAdd(Me, "update")
                _itemsAdd.ShowDialog()
                _itemsAdd.Dispose()
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "087006")
        End Try
    End Sub
    '删除
    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Try
            If tvType.Focused = True Then

                If tvType.SelectedNode Is Nothing Then Exit Sub
                ' Both checks are needed: the root cannot be deleted, and a category must have
                ' been loaded into the grid.
                If tvType.SelectedNode.Tag = "" Then Exit Sub
                If _mTName = "" Then Exit Sub
                ' A category whose data table holds any row is refused; only empty categories are
                ' released.
                Dim SQLDatable As DataTable = CommonClass.ModCommon.SelectRecord("Select top 1 * from " & tvType.SelectedNode.Tag).Tables(0)
                If SQLDatable Is Nothing Then Exit Sub
                If SQLDatable.Rows.Count > 0 Then
                    MessageBox.Show("在该项目下有数据，不能删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
                End If

                ' Reads the ClassID again from the node's own Tag, overwriting the value saved by
                ' the last grid load.
                _mClsID = EvnoVan.Fun.getLevelClassID(tvType.SelectedNode.Tag)
                If _mClsID = 0 Then Exit Sub

                If MessageBox.Show("是否删除""" & tvType.SelectedNode.Text & """吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then

                    ' Deleting releases the slot instead of dropping it: the blank ClassName lets
                    ' getMaxClassID reuse it, and the blank field labels hide its fields.
                    Dim sList As New Collection
                    sList.Add("Update S_LevelClass set ClassName='' where TableName='" & tvType.SelectedNode.Tag & "'")
                    sList.Add("Update S_BaseFiled set FieldShowName='' where ClassID=" & _mClsID)
                    sList.Add("Delete from " & _mTName)
                    If ExecuteNonQuerys(sList, CommonClass.ModCommon.oOlecon) > -1 Then
                        Call LoadAllInfo()
                    End If
                    Exit Sub
                End If
            ElseIf dgvType.Focused = True Then
                If dgvType.Rows.Count <= 0 Then Exit Sub
                ' Rows 0 and 1 (the code and name fields) cannot be deleted.
                If dgvType.CurrentCell.RowIndex <= 1 Then Exit Sub
                Dim _PropName As String = CStr(dgvType.Rows(dgvType.CurrentCell.RowIndex).Cells(1).Value)
                ' The grid stores only the display name, so the real FieldName is looked up by
                ' that label within the current class.
                Dim FieldsDataTable As DataTable = CommonClass.ModCommon.SelectRecord("Select * from S_BaseFiled where FieldShowName='" & Replace(_PropName, "'", "''") & "' and ClassID=" & _mClsID).Tables(0)
                If FieldsDataTable Is Nothing Then Exit Sub
                If FieldsDataTable.Rows.Count <= 0 Then
                    MessageBox.Show("请先保存属性 [" & _PropName & "]", "信息提示", MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    Exit Sub
                End If
                Dim _FieldName As String = Fun.Nes(FieldsDataTable.Rows(0).Item("Fieldname"))
                If _PropName = "" Or _FieldName = "" Then Exit Sub

                If MessageBox.Show("是否删除""" & _PropName & """吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    ' Deleting a field only blanks its label, so the load query's filter hides it
                    ' and the column stays in the table.
                    If CommonClass.ModCommon.ExecuteQuerys("Update S_BaseFiled set FieldShowName='' where Fieldname='" & _FieldName & "' And ClassID=" & _mClsID) = True Then
                        Call LoaddgvFileds(_mTName)
                    End If
                End If
            End If
        Catch ex As Exception
            Call CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            Call MsgShow(ex, "087007")
        End Try
    End Sub

    Private Sub tvType_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvType.AfterSelect
        Dim tmpNode As TreeNode = e.Node
        ' Each selection reloads the grid; the root's empty Tag clears it.
        Call LoaddgvFileds(tmpNode.Tag)
    End Sub

    Private Sub dgvType_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvType.CellClick
        Try
            If dgvType.Focused = True Then
                tsDelete.Enabled = False
                ' With the grid focused, Delete stays enabled only for rows past the first two,
                ' matching the check in tsDelete_Click.
                If e.RowIndex > 1 Then tsDelete.Enabled = True : Exit Sub
            ElseIf tvType.Focused Then
                tsDelete.Enabled = True
            End If
        Catch ex As Exception

        End Try
    End Sub
End Class
