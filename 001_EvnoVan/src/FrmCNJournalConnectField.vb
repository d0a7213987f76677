''' <summary>
''' Maps each of thirteen journal posting parameters to a template part property for the note
''' identified by mGuid. Each parameter is a grid row. The chosen property's name goes in the row's
''' second-column Value and its FGuid in that cell's Tag. On load the form builds the fixed rows,
''' places one hidden combo box inside the grid and fills in any saved mapping. Selecting a cell in
''' column 1 or later moves the combo over that cell and binds it to the template's properties, and
''' picking an item writes the name and guid back to the cell. OK reads the Tags by fixed row index
''' and replaces the S_CNConnectSysField row for the note, so the row order in loadInfo, btnOK_Click
''' and loadData must stay identical.
''' </summary>
Public Class FrmCNJournalConnectField
    ''' <summary>
    ''' One combo box shared by every editable cell; ChooseRow and ChooseColumn decide which cell
    ''' its selection is written to.
    ''' </summary>
    Dim cmb_Temp As New ComboBox
    Dim _mGuid As String = ""
    ''' <summary>
    ''' Key of the note being mapped: matched against FNoteID and FNoteGuid, and passed to
    ''' Fun.ReadLinkIni_NotePath to reach the template database; set it before the form loads,
    ''' because Load already queries with it.
    ''' </summary>
    Public Property mGuid() As String
        Get
            Return _mGuid
        End Get
        Set(ByVal value As String)
            _mGuid = value
        End Set
    End Property

    ''' <summary>
    ''' Doubles single quotes so the value can sit inside a quoted SQL literal, e.g. a'b becomes
    ''' a''b.
    ''' </summary>
    Private Function SqlStr(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Saves the mapping only if the note has a row in S_CNConnectSysBill; its FID is stored as
    ''' FConnectID, and any failed step falls through to the failure message.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim sql As String = ""
            Dim dt As DataTable = Nothing
            Dim _scount As Integer = -1
            Dim _FDateGuid As String = ""
            Dim _FCashierNumGuid As String = ""
            Dim _FSettlementNumGuid As String = ""
            Dim _FVoucherNumGuid As String = ""
            Dim _FSettlementGuid As String = ""
            Dim _FDebitMoneyGuid As String = ""
            Dim _FCreditMoneyGuid As String = ""
            Dim _FSummaryGuid As String = ""
            Dim _FDepartMentGuid As String = ""
            Dim _FCheckProjectGuid As String = ""
            Dim _FBTypeGuid As String = ""
            Dim _FPostUserGuid As String = ""
            Dim _FOppositeGuid As String = ""
            ' Row indices follow the row order built in loadInfo and must be changed together with
            ' it and with loadData; an unset cell yields whatever Fun.Nes makes of an empty Tag.
            _FDateGuid = Fun.Nes(dgvInfo.Rows(0).Cells(1).Tag)
            _FCashierNumGuid = Fun.Nes(dgvInfo.Rows(1).Cells(1).Tag)
            _FOppositeGuid = Fun.Nes(dgvInfo.Rows(2).Cells(1).Tag)
            _FVoucherNumGuid = Fun.Nes(dgvInfo.Rows(3).Cells(1).Tag)
            _FSettlementNumGuid = Fun.Nes(dgvInfo.Rows(4).Cells(1).Tag)
            _FSettlementGuid = Fun.Nes(dgvInfo.Rows(5).Cells(1).Tag)
            _FDebitMoneyGuid = Fun.Nes(dgvInfo.Rows(6).Cells(1).Tag)
            _FCreditMoneyGuid = Fun.Nes(dgvInfo.Rows(7).Cells(1).Tag)
            _FSummaryGuid = Fun.Nes(dgvInfo.Rows(8).Cells(1).Tag)
            _FDepartMentGuid = Fun.Nes(dgvInfo.Rows(9).Cells(1).Tag)
            _FCheckProjectGuid = Fun.Nes(dgvInfo.Rows(10).Cells(1).Tag)
            _FBTypeGuid = Fun.Nes(dgvInfo.Rows(11).Cells(1).Tag)
            _FPostUserGuid = Fun.Nes(dgvInfo.Rows(12).Cells(1).Tag)
            ' _scount stays -1 when the note has no bill row, and in that case nothing is deleted
            ' or inserted.
            sql = "Select FID from S_CNConnectSysBill where FNoteID='" & SqlStr(Me.mGuid) & "'"
            dt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                _scount = Fun.vNes(dt.Rows(0).Item("FID"))
            End If
            If _scount <> -1 Then
                ' Delete-then-insert replaces the note's mapping; if the delete succeeds but the
                ' insert fails, the note is left with no mapping row.
                sql = "Delete from S_CNConnectSysField where FNoteGuid='" & SqlStr(Me.mGuid) & "'"
                If ExecuteQuerys(sql, ConnType.DATA, True) Then '删除已当前模板guid的所有关联Sql
                    ' Values follow the column list positionally, which puts credit before debit
                    ' and the opposite-account guid last; FConnectID is appended unquoted as a
                    ' number.
                    sql = "Insert into S_CNConnectSysField(FNoteGuid,FDateGuid,FCashierNumGuid,FVoucherNumGuid,FSettlementNumGuid,FSettlementGuid,FCreditMoneyGuid,FDebitMoneyGuid,FSummaryGuid,FDepartMentGuid,FCheckProjectGuid,FBTypeGuid,FPostUserGuid,FOppositeGuid,FConnectID) values ('" & SqlStr(Me.mGuid) & "','" & SqlStr(_FDateGuid) & "','" & _
