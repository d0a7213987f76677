' Lets the user map fields of the current note's template onto fields of a related note's
' template, then saves that mapping and the link between the two notes. On load, LoadFieldMap
' fills the grid with source field names and fills the FieldTo drop-down with target field names.
' It switches the shared template connection from the current note's database to the related
' note's database along the way. setDefault then preselects targets from saved mappings.
' btnOK_Click rewrites the mapping rows and the S_BillRelate link in one batch.
Imports System.Windows.Forms
Imports CommonClass.ModCommon
Public Class FrmRelateBridgeMap
    ''' <summary>
    ''' Id of the related note whose template supplies the target fields; set only by the
    ''' constructor.
    ''' </summary>
    Private mRelateNoteID As String = ""
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    ''' <summary>
    ''' Source field rows of the current note's template; btnOK_Click refuses to save while this is
    ''' Nothing or empty.
    ''' </summary>
    Private _tdt As DataTable
    ''' <summary>
    ''' Target field rows of the related note's template; setDefault rebuilds the FieldTo items from
    ''' it.
    ''' </summary>
    Private _rdt As DataTable
    ''' <summary>
    ''' Steps must stay in this order: the current note's template must be open before the first
    ''' query, and the related note's template only after it, because both queries go through the
    ''' same template connection.
    ''' </summary>
    Private Sub LoadFieldMap()
        Try
            getConnTemplate()
            '源字段
            _tdt = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID='" + SqlText(Fun.NoteID) + "' And FType in('DropDown','Edit','Date','Currency','Split')", ConnType.Template).Tables(0)
            If _tdt Is Nothing Then Exit Sub
            If _tdt.Rows.Count = 0 Then Exit Sub
            Dim dt = New DataTable
            Dim drows As DataRow
            dt.Columns.Add("源表字段")
            For i As Integer = 0 To _tdt.Rows.Count - 1
                drows = dt.NewRow
                drows("源表字段") = Fun.Nes(_tdt.Rows(i)("FName"))
                dt.Rows.Add(drows)
            Next
            dgFieldMap.DataSource = dt
            '目的字段
            getConnTemplate(mRelateNoteID)
            ' This runs against the related note's template, opened by the call just above; if no
            ' link row was found, the current note's template is still open and gets queried
            ' instead.
            _rdt = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID='" + SqlText(mRelateNoteID) + "' And FType in('DropDown','Edit','Date','Currency','Split')", ConnType.Template).Tables(0)
            If _rdt Is Nothing Then Exit Sub
            If _rdt.Rows.Count = 0 Then Exit Sub
            For i As Integer = 0 To _tdt.Rows.Count - 1
                FieldTo.Items.Clear()
                FieldTo.Items.Add("")
                For j As Integer = 0 To _rdt.Rows.Count - 1
                    FieldTo.Items.Add(Fun.Nes(_rdt.Rows(j)("FName")))
                Next
            Next
            ' The grid's column index 1 is read as the source field when saving, so it is locked
            ' and unsortable; only the drop-down column is edited.
            If dgFieldMap.ColumnCount > 1 Then
                dgFieldMap.Columns(1).Width = 160
                dgFieldMap.Columns(1).ReadOnly = True
                dgFieldMap.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            '载入MAP数据出错。
            MsgShow(ex, "97001")
        End Try
    End Sub
    ''' <summary>
    ''' An empty id means the current note. The id is resolved through S_NoteLink to a database file
    ''' path, with its "MainPath\" prefix replaced by the data path. Any open template connections
    ''' are closed before the new one is opened.
    ''' </summary>
    Private Sub getConnTemplate(Optional ByVal _NoteID As String = "")
        Try
            If _NoteID = "" Then _NoteID = Fun.NoteID
            Dim ds = SelectRecord("select FGuid,FFileName,FCaption from S_NoteLink where FGuid='" + SqlText(_NoteID) + "'", ConnType.DATA, True)
            If ds Is Nothing Then Exit Sub
            Dim strpath = ""
            If ds.Tables(0).Rows.Count > 0 Then
                strpath = Fun.Nes(ds.Tables(0).Rows(0)("FFileName"))
                strpath = Replace(strpath, "MainPath\", Fun._dbPath())
                CloseTempConnections()
                OpenConnections(strpath, ConnType.Template)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Needs LoadFieldMap to have run first, since it uses _rdt and the grid's bound table.
    ''' </summary>
    Private Sub setDefault()
        Try
            If _rdt Is Nothing Then Exit Sub
            FieldTo.Items.Clear()
            FieldTo.Items.Add("")
            For j As Integer = 0 To _rdt.Rows.Count - 1
                FieldTo.Items.Add(Fun.Nes(_rdt.Rows(j)("FName")))
            Next
            Dim ds = SelectRecord("select * from S_RelateBridge_Mapping Where FNoteID='" + SqlText(Fun.NoteID) + "'", ConnType.DATA, True)
            If ds Is Nothing Then Exit Sub
            Dim dt = ds.Tables(0)
            Dim dts As DataTable
            Dim MainFields = ""
            Dim MasterFields = ""
            dts = CType(dgFieldMap.DataSource, DataTable)
            If dts Is Nothing Then Exit Sub
            MainFields = ""
            MasterFields = ""
            ' A saved mapping table with any rows means only matched sources get a target, and
            ' unmatched ones stay blank. An empty table makes each target default to the same
            ' name. Example: with no saved rows, source 金额 gets target 金额; with a saved row
            ' 金额→总金额, it gets 总金额.
            For i = 0 To dts.Rows.Count - 1
                MainFields = Fun.Nes(dts.Rows(i)("源表字段"))
                If dt.Rows.Count > 0 Then
                    For j = 0 To dt.Rows.Count - 1
                        If Fun.Nes(dt.Rows(j)("FInnerFieldName")) = MainFields Then
                            MasterFields = Fun.Nes(dt.Rows(j)("FOuterFieldName"))
                            If MasterFields <> "" Then dgFieldMap.Rows(i).Cells(0).Value = MasterFields
                        End If
                    Next
                Else
                    dgFieldMap.Rows(i).Cells(0).Value = MainFields
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Having a handler at all keeps the grid from showing its default error dialog, for example
    ''' when a default target name is not among the drop-down items.
    ''' </summary>
    Private Sub dgFieldMap_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgFieldMap.DataError

        Try
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try

    End Sub
    Public Sub New(ByVal _RelateNoteID As String)
        InitializeComponent()
        mRelateNoteID = _RelateNoteID
    End Sub

    Private _NoteName As String = ""
    Public Property NoteName() As String
        Get
            Return _NoteName
        End Get
        Set(ByVal value As String)
            _NoteName = value
        End Set
    End Property

    Private Sub FrmRelateBridgeMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Me.Cursor = Windows.Forms.Cursors.WaitCursor
        Me.Text = "关联单据模板" + "--" + _NoteName
        LoadFieldMap()
        setDefault()
        Me.Cursor = Windows.Forms.Cursors.Default
    End Sub
    ''' <summary>
    ''' Concatenates every target cell, with Nothing adding nothing, so it passes if at least one
    ''' row has a target chosen. Example: targets "", "", "单价" give "单价" and pass.
    ''' </summary>
    Private Function CheckFiledMap() As Boolean
        Try
            If dgFieldMap.RowCount <= 0 Then Return False
            Dim FieldStr As String = ""
            For i As Integer = 0 To dgFieldMap.RowCount - 1
                FieldStr = FieldStr & dgFieldMap.Rows(i).Cells(0).Value
            Next
            If FieldStr = "" Then Return False
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal; for example, a'b
    ''' becomes a''b.
    ''' </summary>
    Private Function SqlText(ByVal value As Object) As String
        Return Replace(Fun.Nes(value), "'", "''")
    End Function
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If _tdt Is Nothing Then Exit Sub
            If _tdt.Rows.Count <= 0 Then Exit Sub
            If Not CheckFiledMap() Then
                MessageBox.Show("请选择目的表字段。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Me.Cursor = Windows.Forms.Cursors.WaitCursor
            ' The batch holds one delete, one insert per grid row (blank targets included), and
            ' one S_BillRelate update or insert. It is passed to ExecuteNonQuerys as a single
            ' collection.
            Dim sqls As Collection = New Collection
            sqls.Add("delete from S_RelateBridge_Mapping Where FNoteID='" + SqlText(Fun.NoteID) + "'") '删除原关联设置

            For i As Integer = 0 To dgFieldMap.RowCount - 1
                sqls.Add("insert into S_RelateBridge_Mapping (FNoteID,FInnerFieldName,FOuterFieldName) values ('" + SqlText(Fun.NoteID) + "','" + SqlText(dgFieldMap.Rows(i).Cells(1).Value) + "','" + SqlText(dgFieldMap.Rows(i).Cells(0).Value) + "')")
            Next
            '关联单据
            Dim ds = SelectRecord("Select * From S_BillRelate Where FNoteID='" + SqlText(Fun.NoteID) + "'").Tables(0)
            If ds Is Nothing Then Exit Sub
            ' An existing S_BillRelate row for this note is repointed to the related note rather
            ' than duplicated.
            If ds.Rows.Count > 0 Then
                sqls.Add("Update S_BillRelate set FChildNoteID='" + SqlText(mRelateNoteID) + "' where FNoteID='" + SqlText(Fun.NoteID) + "'")
            Else
                sqls.Add("Insert into S_BillRelate(FNoteID,FChildNoteID) values('" + SqlText(Fun.NoteID) + "','" + SqlText(mRelateNoteID) + "')")
            End If
            If sqls.Count = 0 Then Me.Cursor = Windows.Forms.Cursors.Default : Exit Sub
            ' A result above -1 counts as success; setting DialogResult to OK closes the dialog
            ' for the caller.
            If ExecuteNonQuerys(sqls, oOlecon) > -1 Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            Else
                MessageBox.Show("关联单据出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            Me.Cursor = Windows.Forms.Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Windows.Forms.Cursors.Default
            '关联单据出错。
            MsgShow(ex, "97002", "关联单据出错。")
        End Try
    End Sub
    Private Sub dgFieldMap_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFieldMap.CellClick
        Try

            ' Opens the drop-down list on the first click of an editable combo cell instead of
            ' needing a second click. BeginEdit has to come first, so that the editing control
            ' exists.
            If (e.ColumnIndex >= 0 AndAlso e.RowIndex >= 0 AndAlso _
              dgFieldMap.Item(e.ColumnIndex, e.RowIndex) IsNot Nothing AndAlso _
              dgFieldMap.Item(e.ColumnIndex, e.RowIndex).ReadOnly = False) Then
                Dim cboColumn As DataGridViewComboBoxColumn = TryCast(dgFieldMap.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
                If (cboColumn IsNot Nothing) Then
                    dgFieldMap.BeginEdit(False)
                    Dim comboBoxEditingControl As DataGridViewComboBoxEditingControl = TryCast(dgFieldMap.EditingControl, DataGridViewComboBoxEditingControl)
                    If (comboBoxEditingControl IsNot Nothing) Then
                        comboBoxEditingControl.DroppedDown = True
                    End If

                End If
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
