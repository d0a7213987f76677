' Provides a dialog for importing the selected records into note data according to a field map.
' The constructor stores a field table, an ADO recordset, a CurrencyManager over the source
' records and a template DataSet. On load, the field table is copied into the grid, and setDefault
' fills the FieldTo choices from the recordset's field names and presets column 0 from
' S_DataBridge_Mapping. When OK is clicked, the dialog inserts one S_Info row for each selected
' record. It then queues S_Data and S_BillManager inserts for every mapped field and runs them as
' one batch.
Imports System.Data.OracleClient
Imports CommonClass
Public Class DataBridgeDataInsert

    ''' <summary>
    ''' Field table shown in the grid. Column 1 holds the template field name, and column 0 receives
    ''' the chosen source field. Grid row i is later paired with row i of dsTemplate.Tables(0), so
    ''' both must list fields in the same order.
    ''' </summary>
    Private ddt As DataTable
    ''' <summary>
    ''' Only the field names of this recordset are used, to fill the FieldTo choices.
    ''' </summary>
    Private _rcADO As ADODB.Recordset
    ''' <summary>
    ''' Walks the source records. btnOK_Click moves its Position, which also moves the current row
    ''' of anything bound to it.
    ''' </summary>
    Private cmData As CurrencyManager
    Private drv As DataRowView
    Private dsTemplate As DataSet

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub LoadFieldMap()
        Try
            If Not ddt Is Nothing Then
                Dim ddv As DataView
                ddv = ddt.DefaultView
                ' ToTable gives the grid a copy, so edits in the grid never write back to ddt.
                dgFieldMapData.DataSource = ddv.ToTable
                dgFieldMapData.Columns(2).Visible = False
                dgFieldMapData.Columns(1).Width = 160
                dgFieldMapData.Columns(1).ReadOnly = True
                dgFieldMapData.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            End If
            Call setDefault()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "90001")
        End Try
    End Sub

    Private Sub setDefault()
        Try
            Dim s1 As String
            Dim s2 As String
            Dim dt As DataTable
            Dim i, j, count As Integer
            Dim dsMap As DataSet
            Dim dtMap As DataTable
            dt = dgFieldMapData.DataSource
            If dt Is Nothing Then
                Exit Sub
            End If
            ' Afterwards FieldTo holds a blank entry followed by every recordset field name. The
            ' blank entry lets a row be left unmapped. With no rows in ddt, nothing is added.
            For i = 0 To ddt.Rows.Count - 1
                FieldTo.Items.Clear()
                If (_rcADO Is Nothing) Then Exit Sub
                FieldTo.Items.Add("")
                For j = 0 To _rcADO.Fields.Count - 1
                    FieldTo.Items.Add(Nes(_rcADO.Fields.Item(j).Name))
                Next
            Next
            dsMap = CommonClass.ModCommon.SelectRecord("select * from S_DataBridge_Mapping Where FNoteID='" & CheckSQL(Fun.NoteID) & "'")
            If dsMap Is Nothing Then
                Exit Sub
            End If
            dtMap = dsMap.Tables(0)
            s1 = ""
            s2 = ""
            ' Each grid row's "源表字段" value is looked up in FInnerFieldName. A non-empty
            ' FOuterFieldName is placed in cell 0, and a later matching mapping row overwrites an
            ' earlier one. For example, "Amount" mapped to "Total" presets cell 0 to "Total". If
            ' the note has no mapping rows at all, cell 0 gets the field name itself.
            For i = 0 To dt.Rows.Count - 1
                s1 = Nes(dt.Rows(i).Item("源表字段"))
                If dtMap.Rows.Count > 0 Then
                    For count = 0 To dtMap.Rows.Count - 1
                        If Nes(dtMap.Rows(count).Item("FInnerFieldName")) = s1 Then
                            s2 = Nes(dtMap.Rows(count).Item("FOuterFieldName"))
                            If s2 <> "" Then
                                dgFieldMapData.Rows(i).Cells(0).Value = s2
                            End If
                        End If
                    Next
                Else
                    dgFieldMapData.Rows(i).Cells(0).Value = s1
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' With this handler attached, the grid raises no default error dialog for bad cell values,
    ''' such as a value missing from the combo list.
    ''' </summary>
    Private Sub dgFieldMap_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles dgFieldMapData.DataError
        Try

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' The arguments are only stored as references. Nothing is read from them until the form loads
    ''' or OK is clicked.
    ''' </summary>
    Public Sub New(ByRef _dt As DataTable, ByRef ADOrc As ADODB.Recordset, ByRef mData As CurrencyManager, ByRef _dsTemplate As DataSet)
        InitializeComponent()
        ddt = _dt
        _rcADO = ADOrc
        cmData = mData
        dsTemplate = _dsTemplate
    End Sub

    Private _NoteName As String = ""
    Public Property NoteName() As String
        Get
            Return _NoteName
        End Get
        Set(value As String)
            _NoteName = value
        End Set
    End Property

    Private Sub DataBridgeDataInsert_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Cursor = Cursors.WaitCursor
        ' NoteName must be set before the form is shown, or the title ends with an empty name.
        Me.Text = "票据模板--" & _NoteName
        LoadFieldMap()
        Me.Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' Concatenates every column 0 value and returns True when anything is chosen. For example,
    ''' cells "", "" and "Qty" give "Qty", so the result is True. An empty grid returns False.
    ''' </summary>
    Private Function CheckFiledMap() As Boolean
        Try
            If Me.dgFieldMapData.RowCount <= 0 Then
                Return False
            End If
            Dim i As Integer
            Dim s As String = ""
            For i = 0 To Me.dgFieldMapData.RowCount - 1
                s = s & Me.dgFieldMapData.Rows(i).Cells(0).Value
            Next
            If s = "" Then
                Return False
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Me.cmData Is Nothing Then
                Return
            End If
            If Me.cmData.Count = 0 Then
                Return
            End If
            If Me.dsTemplate Is Nothing Then
                Return
            End If

            If Not CheckFiledMap() Then
                MessageBox.Show("请选择目的表字段。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Me.Cursor = Cursors.WaitCursor
            Dim dv As DataView = Me.dsTemplate.Tables(0).DefaultView
            Dim dt As DataTable = dv.ToTable
            Dim strSQL As String = "Insert into S_Info(FNoteID) values ('" & CheckSQL(Fun.NoteID) & "')"
            Dim rows As Integer
            Dim loop1, loop2, i As Integer
            Dim infoID As Integer
            rows = 0
            Dim c As New Collection
            Dim innerField As String
            Dim outerField As String
            Dim s As String = ""
            Dim dValues As Double
            Dim li As New ArrayList
            Dim bmDone As New ArrayList
            ' First pass: one S_Info insert per record with F_Selected true. Each new key is read
            ' back with @@identity and appended to li, so li follows the order in which the
            ' records were selected.
            For i = 0 To Me.cmData.Count - 1
                Me.cmData.Position = i
                drv = CType(Me.cmData.Current, DataRowView)
                If CBool(drv.Item("F_Selected")) = True Then
                    If CommonClass.ModCommon.ExecuteQuerys(strSQL) Then
                        infoID = CInt(CommonClass.ModCommon.SelectRecord("Select @@identity").Tables(0).Rows(0)(0))
                    End If
                    li.Add(infoID)
                End If
            Next i

            For loop1 = 0 To dgFieldMapData.RowCount - 1
                innerField = dgFieldMapData.Rows(loop1).Cells(0).Value
                outerField = dgFieldMapData.Rows(loop1).Cells(1).Value
                ' A grid row is imported only when its column 1 name equals FName in the template
                ' row at the same index.
                If outerField = Nes(dt.Rows(loop1).Item("FName")) Then
                    ' k counts only the selected records, so li(k) is the InfoID created for this
                    ' record. For example, if records 1 and 3 are selected, they get k = 0 and k =
                    ' 1.
                    Dim k As Integer = -1
                    For loop2 = 0 To Me.cmData.Count - 1
                        Me.cmData.Position = loop2
                        drv = Me.cmData.Current
                        s = ""
                        If CBool(drv.Item("F_Selected")) = True Then
                            k += 1
                            If innerField <> "" Then
                                infoID = li(k)
                                ' A source column that is missing, or a read that fails, leaves s
                                ' empty. That field is then stored as empty text with a numeric
                                ' value of 0.
                                Try
                                    s = Nes(drv.Item(innerField))
                                Catch ex As Exception

                                End Try
                                ' Numeric text is also kept as a number for FIntContext, formatted
                                ' with idsCurFmt. For example, "12.5" gives Val 12.5, which is
                                ' then formatted. Non-numeric text stores 0.
                                If IsNumeric(s) Then
                                    dValues = Format(Val(s), idsCurFmt)
                                Else
                                    dValues = 0
                                End If
                                c.Add("Insert into S_Data(InfoID,FNoteID,FGuid,TypeName,DataType,FName,FContext,FIntContext) values (" & infoID & ",'" & CheckSQL(Fun.NoteID) & "','" & CheckSQL(Nes(dt.Rows(loop1).Item("FGuid"))) & "','" & CheckSQL(Nes(dt.Rows(loop1).Item("FType"))) & "','" & CheckSQL(Nes(dt.Rows(loop1).Item("FDataType"))) & "','" & CheckSQL(Nes(dt.Rows(loop1).Item("FName"))) & "','" & CheckSQL(s) & "'," & dValues & ")")
                                ' One S_BillManager row per imported bill, however many fields are mapped.
                                If Not bmDone.Contains(infoID) Then
                                    bmDone.Add(infoID)
                                    c.Add("Insert into S_BillManager(FNoteID,InfoID,FDate,BillState,FWho,FWhoNewBill) values ('" & CheckSQL(Fun.NoteID) & "','" & infoID & "','" & System.DateTime.Now.ToString("yyyy-MM-dd") & "',0,'" & CheckSQL(Fun.mUserName) & "','" & CheckSQL(Fun.mUserName) & "')")
                                    rows = rows + 1
                                End If
                            End If
                        End If
                    Next
                End If
            Next loop1
            ' Nothing is mapped for any selected record, so no statement is run. The dialog stays
            ' open without a message.
            If c.Count = 0 Then
                Me.Cursor = Cursors.Default
                Return
            End If
            ' All queued statements go through ExecuteNonQuerys on oOlecon. Any result of -1 or
            ' below is treated as failure and logged as such. The S_Info rows from the first pass
            ' have already been inserted at this point.
            If ExecuteNonQuerys(c, oOlecon) > -1 Then
                MessageBox.Show("引入数据成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Save_Logs(LogMsgType.DataInsert, eStatusType.Success)

            Else
                MessageBox.Show("引入数据失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Save_Logs(LogMsgType.DataInsert, eStatusType.Failure)
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Me.Cursor = Cursors.Default
            MsgShow(ex, "90002", "引入数据失败。")
            Save_Logs(LogMsgType.DataInsert, eStatusType.Failure)

        End Try
    End Sub

    ''' <summary>
    ''' A single click on an editable combo cell starts editing and opens the dropdown at once.
    ''' Header clicks (negative indexes) and the read-only name column are ignored.
    ''' </summary>
    Private Sub dgFieldMap_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgFieldMapData.CellClick
        Try
            If e.ColumnIndex < 0 OrElse e.RowIndex < 0 OrElse dgFieldMapData(e.ColumnIndex, e.RowIndex) Is Nothing OrElse dgFieldMapData(e.ColumnIndex, e.RowIndex).ReadOnly Then
                Return
            End If
            Dim dataGridViewComboBoxColumn As DataGridViewComboBoxColumn = TryCast(dgFieldMapData.Columns(e.ColumnIndex), DataGridViewComboBoxColumn)
            If Not dataGridViewComboBoxColumn Is Nothing Then
                dgFieldMapData.BeginEdit(False)
                Dim dataGridViewComboBoxEditingControl As DataGridViewComboBoxEditingControl = TryCast(dgFieldMapData.EditingControl, DataGridViewComboBoxEditingControl)
                If Not dataGridViewComboBoxEditingControl Is Nothing Then
                    dataGridViewComboBoxEditingControl.DroppedDown = True
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

End Class