SqlStr(_FCashierNumGuid) & "','" & SqlStr(_FVoucherNumGuid) & "','" & _
SqlStr(_FSettlementNumGuid) & "','" & SqlStr(_FSettlementGuid) & "','" & _
SqlStr(_FCreditMoneyGuid) & "','" & SqlStr(_FDebitMoneyGuid) & "','" & _
SqlStr(_FSummaryGuid) & "','" & SqlStr(_FDepartMentGuid) & "','" & _
SqlStr(_FCheckProjectGuid) & "','" & SqlStr(_FBTypeGuid) & "','" & _
SqlStr(_FPostUserGuid) & "','" & SqlStr(_FOppositeGuid) & "'," & _
_scount & ")"
                    If ExecuteQuerys(sql, ConnType.DATA, True) Then
                        Me.Close()
                        Exit Sub
                    End If
                End If
            End If
            ' Reached for any unsuccessful path: no bill row, a failed delete or a failed insert.
            MessageBox.Show("添加字段失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' loadInfo must run before loadData, which writes into rows 0 to 12. The combo is added to the
    ''' grid's own Controls so its position uses the same coordinates as GetCellDisplayRectangle.
    ''' </summary>
    Private Sub FrmCNJournalVoucher_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            loadInfo()
            cmb_Temp.Visible = False
            AddHandler cmb_Temp.SelectedIndexChanged, AddressOf cmb_Temp_SelectedIndexChanged
            dgvInfo.Controls.Add(cmb_Temp)
            loadData()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the thirteen parameter labels as a bound, read-only first column.
    ''' </summary>
    Private Sub loadInfo()
        Try
            Dim sql As String = ""
            Dim dt As New DataTable
            Dim dr As DataRow = Nothing
            dt.Columns.Add("记账参数")
            dr = dt.NewRow
            dr.Item("记账参数") = "日期"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "出纳编号"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "对方科目"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "凭证号"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "结算方式"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "结算号"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "借方金额"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "贷方金额"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "摘要"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "部门"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "核算项目"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "往来单位"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr.Item("记账参数") = "报销/付款人"
            dt.Rows.Add(dr)
            dgvInfo.DataSource = dt
            ' The second column is added unbound after DataSource is set, so its Value and Tag are
            ' set only by this form's code and are not part of the DataTable.
            dgvInfo.Columns.Add("SecondColumn", "控件名称")
            dgvInfo.Columns(0).ReadOnly = True
            dgvInfo.Columns(0).Width = 150
            dgvInfo.Columns(1).Width = 150
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Cell currently being edited by cmb_Temp, recorded before binding so that selection changes
    ''' raised during binding already target the right cell.
    ''' </summary>
    Dim ChooseRow As Integer = -1
    Dim ChooseColumn As Integer = -1
    Private Sub loadClickCombox()
        Try
            ChooseRow = dgvInfo.CurrentCell.RowIndex
            ChooseColumn = dgvInfo.CurrentCell.ColumnIndex
            ' The cell's displayed name is passed so the combo can reselect the current choice by
            ' exact text.
            BindComboxData(mGuid, dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells(dgvInfo.CurrentCell.ColumnIndex).Value)
            ' The rectangle is only valid for the current scroll position and column widths, which
            ' is why scrolling and width changes hide the combo.
            Dim rect As Rectangle = dgvInfo.GetCellDisplayRectangle(dgvInfo.CurrentCell.ColumnIndex, dgvInfo.CurrentCell.RowIndex, False)
            cmb_Temp.Left = rect.Left
            cmb_Temp.Top = rect.Top
            cmb_Temp.Width = rect.Width
            cmb_Temp.Height = rect.Height
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Opens the template connection for the note and builds a FGuid/Name list. If the connection
    ''' fails, the combo is bound to an empty list. If TempDt returns Nothing, the method exits
    ''' before rebinding, so the combo keeps its previous items.
    ''' </summary>
    Private Sub BindComboxData(ByVal _FGuid As String, Optional ByVal _value As String = "")
        Try
            Dim tmpDT As DataTable = Nothing
            Dim dr As DataRow = Nothing
            Dim dt As New DataTable
            dt.Columns.Add("FGuid")
            dt.Columns.Add("Name")
            If OpenConnections(Fun.ReadLinkIni_NotePath(_FGuid), ConnType.Template) Then
                tmpDT = TempDt()
                If tmpDT Is Nothing Then
                    Exit Sub
                End If
                ' A blank first row lets the user choose nothing; its FGuid is empty, so choosing
                ' it puts no guid in the cell's Tag.
                tmpDT.Rows.InsertAt(tmpDT.NewRow, 0)
                For i As Integer = 0 To tmpDT.Rows.Count - 1
                    dr = dt.NewRow
                    dr.Item(0) = tmpDT.Rows(i).Item("FGuid")
                    dr.Item(1) = tmpDT.Rows(i).Item("FName")
                    dt.Rows.Add(dr)
                Next
            End If

            ' Binding the DataSource can raise SelectedIndexChanged, which writes the first
            ' (blank) item into the chosen cell; the FindStringExact selection below then writes
            ' the saved name back. If the name is not found it returns -1, which leaves the combo
            ' without a selection.
            cmb_Temp.ValueMember = "FGuid"
            cmb_Temp.DisplayMember = "Name"
            cmb_Temp.DataSource = dt
            cmb_Temp.DropDownStyle = ComboBoxStyle.DropDownList

            If _value <> "" Then
                cmb_Temp.SelectedIndex = cmb_Temp.FindStringExact(_value)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Hidden because the combo stays at a fixed position and would no longer sit over its cell.
    ''' </summary>
    Private Sub dgvInfo_Scroll(ByVal sender As System.Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvInfo.Scroll
        cmb_Temp.Visible = False

    End Sub
    Private Sub dgvInfo_ColumnWidthChanged(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvInfo.ColumnWidthChanged
        cmb_Temp.Visible = False
    End Sub
    ''' <summary>
    ''' Copies the combo's text to the cell Value and its FGuid to the Tag that btnOK_Click reads.
    ''' On Error Resume Next ignores failures, such as ChooseRow still being -1 when binding fires
    ''' before any cell was chosen.
    ''' </summary>
    Private Sub cmb_Temp_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        On Error Resume Next
        dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Value = CType(sender, ComboBox).Text
        dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Tag = CType(sender, ComboBox).SelectedValue
        If ChooseRow = dgvInfo.Rows.Count - 1 Then
            dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Value = CType(sender, ComboBox).Text
        End If
    End Sub

    ''' <summary>
    ''' Column 0 holds the read-only labels, so only later columns get the combo. A Nothing
    ''' CurrentCell, for example while the grid is rebuilt, throws here and is silently ignored.
    ''' </summary>
    Private Sub dgvInfo_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInfo.CurrentCellChanged
        Try
            If dgvInfo.CurrentCell.RowIndex >= 0 Then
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
    ''' Lists the template's part properties whose FIsDel is 0 over the Template connection. Errors
    ''' are logged and return Nothing without a message. Each call queries again, so loadData runs
    ''' this once per row it fills.
    ''' </summary>
    Private Function TempDt() As DataTable
        Try
            Dim sql As String = "Select FName,FGuid from S_PartProperty where FIsDel=0"
            Dim dt As DataTable = SelectRecord(sql, ConnType.Template, True).Tables(0)
            Return dt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
    Private Sub loadData()
        Try
            Dim sql As String = ""
            Dim dr As DataRow() = Nothing
            Dim dt As DataTable = Nothing
            dt = Nothing
            ' A mapping row exists only after a successful save; only the first returned row is
            ' used.
            sql = "Select * from S_CNConnectSysField s left join S_CNConnectSysBill a on s.FNoteGuid=a.FNoteID where FNoteGuid='" & SqlStr(Me.mGuid) & "'"
            dt = SelectRecord(sql, ConnType.DATA, True).Tables(0)
            If Not dt Is Nothing AndAlso dt.Rows.Count > 0 Then
                ' Each stored guid is looked up in the current template list to show its name. If
                ' the guid is missing or no longer listed, the cell keeps an empty Value and no
                ' Tag, so the next OK saves an empty guid for that parameter.
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FDateGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(0).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(0).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FDateGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FCashierNumGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(1).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(1).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FCashierNumGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FOppositeGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(2).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(2).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FOppositeGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FVoucherNumGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(3).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(3).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FVoucherNumGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FSettlementNumGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(4).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(4).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FSettlementNumGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FSettlementGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(5).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(5).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FSettlementGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FDebitMoneyGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(6).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(6).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FDebitMoneyGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FCreditMoneyGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(7).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(7).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FCreditMoneyGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FSummaryGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(8).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(8).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FSummaryGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FDepartMentGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(9).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(9).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FDepartMentGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FCheckProjectGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(10).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(10).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FCheckProjectGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FBTypeGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(11).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(11).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FBTypeGuid"))
                End If
                dr = TempDt.Select("FGuid='" & Fun.Nes(dt.Rows(0).Item("FPostUserGuid")) & "'")
                If dr.Length > 0 Then
                    Me.dgvInfo.Rows(12).Cells(1).Value = Fun.Nes(dr(0).Item("FName"))
                    Me.dgvInfo.Rows(12).Cells(1).Tag = Fun.Nes(dt.Rows(0).Item("FPostUserGuid"))
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearAll()
    End Sub
    ''' <summary>
    ''' Clears only the grid's Value and Tag; nothing in the database changes until OK saves the
    ''' now-empty guids. The combo is hidden first so it does not stay over a cleared cell.
    ''' </summary>
    Private Sub ClearAll()
        Try
            cmb_Temp.Visible = False
            For i As Integer = 0 To dgvInfo.RowCount - 1
                Me.dgvInfo.Rows(i).Cells(1).Value = ""
                Me.dgvInfo.Rows(i).Cells(1).Tag = ""
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
