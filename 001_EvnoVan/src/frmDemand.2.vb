' Shows one note type's bill records in the dgHead grid and prepares them for printing. On load
' the form queries the rows through _Data, binds them while keeping any earlier column layout,
' formats decimal columns, titles the fixed columns, reads print background settings from S_Base,
' hooks the three print documents, then applies the saved layout from S_DisPlay. The shared dt
' table is filled by _Data or loadData and later read by FormatMoneyColumn, so data must be loaded
' first. _IsLoadOff stays False until this setup ends.
Imports CommonClass
Imports System.Data.OleDb
Imports System.Drawing.Printing
Imports System.Math

Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form

    #Region "定义变量"
    Private WithEvents MenuItemA_D As CommonClass.MenuItemArray

    Public Property IsOpen() As Boolean
        Get
            Return _IsOpen
        End Get
        Set(ByVal Value As Boolean)
            _IsOpen = Value
        End Set
    End Property
    Public Property Filter() As String
        Get
            Return _filter
        End Get
        Set(ByVal Value As String)
            _filter = Value
        End Set
    End Property
    Public Property BillID() As String
        Get
            Return FNoteID
        End Get
        Set(ByVal Value As String)
            FNoteID = Value
        End Set
    End Property
    Public Property BillName() As String
        Get
            Return labBillName.Text
        End Get
        Set(ByVal Value As String)
            labBillName.Text = Value
            ' Kept as the caption loadData puts back, so a template chosen later stays shown.
            BillTextName = Value
        End Set
    End Property
    Public Property NoteIsAlive() As Boolean
        Get
            Return _NoteIsAlive
        End Get
        Set(ByVal Value As Boolean)
            _NoteIsAlive = Value
        End Set
    End Property

    ''' <summary>
    ''' Reads the print background settings from S_Base; with no dataset or no rows the fields keep
    ''' their earlier values, and any error is only logged.
    ''' </summary>
    Private Sub LoadBackgroundImage()
        Try
            Dim sSQL As String
            sSQL = "Select * From S_Base"
            Dim ds As System.Data.DataSet
            Dim dt As System.Data.DataTable
            ds = SelectRecord(sSQL, ConnType.Template, True)
            If ds Is Nothing Then Exit Sub
            dt = ds.Tables(0)
            If dt.Rows.Count <= 0 Then Exit Sub
            ' Only the first row of S_Base is used, whatever the table holds.
            _PrintBackImg = vNes(dt.Rows(0)("FIsPBackImg"))
            _BackColor = vNes(dt.Rows(0)("FBackColor"))
            _ImgWidth = vNes(dt.Rows(0)("FWidth"))
            _ImgHeight = vNes(dt.Rows(0)("FHeight"))
            _BackImg = getBackImage(vNes(dt.Rows(0)("FImgID")))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Each time the form gains focus the main window switches to its list menu, unless no main
    ''' window is set.
    ''' </summary>
    Private Sub frmDemand_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If _Main Is Nothing Then Exit Sub
        _Main.ChangeMenu(ChangeMenuKey.ListUI)
    End Sub


    Private Sub frmDemand_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            _IsLoadOff = False

            Cursor = Cursors.WaitCursor

            ' Must run first: it binds the grid and sets dt, and the later steps look up columns
            ' and types that exist only after this bind.
            loadData()
            LoadBackgroundImage()
            FormatMoneyColumn()
            dgHead.Columns("d.InfoID").HeaderText = "分录页码"
            dgHead.Columns("FWhoNewBill").HeaderText = "制单人"
            dgHead.Columns("FWho").HeaderText = "领用人"
            dgHead.Columns("FNoteNum").HeaderText = "票据号码"
            dgHead.Columns("BillState").HeaderText = "票据状态"
            dgHead.Columns("Dates").HeaderText = "开单日期"

            ' Handlers are added here, so they attach once per form load.
            AddHandler mPrintDoc.PrintPage, AddressOf Printdocument_PrintPage
            AddHandler mPreViewDoc.PrintPage, AddressOf PreViewDoc_PrintPage
            AddHandler MyPrintDocument.PrintPage, AddressOf PrintReport_PrintPage
            LoadColumnLoc()
            SaveColumLoc()

            _IsLoadOff = True
            ' Once the form has loaded, the filter form no longer treats the next query as a new
            ' one.
            If Not (_frmFilter Is Nothing) Then _frmFilter.IsNew = False

            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub FormatMoneyColumn()
        Try
            Dim i As Integer
            For i = 0 To dt.Columns.Count - 1
                ' Decimal columns show two decimals with group separators, so 1234.5 appears as
                ' 1,234.50.
                If dt.Columns(i).DataType.Equals(Type.GetType("System.Decimal")) Then
                    dgHead.Columns(dt.Columns(i).ColumnName).DefaultCellStyle.Format = "n2"
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Public Sub LoadColumnLoc()
        Try
            ' The selector column is unfrozen while other columns move, then put back at position
            ' 0 and frozen after the loop.
            dgHead.Columns("choose").Frozen = False

            Dim displayIndex As Integer = -1
            Dim colName As String = ""
            Dim visible As Integer = -1
            ' Rows come in DisPlayIndex order, so setting each column's index in turn leaves them
            ' in that order; a quote in BillID is doubled so the literal stays closed.
            Dim strColLoc As String = "Select * from S_DisPlay where NoteID='" & Replace(BillID, "'", "''") & "' order by DisPlayIndex"
            Dim temdt As System.Data.DataTable = SelectRecord(strColLoc, ConnType.DATA, True).Tables(0)
            If temdt Is Nothing Then Exit Sub
            Dim i As Integer
            For i = 0 To temdt.Rows.Count - 1
                colName = Nes(temdt.Rows(i)("ColumnName"))
                displayIndex = vNes(temdt.Rows(i)("DisPlayIndex"))
                visible = vNes(temdt.Rows(i)("IsDisPlay"))
                dgHead.Columns(colName).DisplayIndex = displayIndex
                ' A column is hidden when bNes of its IsDisPlay value is true.
                dgHead.Columns(colName).Visible = Not bNes(visible)
                setGridStyle(temdt.Rows(i)("IsDisPlay"), dgHead.Columns(colName).Index)
                setColWidth(temdt.Rows(i)("ColumnWidth"), dgHead.Columns(colName).Index)
                ' The sort chosen in the field properties ("asc"/"desc"); any other value keeps the order.
                setSort(IIf(Nes(temdt.Rows(i)("OrderColumn")) = "asc", 1, IIf(Nes(temdt.Rows(i)("OrderColumn")) = "desc", 0, -1)), dgHead.Columns(colName).Index)
            Next

            dgHead.Columns("choose").DisplayIndex = 0
            dgHead.Columns("choose").Frozen = True

            ' The entry page number column is always hidden, whatever S_DisPlay says.
            dgHead.Columns("d.InfoID").Visible = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Public Function _Data() As DataTable
        Try
            Dim strSelect As String = "select d.InfoID,d.FNoteID,FGuid,DataType,FName,FConText," & _
                     "FIntContext,FIsShow,FWho,FDate,BillState,FWhoNewBill,FNoteNum " & _
                     "from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID) " & _
                     "left join S_NoteName n on d.FNoteID=n.FNoteID where FIsShow=0 "

            ' When both Managers() and cShowOwnBill() return False, the query is limited to rows
            ' whose FWho is the current user.
            If Not Managers() AndAlso Not cShowOwnBill() Then strSelect = strSelect & " And FWho='" & Replace(mUserName, "'", "''") & "' "

            ' An empty BillID falls back to NoteID, so the form still shows one note type.
            If BillID = "" Then
                strSelect = strSelect & " And d.FNoteID='" & Replace(NoteID, "'", "''") & "'"
            Else
                strSelect = strSelect & " And d.FNoteID='" & Replace(BillID, "'", "''") & "'"
            End If
            strSelect = strSelect & " order by d.InfoID"

            ' Also stores the dataset and table in the form's ds and dt fields, which later steps
            ' read.
            ds = SelectRecord(strSelect, ConnType.DATA, True)
            dt = ds.Tables(0)

            Return dt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
    Public Sub loadData(Optional ByVal bselect As Integer = -1)
        Try
            Dim tmpDataTable As System.Data.DataTable = Nothing
            ' With no preloaded dataT the rows come from the database through ProcedureData;
            ' otherwise dataT is used and no query runs.
            If dataT Is Nothing Then
                tmpDataTable = _Data()
                If tmpDataTable Is Nothing Then Exit Sub

                dt = tmpDataTable
                dt = ProcedureData(dt)
            Else
                ' The filtered copy replaces dataT, so each later call filters the already
                ' narrowed rows again.
                If Filter <> "" Then
                    Dim dv As System.Data.DataView = dataT.DefaultView
                    dv.RowFilter = Filter
                    dataT = dv.ToTable
                End If

                dt = dataT
            End If

            ' Later binds keep the columns of the first one with their order, visibility, width
            ' and header. Mono drops generated columns on every rebind, so their layout is taken here
            ' and put back on the columns the bind generates again.
            Dim lay As New List(Of Object())
            For Each c As DataGridViewColumn In dgHead.Columns
                lay.Add(New Object() {c.Name, c.DisplayIndex, c.Visible, c.Width, c.HeaderText})
            Next
            ' Sorted by display index so that putting indexes back in ascending order keeps the
            ' old order.
            lay.Sort(Function(x, y) CInt(x(1)).CompareTo(CInt(y(1))))
            ' Columns are generated only for this bind; turning it off afterwards keeps later
            ' changes to dt from adding columns.
            dgHead.AutoGenerateColumns = True
            dgHead.DataSource = Nothing
            dgHead.DataSource = dt
            dgHead.AutoGenerateColumns = False
            Dim wasLoaded As Boolean = _IsLoadOff
            _IsLoadOff = False
            For Each l As Object() In lay
                If dgHead.Columns.Contains(CStr(l(0))) Then
                    With dgHead.Columns(CStr(l(0)))
                        ' The index is clamped to the new column count: an old index 14 becomes 11
                        ' when the bind gives 12 columns. Columns missing from the new bind are
                        ' skipped.
                        .DisplayIndex = Math.Min(CInt(l(1)), dgHead.Columns.Count - 1)
                        .Visible = CBool(l(2))
                        .Width = CInt(l(3))
                        .HeaderText = CStr(l(4))
                    End With
                End If
            Next
            _IsLoadOff = wasLoaded

            ' The row at bselect becomes the only selected one; an index outside the rows raises
            ' an error, which is logged, shown and saved as a failed search.
            If bselect <> -1 Then
                Dim i As Integer
                For i = 0 To dgHead.Rows.Count - 1
                    dgHead.Rows(i).Selected = False
                Next
                dgHead.Rows(bselect).Selected = True
            End If

            setGridStyle(-1, -1)
            BillName = BillTextName

            Panel1.Visible = False
            NoteIsAliveEnabled()
            showHide()

            ' The search is logged as a success only after every step above has finished.
            Save_Logs(LogMsgType.SearchNote, eStatusType.Success)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56001", "加载数据出错。", "")
            Save_Logs(LogMsgType.SearchNote, eStatusType.Failure)
        End Try
    End Sub

    #End Region
End Class
