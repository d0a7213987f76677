' Edits and stores named solutions: a grid whose row 0 holds user-typed column names and whose
' later rows each hold one bill, with the bill GUID in the first cell's Tag and one chosen
' template property per value column. Choosing a solution in cbChooseSolution rebuilds the grid
' from S_Solution_Column, S_Solution_Note and S_Solution_ColumnValue. Saving deletes those rows
' for the solution ID and writes them again from the grid. One hidden ComboBox, cmb_Temp, is laid
' over the current value cell as its editor, listing the properties from that row's bill template;
' ChooseRow and ChooseColumn tell its handler which cell to write. On OK the grid is handed to the
' FShowBillDemand form, which builds its own data from it.
Imports CommonClass.ModCommon
Imports System.IO

Public Class FrmBillDemand
    ''' <summary>
    ''' Text placed in row 0 of the first column. Row 0 is the header row, where the names of the
    ''' value columns are kept, so SaveSolution and btnOK_Click skip it as a bill.
    ''' </summary>
    Private _firstName As String = "票据名称"
    ''' <summary>
    ''' Placeholder put in row 0 of each new value column. It is not empty, so
    ''' IsDataGridViewSameName accepts one of it, but two columns still showing it count as
    ''' duplicates.
    ''' </summary>
    Private _newColumn As String = "双击添加新列"
    ''' <summary>
    ''' Read by FrmBillDemand_Load through FindString, a prefix match, and set by btnOK_Click to the
    ''' confirmed solution's text.
    ''' </summary>
    Private _SoluctionName As String
    ''' <summary>
    ''' Target form that btnOK_Click fills from this grid; when it is Nothing, OK only closes the
    ''' dialog.
    ''' </summary>
    Public Property FShowBillDemand() As FrmShowBillDemand
        Get
            Return _FShowBillDemand
        End Get
        Set(ByVal value As FrmShowBillDemand)
            _FShowBillDemand = value
        End Set
    End Property

    Public Property SoluctionName() As String
        Get
            Return _SoluctionName
        End Get
        Set(ByVal value As String)
            _SoluctionName = value
        End Set
    End Property

    Private _FShowBillDemand As FrmShowBillDemand

    ''' <summary>
    ''' Number of rows S_Solution returned at the last loadSolution, counted before the blank entry
    ''' is inserted; btnOK_Click refuses to go on while it is 0.
    ''' </summary>
    Private _Count As Integer = 0

    ''' <summary>
    ''' Grid cell that cmb_Temp currently edits, set by loadClickCombox. Until then it is -1, and
    ''' the handler's writes fail and are skipped by On Error Resume Next.
    ''' </summary>
    Private ChooseRow As Integer = -1
    Private ChooseColumn As Integer = -1
    ''' <summary>
    ''' 单击关闭Form
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes the form when it is shown modally and tells the caller
        ' nothing was confirmed.
        DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' 判断模板是否存在
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbBillName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBillName.SelectedIndexChanged
        Try
            ' The selected bill's GUID is mapped to its template path; a missing file only
            ' produces a message and the selection is kept.
            Dim pNotePath As String = ReadLinkIni_NotePath(cbBillName.SelectedValue.ToString)
            If Not System.IO.File.Exists(pNotePath) Then
                MessageBox.Show(pNotePath & vbCrLf & "该模板文件已经不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98001", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' 加载方案信息
    ''' </summary> 
    ''' <remarks></remarks>
    Private Sub loadSolution()
        Try
            ' The rows are bound with one blank entry added at index 0 whose SolutionID is -1.
            ' Choosing it means no solution is selected, so btnSaveSolution_Click creates one and
            ' btnOK_Click refuses.
            Dim dt As DataTable = SelectRecord("Select * from S_Solution", ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            _Count = dt.Rows.Count
            Dim _newRow As DataRow = dt.NewRow
            _newRow("SolutionID") = "-1"
            _newRow("SolutionName") = " "
            dt.Rows.InsertAt(_newRow, 0)

            ' DisplayMember and ValueMember are set before DataSource so SelectedValue is already
            ' the ID when binding raises SelectedIndexChanged. Landing on the blank entry then
            ' resets the grid to its default layout whenever the list is reloaded.
            With cbChooseSolution
                .DisplayMember = "SolutionName"
                .ValueMember = "SolutionID"
                .DataSource = dt
                .SelectedIndex = 0
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 加载票据信息
    ''' </summary> 
    ''' <remarks></remarks>
    Private Sub loadInfo()
        Try
            ' Only bills with a nonzero FType whose caption has no entry in S_BillRule are
            ' offered. With none, the bill list stays unbound and Initdgv is not run here.
            Dim dt As DataTable = SelectRecord("select * from S_NoteLink where FType <> 0 and  FCaption not in (select FNoteName from S_BillRule)", ConnType.DATA, True).Tables(0)
            If dt.Rows.Count = 0 Then Exit Sub
            With cbBillName
                .DisplayMember = "FCaption"
                .ValueMember = "FGuid"
                .DataSource = dt
                .SelectedIndex = 0
            End With
            Initdgv()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98003", "加载方案信息出错。", "")
        End Try
    End Sub
    ''' <summary>
    ''' 初始化dgv
    ''' </summary> 
    ''' <param name="_IsShowSecond">是否显示第二列</param>
    ''' <remarks></remarks>
    Private Sub Initdgv(Optional ByVal _IsShowSecond As Boolean = True)
        Try
            ' Initdgv only adds columns and a row, so callers that rebuild the grid clear it
            ' first. The row added here becomes header row 0.
            dgvInfo.Columns.Add("firstColumn", "firstColumn")
            If _IsShowSecond Then dgvInfo.Columns.Add("SecondColumn", "SecondColumn")
            Dim _index As Integer = dgvInfo.Rows.Add()
            dgvInfo.Rows(_index).Cells(0).Value = _firstName
            If _IsShowSecond Then dgvInfo.Rows(_index).Cells(1).Value = _newColumn
            ' Column 0 holds bill names with their GUIDs in Tag, so it is made read-only.
            dgvInfo.Columns(0).ReadOnly = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98004", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' 赋值之后改变值
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cmb_Temp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Errors are ignored so an event fired while ChooseRow or ChooseColumn is -1 or out of
        ' range does nothing.
        On Error Resume Next
        ' The shown text goes into Value and the property GUID into Tag; SaveSolution stores these
        ' as FName and FGuidID.
        Me.dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Value = DirectCast(sender, ComboBox).Text
        Me.dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Tag = DirectCast(sender, ComboBox).SelectedValue
        ' When the edited row is the last one, the choice also becomes the column name in header
        ' row 0.
        If Me.ChooseRow = Me.dgvInfo.Rows.Count - 1 Then
            Me.dgvInfo.Rows(0).Cells(ChooseColumn).Value = DirectCast(sender, ComboBox).Text
        End If
    End Sub

    ''' <summary>
    ''' 加载窗体
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmBillDemand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' loadInfo runs first so the bill list exists. loadSolution then binds the solution
            ' list, whose change handler clears and rebuilds the grid, replacing the one Initdgv
            ' made. FindString returns -1 when no name starts with SoluctionName, leaving nothing
            ' selected.
            loadInfo()
            loadSolution()
            cbChooseSolution.SelectedIndex = cbChooseSolution.FindString(SoluctionName)
            cmb_Temp.Visible = False
            ' The handler is attached only after the initial binding. The ComboBox is put inside
            ' dgvInfo so its Left and Top use the grid's coordinates, the same ones
            ' GetCellDisplayRectangle returns.
            AddHandler cmb_Temp.SelectedIndexChanged, AddressOf cmb_Temp_SelectedIndexChanged
            dgvInfo.Controls.Add(cmb_Temp)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98005", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' 单击选择票据
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChoose.Click
        Try
            Dim _IsReturn As Boolean
            Dim _returnFUID, _returnFID, _tempStr() As String
            Dim _returnValue As String
            ' The picker is shown with check boxes so several bills can come back at once.
            ' NoteList is read only when it returns OK, and the dialog is disposed either way.
            Dim _sFrm As frmSelectBill = New frmSelectBill(True, "", False, "")
            _sFrm.tree.CheckBoxes = True
            _sFrm.IsFOutBills = True
            Dim tagALList As ArrayList = IIf(_sFrm.ShowDialog() = Windows.Forms.DialogResult.OK, _sFrm.NoteList, Nothing)
            _sFrm.Dispose()
            _sFrm = Nothing
            GC.Collect()
            If tagALList Is Nothing Then Exit Sub

            Dim _index As Integer

            _IsReturn = False
            For i = 0 To tagALList.Count - 1
                ' Each entry is split on commas. Item 1 is the bill ID kept in Tag, and item 0
                ' minus its first four characters is the shown name, so "abcdName,42" gives the
                ' name "Name" and the ID "42". An entry with no comma raises an error that ends
                ' the loop through the Catch.
                _returnValue = tagALList.Item(i)
                _tempStr = _returnValue.Split(",")
                _returnFID = _tempStr(1)
                _returnFUID = _tempStr(0).Remove(0, 4)
                _IsReturn = False
                ' A bill is added only when no row's first-cell Tag equals its ID. Header row 0
                ' has no Tag there and never matches.
                For j As Integer = 0 To (dgvInfo.Rows.Count - 1)
                    If dgvInfo.Rows(j).Cells(0).Tag = _returnFID Then
                        _IsReturn = True
                    End If
                Next
                If Not _IsReturn Then
                    _index = dgvInfo.Rows.Add()
                    dgvInfo.Rows(_index).Cells(0).Value = _returnFUID
                    dgvInfo.Rows(_index).Cells(0).Tag = _returnFID
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' On failure only a log entry is written, and the bill list gets a selection again if
            ' it lost one.
            If cbBillName.SelectedIndex = -1 Then
                cbBillName.SelectedIndex = 0
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 新增一列
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private _cName As String
    ''' <summary>
    ''' New names follow the column count, so with three columns the new one is Column4. The _cName
    ''' field above is also written by cbChooseSolution_SelectedIndexChanged.
    ''' </summary>
    Private Sub AddColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AddColumn.Click
        Try
            Dim _columncount As Integer = dgvInfo.Columns.Count + 1
            _cName = "Column" & _columncount
            dgvInfo.Columns.Add(_cName, _cName)
            dgvInfo.Rows(0).Cells(_cName).Value = _newColumn
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98006", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 删除一列
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub DelColumn_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DelColumn.Click
        Try
            ' Column 0 and one value column always remain. Only the last column is removed,
            ' whatever cell is selected.
            If dgvInfo.Columns.Count > 2 Then
                dgvInfo.Columns.RemoveAt(dgvInfo.Columns.Count - 1)
            Else
                MessageBox.Show("至少要保留一列。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98007", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 添加票据
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnAddBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAddBill.Click
        Try
            For i = 0 To dgvInfo.Rows.Count - 1
                ' Duplicates are found by comparing the bill GUID in SelectedValue with each row's
                ' first-cell Tag.
                If cbBillName.SelectedValue = dgvInfo.Rows(i).Cells(0).Tag Then
                    MessageBox.Show("该票据已存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next
            Dim _index As Integer = dgvInfo.Rows.Add()
            dgvInfo.Rows(_index).Cells(0).Value = cbBillName.Text
            dgvInfo.Rows(_index).Cells(0).Tag = cbBillName.SelectedValue

            ' AndAlso keeps the template from being opened when cbChooseALL is off. When it is on
            ' but opening fails, the bill row is still added, just without new columns.
            If cbChooseALL.Checked AndAlso OpenConnections(ReadLinkIni_NotePath(cbBillName.SelectedValue.ToString), ConnType.Template) Then
                Dim _colName As String
                ' TempDt reads through ConnType.Template, the added bill's template opened above, and one
                ' placeholder column is added per property row.
                For i = 0 To TempDt.Rows.Count - 1
                    _colName = "Column" & dgvInfo.ColumnCount + 1
                    dgvInfo.Columns.Add(_colName, _colName)
                    dgvInfo.Rows(0).Cells(_colName).Value = _newColumn
                Next
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98008", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 获取compbox数据
    ''' </summary> 
    ''' <remarks></remarks>
    Private Function TempDt() As DataTable
        Try
            ' Reads from the template connection last opened through OpenConnections with
            ' ConnType.Template, so callers open the wanted bill's template first. Returns Nothing
            ' on failure.
            Dim _sql As String = "Select FName,FGuid from S_PartProperty where FIsDel=0"
            Dim _dt As DataTable = SelectRecord(_sql, ConnType.Template, True).Tables(0)
            Return _dt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' 绑定表格中的compbox数据
    ''' </summary> 
    ''' <remarks></remarks>
    Private cmb_Temp As New ComboBox
    Private Sub BindComboxData(ByVal _FGuid As String, Optional ByVal _value As String = "")
        Try
            ' A fresh two-column table is bound each time, so the list follows the current row's
            ' bill. If the template cannot be opened, the ComboBox gets this empty table; if the
            ' query fails, Exit Sub keeps the previous list.
            Dim dtTemp As New DataTable
            dtTemp.Columns.Add("FGuid")
            dtTemp.Columns.Add("Name")
            If OpenConnections(ReadLinkIni_NotePath(_FGuid), ConnType.Template) Then
                Dim dt As DataTable = TempDt()
                If dt Is Nothing Then Exit Sub
                For i As Integer = 0 To dt.Rows.Count - 1
                    Dim _dtrowTemp As DataRow = dtTemp.NewRow
                    _dtrowTemp(0) = dt.Rows(i)("FGuid")
                    _dtrowTemp(1) = dt.Rows(i)("FName")
                    dtTemp.Rows.Add(_dtrowTemp)
                Next
            End If
            ' Binding can raise cmb_Temp_SelectedIndexChanged, which writes into the cell at
            ' ChooseRow and ChooseColumn, so loadClickCombox sets those before calling here.
            ' DropDownList limits the cell to names from the template.
            cmb_Temp.ValueMember = "FGuid"
            cmb_Temp.DisplayMember = "Name"
            cmb_Temp.DataSource = dtTemp
            cmb_Temp.DropDownStyle = ComboBoxStyle.DropDownList

            ' This puts the stored text back after rebinding. FindStringExact is a case-insensitive
            ' whole-name match, so the item named _value is picked, and -1 leaves
            ' nothing selected.
            If _value <> "" Then cmb_Temp.SelectedIndex = cmb_Temp.FindStringExact(_value)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98009", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' dgv中的点击事件
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgvInfo_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInfo.CurrentCellChanged
        Try
            ' CurrentCell is Nothing while the grid is cleared or empty, and the error that causes
            ' is swallowed by the empty Catch. Row 0 and column 0 never get the editor, so header
            ' names are typed directly into the grid.
            If dgvInfo.CurrentCell.RowIndex > 0 Then
                If dgvInfo.CurrentCell.ColumnIndex > 0 Then
                    loadClickCombox()
                    cmb_Temp.Visible = True
                Else
                    cmb_Temp.Visible = False
                End If
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' 滚动条滚动事件触发
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgvInfo_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvInfo.Scroll
        ' The ComboBox sits at the cell's pixel rectangle, which no longer matches after a scroll,
        ' so it stays hidden until the next click.
        cmb_Temp.Visible = False
    End Sub

    ''' <summary>
    ''' 改变列宽事件触发
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub dgvInfo_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvInfo.ColumnWidthChanged
        ' A width change moves or resizes cells the same way.
        cmb_Temp.Visible = False
    End Sub

    ''' <summary>
    ''' 新建方案
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnNewSolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewSolution.Click
        ' The Boolean result is not needed here. With its default False, newSolution creates an
        ' empty solution without saving the grid.
        newSolution()
    End Sub

    ''' <summary>
    ''' Last name entered in newSolution, used again to reselect the new entry after the list is
    ''' reloaded.
    ''' </summary>
    Private _name As String

    ''' <summary>
    ''' Asks for a name, rejects one already listed, inserts an S_Solution row and reloads the list.
    ''' With IsNullName True, the grid is saved under the new ID before loadSolution, because
    ''' reloading and reselecting fires cbChooseSolution_SelectedIndexChanged, which rebuilds the
    ''' grid from the database and would drop unsaved rows. Returns False when cancelled or the name
    ''' exists, True otherwise.
    ''' </summary>
    Private Function newSolution(Optional ByVal IsNullName As Boolean = False) As Boolean
        Try
            Dim _Frm As New FrmInputBox
            Dim _updateCotent As String = ""
            _Frm.Text = "请输入方案名称"
            _Frm.lblShowText.Text = "方案名称："
            If _Frm.ShowDialog() = Windows.Forms.DialogResult.OK Then
                _name = _Frm.txtInput.Text.Trim
                ' FindStringExact is a case-insensitive whole-name match, so a new name is rejected
                ' only when an existing name equals it.
                If cbChooseSolution.FindStringExact(_name) > -1 Then
                    MessageBox.Show("已存在相同名称的方案。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Return False
                End If
                ' Single quotes are doubled so a name like A'B stays one SQL string literal.
                _updateCotent = "Insert into S_Solution(SolutionName) values ('" & _name.Replace("'", "''") & "')"
                If ExecuteQuerys(_updateCotent, ConnType.DATA, True) Then
                    ' The value GetAutoID returns is taken as the new SolutionID and handed to
                    ' SaveSolution.
                    Dim _SID As Integer = GetAutoID()
                    If IsNullName Then SaveSolution(_SID)
                    loadSolution()
                    cbChooseSolution.SelectedIndex = cbChooseSolution.FindStringExact(_name)
                End If
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98010", "", "")
            Return False
        End Try
    End Function
    ''' <summary>
    ''' 保存方案
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnSaveSolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveSolution.Click
        Try
            ' Column names are checked before any database work, so a blank or repeated header
            ' stops the save.
            If Not IsDataGridViewSameName() Then
                MessageBox.Show("列名有重复或为空，请重新命名！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' The blank entry at index 0 has empty text; saving from it first asks for a name and
            ' creates the solution through newSolution(True).
            If cbChooseSolution.Text.Trim = "" Then
                If Not newSolution(True) Then Exit Sub
            Else
                SaveSolution()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98011", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the grid into the solution given by SID, or the selected entry when SID is empty. An
    ''' existing solution has its column, note and value rows deleted and then written again, so
    ''' saving replaces rather than merges. A grid with 2 value columns and 3 bill rows gives 2
    ''' S_Solution_Column rows, 3 S_Solution_Note rows and 6 S_Solution_ColumnValue rows.
    ''' </summary>
    Private Sub SaveSolution(Optional ByVal SID As String = "")
        Try
            Dim _NoteGuid, _ColumnGuid, _NoteName, _strSql, _NoteID, _ColumnValueID As String
            Dim _SID, _index, _ColumnID As Integer
            Dim sqlColl As New Collection
            _SID = 0
            _NoteGuid = ""
            _NoteName = ""
            _ColumnGuid = ""
            _NoteID = ""
            _ColumnValueID = ""
            _strSql = ""


            If SID = "" Then _strSql = "Select * from S_Solution where SolutionID=" & cbChooseSolution.SelectedValue & "" Else _strSql = "Select * from S_Solution where SolutionID=" & SID & ""

            Dim dt As DataTable = SelectRecord(_strSql, ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            ' If the ID is not found, a new solution is inserted under the list's current text,
            ' and its ID comes from GetAutoID.
            If dt.Rows.Count = 0 Then
                '新建一个方案
                If ExecuteQuerys("Insert into S_Solution(SolutionName) values ('" & cbChooseSolution.Text.Replace("'", "''") & "')", ConnType.DATA, True) Then
                    _SID = GetAutoID()
                End If
            Else
                If Not SID = "" Then
                    _SID = SID
                Else
                    _SID = cbChooseSolution.SelectedValue
                End If
                sqlColl.Add("Delete from S_Solution_Column where SolutionID=" & _SID & "")
                sqlColl.Add("Delete from S_Solution_Note where SolutionID=" & _SID & "")
                sqlColl.Add("Delete from S_Solution_ColumnValue where SolutionID=" & _SID & "")
                ' A result of -1 from the batch counts as failure, and nothing new is written.
                If ExecuteNonQuerys(sqlColl, oOlecon) = -1 Then
                    MessageBox.Show("保存方案失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
            End If

            '添加

            For i = 1 To dgvInfo.Columns.Count - 1
                ' Column 0 holds bill names, so columns start at 1, and each header text in row 0
                ' becomes one S_Solution_Column row. A failed insert leaves the sub without a
                ' message, keeping the rows already written.
                _ColumnGuid = dgvInfo.Rows(0).Cells(i).Value
                If Not ExecuteQuerys("Insert into S_Solution_Column(SolutionID,FColumnName) values (" & _SID & ",'" & CheckSQL(_ColumnGuid) & "')", ConnType.DATA, True) Then Exit Sub
            Next
            ' The column rows are read back for their FColumnID values. Row j of this result is
            ' paired with grid column j + 1, so the pairing relies on rows coming back in
            ' insertion order.
            _strSql = "Select * from S_Solution_Column where SolutionID=" & _SID & ""
            dt = SelectRecord(_strSql, ConnType.DATA, True).Tables(0)

            For i As Integer = 1 To dgvInfo.Rows.Count - 1
                ' Row 0 is the header, so bill rows start at 1; the bill GUID is in the first
                ' cell's Tag and its name in Value.
                _NoteGuid = dgvInfo.Rows(i).Cells(0).Tag
                _NoteName = dgvInfo.Rows(i).Cells(0).Value
                If Not ExecuteQuerys("Insert into S_Solution_Note(SolutionID,NoteID,NoteName) values (" & _SID & ",'" & _NoteGuid & "','" & _NoteName.Replace("'", "''") & "')", ConnType.DATA, True) Then Exit Sub

                ' The ID from GetAutoID after the note insert becomes FRowID, linking each value
                ' row to this note; cbChooseSolution_SelectedIndexChanged looks values up by the
                ' note's ID this way.
                _index = GetAutoID()

                For j As Integer = 0 To dt.Rows.Count - 1
                    _NoteID = dgvInfo.Rows(i).Cells(j + 1).Tag
                    ' Convert.ToString turns an unset cell into an empty string, so each bill gets
                    ' one value row per column even when nothing was chosen. The Tag holding the
                    ' property GUID is stored as FGuidID.
                    _ColumnValueID = Convert.ToString(dgvInfo.Rows(i).Cells(j + 1).Value)
                    _ColumnID = dt.Rows(j)("FColumnID")

                    If Not ExecuteQuerys("Insert into S_Solution_ColumnValue(FRowID,FColumnID,FGuidID,FName,SolutionID) values (" & _index & "," & _ColumnID & ",'" & _NoteID & "','" & _ColumnValueID.Replace("'", "''") & "'," & _SID & ")", ConnType.DATA, True) Then Exit Sub
                Next
            Next
            MessageBox.Show("保存方案成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98012", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 删除方案
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelSolution_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelSolution.Click
        Try
            ' Nothing is deleted while the blank entry is selected.
            If cbChooseSolution.Text.Trim = "" Then Exit Sub
            If cbChooseSolution.Items.Count = 0 Then Exit Sub
            Dim _SolutionID As Object = cbChooseSolution.SelectedValue
            If MessageBox.Show("确定要删除该方案吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                Dim _Rowid As Integer = 0
                Dim dt As DataTable = SelectRecord("Select ID from S_Solution_Note where SolutionID=" & _SolutionID & "", ConnType.DATA, True).Tables(0)

                If dt.Rows.Count > 0 Then
                    _Rowid = vNes(dt.Rows(0)("ID"))
                End If


                ' All four deletes are passed to ExecuteNonQuerys in one call, as SaveSolution
                ' does when it clears a solution.
                Dim _col As New Collection
                _col.Add("Delete from S_Solution where SolutionID=" & _SolutionID & "")
                _col.Add("Delete from S_Solution_Note where SolutionID=" & _SolutionID & "")
                _col.Add("Delete from S_Solution_Column where SolutionID=" & _SolutionID & "")
                _col.Add("Delete from S_Solution_ColumnValue where SolutionID=" & _SolutionID & "")

                If ExecuteNonQuerys(_col, oOlecon) > -1 Then
                    MessageBox.Show("删除方案成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Else
                    MessageBox.Show("删除方案失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                ' The list is reloaded whether or not the delete succeeded, which also resets the
                ' grid through the blank entry.
                loadSolution()
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98013", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 删除票据
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnDelBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelBill.Click
        Try
            ' The editor is hidden first because it may be sitting over the row being removed.
            cmb_Temp.Visible = False
            Dim _index As Integer = dgvInfo.CurrentCell.RowIndex
            ' Header row 0 is never removed; with only that row left, nothing happens.
            If dgvInfo.Rows.Count > 1 Then
                If _index > 0 Then
                    dgvInfo.Rows.RemoveAt(_index)
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98014", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 改变下拉选项值
    ''' </summary> 
    ''' <remarks></remarks>
    Private Sub loadClickCombox()
        Try
            ' The row's first-cell Tag picks the template, and the cell's current text is passed
            ' so the matching property is selected again.
            ChooseRow = dgvInfo.CurrentCell.RowIndex
            ChooseColumn = dgvInfo.CurrentCell.ColumnIndex
            BindComboxData(dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells(0).Tag, dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells(dgvInfo.CurrentCell.ColumnIndex).Value)
            ' GetCellDisplayRectangle gives coordinates inside dgvInfo, the ComboBox's parent, so
            ' they are used as they are. A cell out of view gives an empty rectangle.
            Dim r As Rectangle = dgvInfo.GetCellDisplayRectangle(dgvInfo.CurrentCell.ColumnIndex, dgvInfo.CurrentCell.RowIndex, False)
            cmb_Temp.Left = r.Left
            cmb_Temp.Top = r.Top
            cmb_Temp.Width = r.Width
            cmb_Temp.Height = r.Height
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98015", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 单元格单击事件
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub dgvInfo_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellClick
        ' Errors such as a missing CurrentCell are ignored.
        On Error Resume Next
        cmb_Temp.Visible = False
        ' The editor is hidden first and reopens only from row 1 and column 1 onward.
        If dgvInfo.CurrentCell.RowIndex > 0 Then
            If dgvInfo.CurrentCell.ColumnIndex > 0 Then
                loadClickCombox()
                cmb_Temp.Visible = True
            End If
        End If
    End Sub

    ''' <summary>
    ''' 选择方案
    ''' </summary> 
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cbChooseSolution_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbChooseSolution.SelectedIndexChanged
        Try
            '初始化第一列，第二列
            Dim _SolutionID As Integer = cbChooseSolution.SelectedValue
            Dim _strSql As String = ""
            Dim _index As Integer = 0
            Dim _ColumnID, _Rowid As Integer
            cmb_Temp.Visible = False
            ' Rows and columns are cleared because Initdgv only adds.
            dgvInfo.Rows.Clear()
            dgvInfo.Columns.Clear()

            _strSql = "Select * from S_Solution_Column where SolutionID=" & _SolutionID & ""
            Dim dt As DataTable = SelectRecord(_strSql, ConnType.DATA, True).Tables(0)
            ' With saved columns, only column 0 is made here and the saved ones are added below;
            ' otherwise Initdgv adds the default second column.
            If dt.Rows.Count > 0 Then
                initdgv(False)
            Else
                initdgv()
            End If
            _strSql = "Select * from S_Solution_Note where SolutionID=" & _SolutionID & ""
            Dim _dataTable As DataTable = SelectRecord(_strSql, ConnType.DATA, True).Tables(0)
            Dim _dt As DataTable
            For i As Integer = 0 To _dataTable.Rows.Count - 1
                _index = dgvInfo.Rows.Add()
                dgvInfo.Rows(_index).Cells(0).Value = Nes(_dataTable.Rows(i)("NoteName"))
                dgvInfo.Rows(_index).Cells(0).Tag = Nes(_dataTable.Rows(i)("NoteID"))
                _Rowid = vNes(_dataTable.Rows(i)("ID"))
                For j As Integer = 0 To dt.Rows.Count - 1
                    ' Saved columns are named Column0, Column1 and so on. They are created while
                    ' filling the first bill, and IsHaveSameColumnName skips them for every later
                    ' bill. Their header cell gets the saved name, with FColumnID as Tag.
                    _cName = "Column" & j
                    If Not IsHaveSameColumnName(_cName) Then
                        dgvInfo.Columns.Add(_cName, _cName)
                        dgvInfo.Rows(0).Cells(_cName).Value = Nes(dt.Rows(j)("FColumnName"))
                        dgvInfo.Rows(0).Cells(_cName).Tag = vNes(dt.Rows(j)("FColumnID"))
                    End If

                    _ColumnID = vNes(dt.Rows(j)("FColumnID"))
                    ' Values are found by the note's ID as FRowID plus the column's FColumnID,
                    ' matching what SaveSolution writes. For note ID 3 and column ID 7, the cell
                    ' shows that row's FName and keeps its FGuidID; with no row, the cell stays
                    ' empty.
                    _strSql = "Select * from S_Solution_ColumnValue where FRowID=" & _Rowid & " And FColumnID=" & _ColumnID & ""
                    _dt = SelectRecord(_strSql, ConnType.DATA, True).Tables(0)
                    If _dt Is Nothing Then Exit Sub
                    If _dt.Rows.Count > 0 Then
                        dgvInfo.Rows(_index).Cells(_cName).Value = Nes(_dt.Rows(0)("FName"))
                        dgvInfo.Rows(_index).Cells(_cName).Tag = Nes(_dt.Rows(0)("FGuidID"))
                    End If
                Next
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "98016", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Compares with the grid's column Name, not the header text in row 0. True keeps the loading
    ''' loop from adding a column twice.
    ''' </summary>
    Private Function IsHaveSameColumnName(ByVal _ColumnName As String) As Boolean
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                If _ColumnName = dgvInfo.Columns(i).Name Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' A saved solution must exist and be selected. The grid needs at least three rows, the
            ' header plus two bills, and the column names must pass IsDataGridViewSameName.
            If _Count = 0 Then
                MessageBox.Show("请创建方案！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            If cbChooseSolution.Text.Trim = "" Then
                MessageBox.Show("请选择方案名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                cbChooseSolution.Focus()
                Exit Sub
            End If

            If dgvInfo.Rows.Count < 3 Then
                MessageBox.Show("请至少选择两张单据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            If Not IsDataGridViewSameName() Then
                MessageBox.Show("列名有重复或为空，请重新命名！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If FShowBillDemand IsNot Nothing Then
                With FShowBillDemand
                    ' DataSource is cleared before loadData builds the new source from this grid;
                    ' that same source is then kept as Billdt.
                    .dgvInfo.DataSource = Nothing
                    .dgvInfo.DataSource = .loadData(dgvInfo)
                    .loadInfo(False)

                    .Billdt = .dgvInfo.DataSource
                    .SoluctionBillName = ""
                    .SoluctionName = cbChooseSolution.Text
                    .SoluctionID = cbChooseSolution.SelectedValue
                    ' Bill names are joined with a trailing plus sign, so bills A and B give
                    ' "A+B+".
                    For i As Integer = 1 To dgvInfo.Rows.Count - 1
                        .SoluctionBillName += dgvInfo.Rows(i).Cells(0).Value & "+"
                    Next
                    .AddLabBillName()
                    .BillFilter = ""
                    .Panel1.Visible = False
                    .loadCount()
                End With
            End If
            ' The chosen name is kept so the next load of this form selects it again through
            ' FindString.
            SoluctionName = cbChooseSolution.Text
            Me.Cursor = Cursors.Default
            DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' The cursor is restored here too, so a failure does not leave the wait cursor
            ' showing.
            Me.Cursor = Cursors.Default
            MsgShow(ex, "98017", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 判断dgv中的列名是否相同
    ''' </summary> 
    ''' <remarks></remarks>
    Private Function IsDataGridViewSameName() As Boolean
        ' Returns True only when every header in row 0 from column 1 on is non-empty and appears
        ' once.
        Try
            Dim _index As Integer = 0
            Dim _value As String = ""
            For i As Integer = 1 To dgvInfo.Columns.Count - 1
                _index = 0
                _value = dgvInfo.Rows(0).Cells(i).Value
                If _value = "" Then Return False
                ' The inner count includes the column itself, so 2 or more means a repeat: headers
                ' A, B, A give A a count of 2 and return False. An unset header equals the empty
                ' string in a VB string comparison and also returns False.
                For j As Integer = 1 To dgvInfo.Columns.Count - 1
                    If _value = dgvInfo.Rows(0).Cells(j).Value Then
                        _index += 1
                    End If
                Next
                If _index >= 2 Then Return False
            Next
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

End Class
