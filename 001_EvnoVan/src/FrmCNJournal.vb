' A journal form that hides itself when the user closes it and maximizes itself again on the first
' move after being hidden. On load it fills its data through LoadJourInfo, then attaches three
' print-page handlers. Grid column layout is saved per journal type in the S_DisPlay table.
' SaveColumLoc deletes the stored rows and inserts one row per column, and LoadColumnLoc reads
' them back in DisPlayIndex order, applying them through setGridStyle, setColWidth and setSort.
' Most helpers log or swallow their exceptions instead of passing them on.
Imports System.ComponentModel
Imports System.Data
Imports System.Object
Imports System.Drawing.Printing
Imports CommonClass.ModCommon
Imports CommonClass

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

    ''' <summary>
    ''' The date is kept as a plain string, with no parsing or checking here.
    ''' </summary>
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
    ''' Each activation calls _Main.ChangeMenu with the MainUI key, and is skipped while _Main is
    ''' Nothing.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.MainUI)
    End Sub
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user-initiated close is cancelled and turned into a hide, so this instance and
        ' its state survive. Closes for any other reason go ahead.
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub
    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        On Error Resume Next
        If Me.DesignMode Then Exit Sub
        ' blnChangeState is set when the form is hidden, so only the first location change
        ' afterwards maximizes the window. Clearing the flag leaves later moves alone.
        If Not blnChangeState Then Exit Sub

        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        blnChangeState = False
    End Sub

    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then blnChangeState = True
    End Sub

    Private Sub FrmJournal_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' _IsLoadOff stays False if LoadJourInfo throws, and becomes True only after it
            ' returns.
            _IsLoadOff = False
            Me.LoadJourInfo()
            _IsLoadOff = True
            ' The print handlers are attached only after LoadJourInfo returns without throwing.
            ' Otherwise the error is logged and no page handlers exist.
            AddHandler iPrintDoc.PrintPage, AddressOf Printdocument_PrintPage
            AddHandler mPrintDoc.PrintPage, AddressOf document_PrintPage
            AddHandler mPreViewDoc.PrintPage, AddressOf PreView_PrintPage

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub FormatMoneyColumn(ByVal _dt As DataTable)
        Dim kk As Integer
        Try
            For kk = 0 To _dt.Columns.Count - 1
                ' Only Decimal table columns get two-decimal, right-aligned cells. A table column
                ' with no matching grid column throws, and the empty catch ends the loop, so later
                ' columns stay unformatted.
                If _dt.Columns(kk).DataType.Equals(System.Type.GetType("System.Decimal")) Then
                    dgvInfo.Columns(_dt.Columns(kk).ColumnName).DefaultCellStyle.Format = "n2"
                    dgvInfo.Columns(_dt.Columns(kk).ColumnName).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    Private Sub DataGridViewNoSort()
        Dim m As Integer
        Try
            For m = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(m).SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        Catch ex As Exception

        End Try
    End Sub

    Private Sub SetSpeRowsColor()
        Dim aa As Integer
        Try
            For aa = 0 To dgvInfo.Rows.Count - 1
                ' Rows whose FID value is empty after Nes are drawn in blue.
                If Nes(dgvInfo.Rows(aa).Cells("FID").Value) = "" Then
                    dgvInfo.Rows(aa).DefaultCellStyle.ForeColor = Color.Blue
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub loadVoucherInfo()
        InitNoteID()
        ' InitNoteID always runs, and the background image loads only when openTempConnect returns
        ' True.
        If openTempConnect() = True Then LoadBackgroundImage()
    End Sub
    Private Sub SaveColumLoc()
        Dim lstrComd As String
        Dim Comdlist As Collection
        Try
            ' The delete runs at once and is also the first command in Comdlist, so the batch
            ' repeats it before the inserts.
            lstrComd = "Delete from S_DisPlay where NoteID='" & _jourType & "'"
            Comdlist = New Collection
            Call Comdlist.Add(lstrComd)
            If ExecuteQuerys(lstrComd, ConnType.DATA, True) = True Then
                Dim jjj As Integer
                ' Starting at 1 means column 0 is never stored. Width is written as a quoted
                ' string.
                For jjj = 1 To dgvInfo.Columns.Count - 1
                    Comdlist.Add("Insert into S_DisPlay(NoteID,ColumnName,DisPlayIndex,IsDisPlay,ColumnWidth) values ('" & _jourType & "','" & dgvInfo.Columns(jjj).Name & "'," & dgvInfo.Columns(jjj).DisplayIndex & "," & sNes(dgvInfo.Columns(jjj).Visible) & ",'" & dgvInfo.Columns(jjj).Width & "')")
                Next
                ' A batch result of -1 or lower shows a failure message to the user.
                If ExecuteNonQuerys(Comdlist, oOlecon) <= -1 Then
                    MessageBox.Show("保存列失败。", "信息提示", MessageBoxButtons.OK)
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Sub LoadColumnLoc()
        Dim lintDispIndex As Integer = -1, lstrColumName As String = "", lintIsDisp As Integer = -1, lstrOrder As String = ""
        Dim lstrSelect As String
        Dim ldt As DataTable
        Try
            ' Rows arrive in ascending DisPlayIndex order, so each DisplayIndex assignment is made
            ' after the lower ones are already placed.
            lstrSelect = "Select * from S_DisPlay where NoteID='" & _jourType & "' order by DisPlayIndex"
            ldt = SelectRecord(lstrSelect, ConnType.DATA, True).Tables(0)
            If ldt Is Nothing Then Exit Sub
            Dim lk As Integer
            For lk = 0 To ldt.Rows.Count - 1

                lstrColumName = Nes(ldt.Rows(lk).Item("ColumnName"))
                lintDispIndex = CInt(vNes(ldt.Rows(lk).Item("DisPlayIndex")))
                lintIsDisp = CInt(vNes(ldt.Rows(lk).Item("IsDisPlay")))
                lstrOrder = Nes(ldt.Rows(lk).Item("OrderColumn"))

                ' A ColumnName not found in the grid throws, and the catch logs it and skips all
                ' remaining rows.
                dgvInfo.Columns(lstrColumName).DisplayIndex = lintDispIndex
                ' This sets Visible from bNes, but setGridStyle then overrides it when IsDisPlay
                ' is 0 (hide) or 1 (show). Any other value keeps this setting.
                dgvInfo.Columns(lstrColumName).Visible = bNes(lintIsDisp) = False
                setGridStyle(CInt(ldt.Rows(lk).Item("IsDisPlay")), dgvInfo.Columns(lstrColumName).Index)
                setColWidth(CStr(ldt.Rows(lk).Item("ColumnWidth")), dgvInfo.Columns(lstrColumName).Index)
                ' Every row marked "asc" or "desc" re-sorts the whole grid, so the last such row
                ' wins.
                If lstrOrder = "asc" Then
                    setSort(0, dgvInfo.Columns(lstrColumName).Index)
                ElseIf lstrOrder = "desc" Then
                    setSort(1, dgvInfo.Columns(lstrColumName).Index)
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' With the default -1 arguments, visibility is untouched. Every call still forces full-row
    ''' selection and makes every column except 0 read-only.
    ''' </summary>
    Private Sub setGridStyle(Optional ByVal canSelect As Integer = -1, Optional ByVal k As Integer = -1)
        Dim i As Integer
        Try
            dgvInfo.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            For i = 1 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).ReadOnly = True
            Next
            If canSelect = 0 And k <> -1 Then
                dgvInfo.Columns(k).Visible = False
            ElseIf canSelect = 1 And k <> -1 Then
                dgvInfo.Columns(k).Visible = True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 1 sorts descending and 0 ascending. Any other value only refreshes.
    ''' </summary>
    Private Sub setSort(ByVal sorts As Integer, ByVal col As Integer)
        Try
            If sorts = 1 Then
                dgvInfo.Sort(dgvInfo.Columns(col), ListSortDirection.Descending)
            ElseIf sorts = 0 Then
                dgvInfo.Sort(dgvInfo.Columns(col), ListSortDirection.Ascending)
            End If
            dgvInfo.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub setColWidth(ByVal V As String, ByVal col As Integer)
        ' Val reads the leading number, for example "120" gives 120, "12px" gives 12 and "abc"
        ' gives 0. Any error from the assignment is ignored.
        On Error Resume Next
        dgvInfo.Columns(col).Width = CInt(Val(V))
    End Sub

End Class
