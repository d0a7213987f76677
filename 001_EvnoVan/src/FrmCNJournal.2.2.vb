' Part of a journal window: it holds the account, journal type, date and currency values other
' code sets, keeps one instance alive by hiding it on user close, and formats its grid. Closing by
' the user hides the form, which raises the flag that makes the next move re-maximize it. The grid
' layout of column order, visibility and width is saved to and restored from S_DisPlay, keyed by
' the journal type. LoadColumnLoc relies on setGridStyle and setColWidth to apply each stored row.
Imports CommonClass.ModCommon
Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form

    Public Property acctID() As Integer
        Get
            Return _acctID
        End Get
        Set(ByVal value As Integer)
            _acctID = value
        End Set
    End Property
    Public Property JourType() As Integer
        Get
            Return _jourType
        End Get
        Set(ByVal value As Integer)
            _jourType = value
        End Set
    End Property
    Public Property fDate() As String
        Get
            Return _fDate
        End Get
        Set(ByVal value As String)
            _fDate = value
        End Set
    End Property
    Public Property tCurrency() As Integer
        Get
            Return _tCurrency
        End Get
        Set(ByVal value As Integer)
            _tCurrency = value
        End Set
    End Property
    ''' <summary>
    ''' Each activation asks the main window, when one is set, to switch its menu to the main set.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs)
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        ' Only a user close is turned into a hide, so the instance and its state survive to be
        ' shown again; other close reasons let the form close.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        ' The flag is raised only by VisibleChanged on hide, so a reshown form is maximized once,
        ' on its first move, and then left alone.
        If blnChangeState = False Then Exit Sub
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub
    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If Me.Visible = False Then
            blnChangeState = True
        End If
    End Sub
    Private Sub FrmJournal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' _IsLoadOff stays False while LoadJourInfo runs. It becomes True only if that
            ' call returns normally; an exception leaves it False.
            _IsLoadOff = False
            LoadJourInfo()
            _IsLoadOff = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
        ' These handlers are attached outside the Try, so printing is wired even when LoadJourInfo
        ' fails.
        AddHandler iPrintDoc.PrintPage, AddressOf Me.Printdocument_PrintPage
        AddHandler mPrintDoc.PrintPage, AddressOf Me.document_PrintPage
        AddHandler mPreViewDoc.PrintPage, AddressOf Me.PreView_PrintPage
    End Sub
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        Try
            For i As Integer = 0 To _dt.Columns.Count - 1
                If _dt.Columns(i).DataType.Equals(Type.GetType("System.Decimal")) Then
                    ' Grid columns are found by the DataTable column name, so a Decimal column
                    ' with no matching grid column throws and the empty Catch silently ends the
                    ' loop.
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                    dgvInfo.Columns(_dt.Columns(i).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DataGridViewNoSort()
        Try
            For i As Integer = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub SetSpeRowsColor()
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                ' Rows whose FID cell gives an empty string are drawn in blue; a grid without an
                ' FID column throws and the rest are left uncoloured.
                If Nes(dgvInfo.Rows.Item(i).Cells("FID").Value) = "" Then
                    dgvInfo.Rows(i).DefaultCellStyle.ForeColor = Color.Blue
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub loadVoucherInfo()
        InitNoteID()
        ' The background image loads only when the temporary connection opens.
        If openTempConnect() = True Then
            LoadBackgroundImage()
        End If
    End Sub
    Private Sub SaveColumLoc()
        Try
            Dim strSql As String
            Dim strSqls As Collection
            strSql = "Delete from S_DisPlay where NoteID='" & _jourType & "'"
            strSqls = New Collection
            ' The delete is run now and also kept as the first batch statement, so the batch
            ' clears this NoteID again before inserting.
            strSqls.Add(strSql)
            If ExecuteQuerys(strSql, ConnType.DATA, True) Then
                ' Starting at 1 skips column 0, so its layout is never stored or restored.
                For i As Integer = 1 To dgvInfo.Columns.Count - 1
                    strSqls.Add("Insert into S_DisPlay(NoteID,ColumnName,DisPlayIndex,IsDisPlay,ColumnWidth) values ('" & _jourType & "','" & dgvInfo.Columns(i).Name & "'," & dgvInfo.Columns(i).DisplayIndex & "," & sNes(dgvInfo.Columns(i).Visible) & ",'" & dgvInfo.Columns(i).Width & "')")
                Next
                If ExecuteNonQuerys(strSqls, oOlecon) <= -1 Then
                    MessageBox.Show("保存列失败。", "信息提示", MessageBoxButtons.OK)
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Public Sub LoadColumnLoc()
        Try
            Dim iDisPlayIndex As Integer = -1
            Dim strColName As String = ""

            Dim iIsDisplay As Integer = -1
            ' Ordering by DisPlayIndex assigns the lowest positions first, so each later
            ' assignment shifts the earlier ones as little as possible.
            Dim strSql As String = "Select * from S_DisPlay where NoteID='" & _jourType & "' order by DisPlayIndex"
            Dim _dt As DataTable
            _dt = SelectRecord(strSql, ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Exit Sub
            For i As Integer = 0 To _dt.Rows.Count - 1
                strColName = Nes(_dt.Rows(i).Item("ColumnName"))
                iDisPlayIndex = CInt(vNes(_dt.Rows(i).Item("DisPlayIndex")))
                iIsDisplay = CInt(vNes(_dt.Rows(i).Item("IsDisPlay")))
                ' A stored name with no grid column makes this throw; the Catch logs it and the
                ' remaining rows are skipped.
                dgvInfo.Columns(strColName).DisplayIndex = iDisPlayIndex
                dgvInfo.Columns(strColName).Visible = Not bNes(iIsDisplay)
                ' For stored values 0 or 1, setGridStyle sets Visible again, so that value decides
                ' the final visibility over the line above.
                setGridStyle(CInt(_dt.Rows(i).Item("IsDisPlay")), dgvInfo.Columns(strColName).Index)
                setColWidth(CStr(_dt.Rows(i).Item("ColumnWidth")), dgvInfo.Columns(strColName).Index)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub setGridStyle(Optional ByVal canSelect As Integer = -1, Optional ByVal k As Integer = -1)
        Try
            dgvInfo.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            ' Column 0 is never made read-only here; all other columns are.
            For i As Integer = 1 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).ReadOnly = True
            Next

            ' canSelect 0 hides column k and 1 shows it; other values, or k of -1, leave
            ' visibility unchanged.
            If canSelect = 0 And (k <> -1) Then
                dgvInfo.Columns(k).Visible = False
            ElseIf canSelect = 1 And (k <> -1) Then
                dgvInfo.Columns(k).Visible = True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub setSort(ByVal sorts As Integer, ByVal col As Integer)
        Try
            ' 1 sorts ascending and 0 descending; any other value sorts nothing but still
            ' refreshes.
            If sorts = 1 Then
                dgvInfo.Sort(dgvInfo.Columns(col), System.ComponentModel.ListSortDirection.Ascending)
            ElseIf sorts = 0 Then
                dgvInfo.Sort(dgvInfo.Columns(col), System.ComponentModel.ListSortDirection.Descending)
            End If
            dgvInfo.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub setColWidth(ByVal V As String, ByVal col As Integer)
        On Error Resume Next
        ' Val reads the leading number, so "120" gives 120 and "abc" gives 0; any error, such as a
        ' bad column index, is ignored.
        dgvInfo.Columns(col).Width = CInt(Val(V))
    End Sub
End Class
