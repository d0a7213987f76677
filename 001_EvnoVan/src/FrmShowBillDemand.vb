' Shows bill records for a chosen query scheme as a flat, pivoted grid, with per-field totals,
' Excel export, preview and printing. loadData reads a layout grid (row 0 holds captions, other
' cells carry ids in their Tag), queries each tagged cell, and hands the rows to ProcedureData,
' which pivots them into one row per record. The caller stores the result in Billdt, and loadInfo
' binds it to dgvInfo. showCount then sums the fields listed in fStr into Panel1 and leaves a text
' summary in dgvInfo.Tag, which tsSave uses as the export title. Closing only hides the form, so
' its state is reused when it is shown again.
Imports CommonClass
Imports CommonClass.ModCommon
Imports System.Data.OleDb

Public Class FrmShowBillDemand

    ''' <summary>
    ''' Signature of the event used to pass window and help menu commands up to the form's owner.
    ''' </summary>
    Public Delegate Sub MainMenuClickEventHandler(ByVal MenuName As String)

    Public Event MainMenuClick As MainMenuClickEventHandler

    ''' <summary>
    ''' Holds every menu item by name; its Click event fires for all of them and MenuItemA_D_Click
    ''' dispatches on the item's Name.
    ''' </summary>
    Private WithEvents MenuItemA_D As MenuItemArray

    ''' <summary>
    ''' Title label rebuilt by AddLabBillName inside PictureBox1.
    ''' </summary>
    Private labSoluctionName As Label

    ''' <summary>
    ''' Comma-separated list of column names to total; loadCount fills it from the scheme record,
    ''' and showCount reads it.
    ''' </summary>
    Public fStr As String


    ''' <summary>
    ''' Recreated by SetupThePrinting before each print or preview, so paging always starts again
    ''' from the first row.
    ''' </summary>
    Dim MyDataGridViewPrinter As DataGridViewPrinter
#Region "成员变量"

    Private MyPrintDocument As New System.Drawing.Printing.PrintDocument
#End Region

    ''' <summary>
    ''' The selection form that created this one, stored as passed to the constructor.
    ''' </summary>
    Friend BillFltTemp As FrmBillDemand
    Private _SoluctionBillName As String
    Private _billdt As DataTable
    Private _DataInfo As DataGridView
    Private _SoluctionID As Integer
    Private _SoluctionName As String
    ''' <summary>
    ''' DataView row filter expression applied to Billdt by showCount and tsRefresh_Click; an empty
    ''' string means no filtering.
    ''' </summary>
    Private _billFilter As String
    ''' <summary>
    ''' Status texts shown in the BillState column; ProcedureData maps the stored state codes 0, 1
    ''' and 2 to NewBill, BillPrint and BillCancel.
    ''' </summary>
    Private Const BillCancel As String = "已作废"
    Private Const BillPrint As String = "已打印"
    Private Const NewBill As String = "已开单"
#Region "构造函数"
    ''' <summary>
    ''' True while printing for preview, in which case SetupThePrinting skips the print dialog.
    ''' </summary>
    Private IsPrintView As Boolean = False
    ''' <summary>
    ''' Takes the selection form that opened this one. Because On Error Resume Next is used, a
    ''' failing step such as loading the icon is skipped and the rest still runs. The Load handler
    ''' is attached here rather than through Handles.
    ''' </summary>
    Sub New(ByVal _Billflt As FrmBillDemand)
        InitializeComponent()

        On Error Resume Next
        SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.Icon = GetIcon()
        Call LoadMenuItems()
        BillFltTemp = _Billflt

        AddHandler Me.Load, AddressOf FrmShowBillDemand_Load
    End Sub

    ''' <summary>
    ''' The form is only hidden on close, so this runs once: it joins the list print to its page
    ''' handler, shows the scheme title over the grid and names the grid's columns.
    ''' </summary>
    Private Sub FrmShowBillDemand_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            AddHandler MyPrintDocument.PrintPage, AddressOf Printdocument_PrintPage
            AddLabBillName()
            setGridStyle()
            ' Headers and the hidden id column are set again: the grid is bound before the
            ' form is first shown, and Mono binds it anew (with plain column names) on showing.
            If dgvInfo.Columns.Contains("d.InfoID") Then loadInfo(False)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "990016", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Routes menu clicks by item name to the matching toolbar handlers, so menu and toolbar share
    ''' one code path. Window and help commands are raised through MainMenuClick for the owner to
    ''' handle. Parent items such as File and Bills fall into Case Else and do nothing.
    ''' </summary>
    Private Sub MenuItemA_D_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItemA_D.Click
        Try
            Dim tmpItem As RichMenuItem = CType(sender, RichMenuItem)
            Select Case tmpItem.Name
                Case "Export"
                    Call tsSave_Click(sender, e)
                Case "PrintView"
                    Call tsPreview_Click(sender, e)
                Case "Print"
                    Call tsPrint_Click(sender, e)
                Case "Select"
                    Call tsChoose_Click(sender, e)
                Case "Refresh"
                    Call tsRefresh_Click(sender, e)
                Case "Exit"
                    Call tsExit_Click(sender, e)
                Case "Filter"
                    Call tsFilter_Click(sender, e)
                Case "Property"
                    Call tsProperty_Click(sender, e)
                Case "FiledSum"
                    Call tsCount_Click(sender, e)
                Case "Windows", "WindowCascade", "WindowTileHor", "WindowTileVer", "WindowArrange", _
                    "WindowArrange", "WindowCloseAll", "About", "HelpDoc", "AutoUpdate", "Company"
                    RaiseEvent MainMenuClick(tmpItem.Name)
                Case Else
                    Exit Sub
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99001", "菜单栏出错。")
        End Try

    End Sub

    ''' <summary>
    ''' Builds the four top-level menus from scratch, clearing QueryMenu first so that a second call
    ''' cannot add duplicate entries. Each item is first registered in MenuItemA_D by name and then
    ''' attached to its parent in display order, with "-" entries as separators.
    ''' </summary>
    Private Sub LoadMenuItems()
        Try
            Me.QueryMenu.MenuItems.Clear()
            Me.MenuItemA_D = New MenuItemArray()
            With Me.MenuItemA_D
                .Add("File", "文件(&F)")
                .Add("Export", "引出(&E)")
                .Item("Export").Shortcut = Shortcut.CtrlE
                .Add("PrintView", "预览(&V)")
                .Add("Print", "打印(&P)")
                .Item("Print").Shortcut = Shortcut.CtrlP
                .Add("Select", "选择(&S)")
                .Add("Refresh", "刷新(&R)")
                .Add("Exit", "退出(&X)")
            End With
            With CType(Me.MenuItemA_D("File"), Menu).MenuItems
                .Add(CType(Me.MenuItemA_D("Export"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA_D("PrintView"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Print"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA_D("Select"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Refresh"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA_D("Exit"), MenuItem))
            End With
            With Me.MenuItemA_D
                .Add("Bills", "票据(&B)")
                .Add("Filter", "过滤(&F)")
                .Add("Property", "字段属性(&P)")
                .Add("FiledSum", "字段求和(&M)")
            End With
            With CType(Me.MenuItemA_D("Bills"), Menu).MenuItems
                .Add(CType(Me.MenuItemA_D("Filter"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Property"), MenuItem))
                .Add(CType(Me.MenuItemA_D("FiledSum"), MenuItem))
            End With
            With Me.MenuItemA_D
                .Add("Windows", "窗体(&W)")
                ' MdiList makes this menu list the open MDI child windows automatically.
                CType(.Item("Windows"), MenuItem).MdiList = True
                .Add("WindowCascade", "层叠")
                .Add("WindowTileHor", "横向平铺")
                .Add("WindowTileVer", "纵向平铺")
                .Add("WindowArrange", "排列图标")
                .Add("WindowCloseAll", "全部关闭")
            End With
            With CType(Me.MenuItemA_D("Windows"), Menu).MenuItems
                .Add(CType(Me.MenuItemA_D("WindowCascade"), MenuItem))
                .Add(CType(Me.MenuItemA_D("WindowTileHor"), MenuItem))
                .Add(CType(Me.MenuItemA_D("WindowTileVer"), MenuItem))
                .Add(CType(Me.MenuItemA_D("WindowArrange"), MenuItem))
                .Add(CType(Me.MenuItemA_D("WindowCloseAll"), MenuItem))
            End With
            With Me.MenuItemA_D
                .Add("Help", "帮助(&H)")
                .Add("AutoUpdate", "软件更新")
                .Add("HelpDoc", "使用手册")
                .Item("HelpDoc").Shortcut = Shortcut.F1
                .Add("Company", "官方网站")
                .Add("About", "关于(&A)")
            End With
            With CType(Me.MenuItemA_D("Help"), Menu).MenuItems
                .Add(CType(Me.MenuItemA_D("AutoUpdate"), MenuItem))
                .Add(CType(Me.MenuItemA_D("HelpDoc"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Company"), MenuItem))
                .Add(CType(Me.MenuItemA_D("About"), MenuItem))
            End With
            With Me.QueryMenu.MenuItems
                .Add(CType(Me.MenuItemA_D("File"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Bills"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Windows"), MenuItem))
                .Add(CType(Me.MenuItemA_D("Help"), MenuItem))
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99002", "加载菜单栏出错。")
        End Try

    End Sub

#End Region

    ''' <summary>
    ''' Builds the two-line title from the scheme name and bill name. The last character of the bill
    ''' name is dropped, so "AB," becomes "AB". An empty bill name makes Remove throw, and that
    ''' error is only logged. PictureBox1 is cleared first so that repeated calls replace the label
    ''' instead of stacking labels.
    ''' </summary>
    Public Sub AddLabBillName()
        Try
            Dim labTitle As String = ""
            labTitle = "方案名称:" & SoluctionName + vbNewLine
            labTitle += "票据名称:" & SoluctionBillName.Remove(SoluctionBillName.Length - 1)
            labSoluctionName = New Label

            With labSoluctionName
                PictureBox1.Controls.Clear()
                PictureBox1.Controls.Add(labSoluctionName)
                .TextAlign = ContentAlignment.MiddleRight
                .Dock = DockStyle.Right
                .Text = labTitle
                ' The label fills the picture box and is right-aligned, so the title sits at the
                ' right edge of the header area.
                .Width = PictureBox1.Width

                .Height = PictureBox1.Height
                .BackColor = Color.Transparent
                .Font = New Font("宋体", 10)
                .ForeColor = Color.Black
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try

    End Sub

    Public Property SoluctionBillName() As String

        Get
            Return _SoluctionBillName
        End Get
        Set(ByVal value As String)
            _SoluctionBillName = value
        End Set
    End Property

    Public Property Billdt() As DataTable

        Get
            Return _billdt
        End Get
        Set(ByVal value As DataTable)
            _billdt = value

        End Set
    End Property

    Public Property DataInfo() As DataGridView

        Get
            Return _DataInfo
        End Get
        Set(ByVal value As DataGridView)
            _DataInfo = value

        End Set
    End Property

    Public Property SoluctionID() As Integer

        Get
            Return _SoluctionID
        End Get
        Set(ByVal value As Integer)
            _SoluctionID = value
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

    Public Property BillFilter() As String

        Get
            Return _billFilter
        End Get
        Set(ByVal value As String)
            _billFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Produces the flat bill table for a layout grid. Each data row, from row 1 onward, yields one
    ''' or more output rows: one database query per tagged cell, collected into _dataDt and then
    ''' pivoted by ProcedureData. On any error the cursor is restored and Nothing is returned.
    ''' </summary>
    Public Function loadData(ByVal _sdv As DataGridView) As DataTable
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim _alldt As New DataTable()
            Dim _dataDt As New DataTable()
            Dim _dtFlag As New DataTable()
            Dim InfoID As String = ""
            Dim NoteID As String = ""
            Dim sSql As String = ""
            Dim sWhere As String = ""
            Dim sCol As String
            Dim i As Integer
            Dim j As Integer
            ' These six fixed columns must stay first and in this order. Pivoted rows are merged
            ' by column name, and ProcedureData builds its rows with the same six leading columns.
            _alldt.Columns.Add("d.InfoID")
            _alldt.Columns.Add("FWhoNewBill")
            _alldt.Columns.Add("FWho")
            _alldt.Columns.Add("FNoteNum")
            _alldt.Columns.Add("BillState")
            _alldt.Columns.Add("Dates")


            ' One extra column per caption, in grid order. ProcedureData names its field columns
            ' after these captions, and its values are matched to them by name.
            For i = 1 To _sdv.Columns.Count - 1
                sCol = _sdv.Rows(0).Cells(i).Value
                _alldt.Columns.Add(sCol)
            Next

            ' Row 0 holds captions only, so data starts at row 1. The first cell's Tag is the
            ' value matched against d.FNoteID for the whole row.
            For i = 1 To _sdv.Rows.Count - 1
                InfoID = _sdv.Rows(i).Cells(0).Tag
                _dataDt = New DataTable()
                For j = 1 To _sdv.Columns.Count - 1

                    NoteID = _sdv.Rows(i).Cells(j).Tag
                    ' Cells without a Tag have no source field and add nothing for this row.
                    If NoteID = "" Then
                        Continue For
                    End If

                    ' Single quotes are doubled so that the tag values can be embedded as SQL
                    ' string literals.
                    sWhere = " And FGuid='" & Replace(NoteID, "'", "''") & "'"

                    sSql = "select * from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID)" & _
                " left join S_NoteName n on d.FNoteID=n.FNoteID where " & _
                " FIsShow=0 And d.FNoteID='" & Replace(InfoID, "'", "''") & "' " & sWhere

                    _dtFlag = SelectRecord(sSql).Tables(0)
                    ' Every query uses the same select over the same join, so the first result's
                    ' schema is valid for all later rows added by InsertIntoDt.
                    If _dataDt.Columns.Count = 0 Then _dataDt = _dtFlag.Clone
                    ' Overwrites FName with this column's caption, so ProcedureData creates a
                    ' column whose name matches one added to _alldt above.
                    Call setColumnName(_dtFlag, _sdv.Rows(0).Cells(j).Value)
                    Call InsertIntoDt(_dtFlag, _dataDt)

                Next
                _dtFlag = ProcedureData(_dataDt)
                ' Merge has no primary key to match on, so the pivoted rows are appended. With
                ' MissingSchemaAction.Ignore, any pivoted column that _alldt lacks is dropped
                ' instead of added.
                If _dtFlag IsNot Nothing Then _alldt.Merge(_dtFlag, False, MissingSchemaAction.Ignore)
            Next
            Me.Cursor = Cursors.Default
            MainUI.ShowBillCount(_alldt.Rows.Count)
            Return _alldt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            Return Nothing
        End Try

    End Function

    ''' <summary>
    ''' Stamps every row of a query result with the grid caption in FName; this renaming is what
    ''' ties a value to its output column.
    ''' </summary>
    Private Sub setColumnName(ByRef _dt As DataTable, ByVal _ColumnName As String)
        Try

            For i As Integer = 0 To _dt.Rows.Count - 1
                With _dt.Rows(i)
                    .BeginEdit()
                    .Item("FName") = _ColumnName
                    .EndEdit()
                End With
            Next


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99003", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Pivots raw field rows into one row per d.InfoID. Each source row supplies one field value,
    ''' placed in the column named by its FName, plus the shared bill fields. When several source
    ''' rows share an id, the shared fields end up holding the values of the last row processed.
    ''' </summary>
    Public Function ProcedureData(ByVal gt As DataTable) As DataTable
        Try


            Dim tmpTable As New DataTable()
            Dim tmpRow As DataRow
            Dim id As Integer
            Dim colName As String
            Dim tmpStr As String
            Dim ds As Date
            tmpTable.Columns.Add("d.InfoID")
            tmpTable.Columns.Add("FWhoNewBill")
            tmpTable.Columns.Add("FWho")
            tmpTable.Columns.Add("FNoteNum")
            tmpTable.Columns.Add("BillState")
            tmpTable.Columns.Add("Dates")

            For Each dr As DataRow In gt.Rows

                id = vNes(dr("d.InfoID"))
                colName = Nes(dr("FName"))
                tmpStr = ""

                ' Columns are created as new captions appear, so the output's column order follows
                ' the order of the first occurrence of each caption.
                If Not tmpTable.Columns.Contains(colName) Then
                    tmpTable.Columns.Add(colName)
                End If

                ' GetRow does a linear scan, so the pivot costs rows times distinct ids.
                tmpRow = GetRow(tmpTable, id)

                If tmpRow Is Nothing Then
                    tmpRow = tmpTable.NewRow()
                    tmpRow("d.InfoID") = id
                    tmpTable.Rows.Add(tmpRow)
                End If

                ' A nonzero FIntContext is treated as numeric and shown with grouping and two
                ' decimals, so 1234.5 becomes "1,234.50". A zero FIntContext falls back to the
                ' text in FContext.
                If vNes(dr("FIntContext")) = 0 Then
                    tmpRow(colName) = Nes(dr("FContext"))
                Else
                    tmpRow(colName) = CDbl(vNes(dr("FIntContext"))).ToString("#,##0.00")
                End If
                ' State codes other than 0, 1 or 2 leave tmpStr empty, so the status cell is
                ' blank.
                Select Case vNes(dr("BillState"))
                    Case 0
                        tmpStr = NewBill
                    Case 1
                        tmpStr = BillPrint
                    Case 2
                        tmpStr = BillCancel
                End Select


                tmpRow("FWhoNewBill") = Nes(dr("FWhoNewBill"))
                tmpRow("FWho") = Nes(dr("FWho"))
                tmpRow("FNoteNum") = Nes(dr("FNoteNum"))
                tmpRow("BillState") = tmpStr
                If Not Nes(dr("FDate")) = "" Then

                    ds = CDate(Nes(dr("FDate")))

                End If

                tmpRow("Dates") = Format(ds, "yyyy-MM-dd")

            Next

            Return tmpTable
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try

    End Function
    ''' <summary>
    ''' Returns the first row whose d.InfoID equals id. It returns Nothing when the table or column
    ''' is absent, when no row matches, or when an error occurs.
    ''' </summary>
    Private Function GetRow(ByVal gt As DataTable, ByVal id As Integer) As DataRow

        Try

            If Not gt Is Nothing AndAlso gt.Columns.Contains("d.InfoID") Then

                For Each dr As DataRow In gt.Rows
                    If vNes(dr("d.InfoID")) = id Then
                        Return dr
                    End If
                Next

            End If

            Return Nothing
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try

    End Function



    ''' <summary>
    ''' Copies rows by value array, so the target must have the same column count and order as the
    ''' source.
    ''' </summary>
    Private Sub InsertIntoDt(ByVal _dt As DataTable, ByRef _alldt As DataTable)
        Try
            For i As Integer = 0 To _dt.Rows.Count - 1
                _alldt.Rows.Add(_dt.Rows(i).ItemArray)
            Next

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99004", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' On each activation, asks _Main to switch its menus to the list layout; the call is skipped
    ''' while _Main is not set.
    ''' </summary>
    Private Sub FrmShowBillDemand_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated

        If _Main Is Nothing Then Exit Sub

        _Main.ChangeMenu(ChangeMenuKey.ListUI)

    End Sub

    ''' <summary>
    ''' A user close is cancelled and the form is hidden instead, keeping its data and menus for the
    ''' next showing. Closes for any other reason proceed normally.
    ''' </summary>
    Private Sub FrmShowBillDemand_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()


    End Sub

    ''' <summary>
    ''' Loads the comma-separated list of total fields for the current SoluctionID and redraws the
    ''' totals. When no scheme row exists, fStr and the panel are left as they were.
    ''' </summary>
    Public Sub loadCount()
        Try

            Dim sSql As String = "Select S_FiledCountName from S_Solution where SolutionID=" & SoluctionID

            Dim _dtCount As DataTable = SelectRecord(sSql).Tables(0)

            If _dtCount.Rows.Count > 0 Then
                fStr = Nes(_dtCount.Rows(0).Item("S_FiledCountName"))
                showCount()

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "990015")

        End Try


    End Sub

    ''' <summary>
    ''' Called once per page. DrawDataGridView returns True while rows remain, which makes the print
    ''' system request another page.
    ''' </summary>
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Try
            If MyDataGridViewPrinter.DrawDataGridView(ev.Graphics) Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99005", "", "")
        End Try


    End Sub

    ''' <summary>
    ''' With the default True, it binds _billdt and exits silently if there is none. With False, it
    ''' only re-styles columns already bound. It assumes the six fixed columns exist; a missing one
    ''' throws, and the error is logged and shown.
    ''' </summary>
    Public Sub loadInfo(Optional ByVal _dsbool As Boolean = True)

        Try
            If _dsbool = True Then
                If _billdt Is Nothing Then Exit Sub
                dgvInfo.DataSource = _billdt
            End If

            dgvInfo.ReadOnly = True
            dgvInfo.Columns("d.InfoID").Visible = False
            dgvInfo.Columns("d.InfoID").HeaderText = "分录页码"
            dgvInfo.Columns("FWhoNewBill").HeaderText = "制单人"
            dgvInfo.Columns("FWho").HeaderText = "领用人"
            dgvInfo.Columns("FNoteNum").HeaderText = "票据号码"
            dgvInfo.Columns("BillState").HeaderText = "票据状态"
            dgvInfo.Columns("Dates").HeaderText = "开单日期"

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99006", "", "")
        End Try

    End Sub


    ''' <summary>
    ''' Hides instead of closing, matching FormClosing, so the form can be shown again with its
    ''' data.
    ''' </summary>
    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        On Error Resume Next
        Me.Visible = False
    End Sub

    Private Sub tsCheckInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCheckInvoices.Click
        CallOnLineApp(AppTypes.SInvoices)
    End Sub

    Private Sub tsCheckExpress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCheckExpress.Click
        CallOnLineApp(AppTypes.SExpress)
    End Sub
    ''' <summary>
    ''' Opens the filter dialog modally with the unfiltered Billdt and a back-reference to this
    ''' form; the dialog is disposed as soon as it returns.
    ''' </summary>
    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        Try


            Dim _frmsbf As New FrmShowBillFilter(Billdt)
            With _frmsbf
                .ShowBillDemand = Me
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99007", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Exports the table bound to the grid. The export title is the totals summary in dgvInfo.Tag
    ''' with its last 3 characters removed, which is the trailing " ； " separator that showCount
    ''' appends. With an empty Tag, the title is empty.
    ''' </summary>
    Private Sub tsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSave.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim _xlsTitle As String
            Dim _datas As DataTable = dgvInfo.DataSource
            If _datas Is Nothing Then
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            If _datas.Rows.Count = 0 Then

                MessageBox.Show("没有可引出的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            _xlsTitle = dgvInfo.Tag

            If _xlsTitle <> "" Then
                _xlsTitle = dgvInfo.Tag.ToString.Remove(dgvInfo.Tag.ToString.Length - 3)
            End If

            Dim _dse As New DataSet_Excel(_datas, _xlsTitle)
            _dse.Save()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "99008", "引出Excel失败。")
        End Try

    End Sub

    ''' <summary>
    ''' Opens the field-sum dialog modally on the current grid data, with a back-reference to this
    ''' form.
    ''' </summary>
    Private Sub tsCount_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsCount.Click

        Try
            Dim CountFrm As New FrmShowBillCount(dgvInfo.DataSource)

            With CountFrm
                .sShowBillDemand = Me
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99009", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Rebuilds the totals strip: one caption label and one sum label for each name in fStr that
    ''' matches a column. It sums _strDt when given, else _billdt, after applying BillFilter. It
    ''' also rewrites dgvInfo.Tag as the summary text used for the export title. The panel stays
    ''' hidden when no name matches.
    ''' </summary>
    Public Sub showCount(Optional ByVal _strDt As DataTable = Nothing)
        Try
            Me.Panel1.Visible = False
            ' Disposing a control removes it from the collection, so index 0 is always the next
            ' one left.
            Do While Me.Panel1.Controls.Count > 0
                Me.Panel1.Controls(0).Dispose()
            Loop
            Dim i As Integer
            Dim j As Integer

            Dim Labwidth As Integer = 135 '字条长度
            Dim Value As Integer = 70 '值长度
            Dim spacing As Integer = 35 '间隔距离
            Dim IWidth As Integer = Labwidth + Value + spacing

            Dim height As Integer = 30 '每行高度
            Me.Panel1.Height = height + 5
            dgvInfo.Tag = ""
            ' Each total occupies 135+70+35=240 pixels. A 1000-pixel-wide form fits (1000-10)\240
            ' = 4 totals per line.
            Dim IntPerLine As Integer = (Me.Width - 10) \ IWidth
            Dim PanelY As Integer = 0
            Dim PanelX As Integer = 0
            ' An empty list leaves the panel hidden, as set above, and the Tag cleared.
            If fStr = "" Then

                Exit Sub

            End If

            Dim StrArray() As String = fStr.Split(",")

            Dim sumDt As DataTable
            If Not _strDt Is Nothing Then
                sumDt = _strDt
            Else
                If _billdt Is Nothing Then Exit Sub
                sumDt = _billdt
            End If
            If Not BillFilter = "" Then

                Dim _dvb As DataView

                ' Setting RowFilter on DefaultView also leaves that filter on the source table's
                ' own default view. ToTable takes a filtered copy.
                _dvb = sumDt.DefaultView
                _dvb.RowFilter = BillFilter
                sumDt = _dvb.ToTable

            End If

            Dim exitMark As Boolean = False

            For i = 0 To StrArray.Length - 1

                For j = 0 To sumDt.Columns.Count - 1

                    If StrArray(i) = sumDt.Columns(j).ColumnName Then
                        exitMark = True

                        PanelX = i Mod IntPerLine
                        If i \ IntPerLine > PanelY Then
                            PanelY = i \ IntPerLine
                            Me.Panel1.Height = height * (PanelY + 1) + 5
                        End If
                        Dim lab As New Label

                        With lab
                            .Text = """" & StrArray(i) & """合计："
                            .AutoSize = True
                            .Size = New Size(Labwidth, height)
                            .TextAlign = ContentAlignment.MiddleRight
                            .Location = New Point(PanelX * IWidth, PanelY * height)
                            ' Builds the summary as caption, sum and " ； " for each total, e.g.
                            ' "Amount"合计：<sum> ； .
                            dgvInfo.Tag += .Text
                        End With
                        Me.Panel1.Controls.Add(lab)
                        Dim labVal As New Label
                        Dim Dsum As Double = 0
                        With labVal
                            .AutoSize = True
                            .Size = New Size(Value, height)
                            .TextAlign = ContentAlignment.MiddleRight
                            .Location = New Point(lab.Left + lab.Width, lab.Top)
                            .Text = ""
                            For k As Integer = 0 To sumDt.Rows.Count - 1


                                Try

                                    ' Each value is rounded to two decimals before adding. Values
                                    ' that cannot be converted are skipped by the empty Catch, so
                                    ' text cells do not stop the sum.
                                    Dsum += CDbl(Format(vNes(sumDt.Rows(k).Item(StrArray(i))), "0.00"))

                                Catch ex As Exception

                                End Try

                            Next
                            .Text = Format(Dsum, idsCurFmt)
                            dgvInfo.Tag += .Text
                            dgvInfo.Tag += " ； "

                        End With

                        Me.Panel1.Controls.Add(labVal)
                    End If


                Next

            Next
            Me.Panel1.Visible = exitMark
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Panel1.Visible = False
            MsgShow(ex, "99010", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Makes every column read-only with whole-row selection. canSelect 0 hides column k and 1
    ''' shows it; the default -1 changes no visibility.
    ''' </summary>
    Public Sub setGridStyle(Optional ByVal canSelect As Integer = -1, Optional ByVal k As Integer = -1)
        Try
            dgvInfo.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            For i As Integer = 0 To dgvInfo.Columns.Count - 1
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
    ''' sorts 1 sorts ascending and 0 descending on column col; any other value only refreshes the
    ''' grid.
    ''' </summary>
    Public Sub setSort(ByVal sorts As Integer, ByVal col As Integer)

        Try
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

    ''' <summary>
    ''' Val reads the leading number of V, so "120px" gives 120 and non-numeric text gives 0. Errors
    ''' such as a bad column index are ignored.
    ''' </summary>
    Public Sub setColWidth(ByVal V As String, ByVal col As Integer)

        On Error Resume Next
        dgvInfo.Columns(col).Width = Val(V)


    End Sub

    ''' <summary>
    ''' Opens the field property dialog modally on the current grid data; that dialog calls back
    ''' into setSort, setColWidth or setGridStyle through ShowBillDemand.
    ''' </summary>
    Private Sub tsProperty_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsProperty.Click
        Try


            Dim bpFrm As New FrmShowBillProperty(dgvInfo.DataSource)
            With bpFrm
                .ShowBillDemand = Me
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99011", "", "")
        End Try


    End Sub

    ''' <summary>
    ''' Rebinds the grid to Billdt with BillFilter applied, recomputes the totals from the same
    ''' filtered rows, and reports the row count to MainUI.
    ''' </summary>
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        Try
            If _billdt Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor

            Dim _dt As DataTable = _billdt
            If _dt Is Nothing Then Exit Sub


            If Not BillFilter = "" Then

                Dim dv1 As DataView

                dv1 = _dt.DefaultView
                dv1.RowFilter = BillFilter
                _dt = dv1.ToTable

            End If

            dgvInfo.DataSource = _dt
            showCount(_dt)
            MainUI.ShowBillCount(_dt.Rows.Count)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "99012", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Previews without a print dialog, using default printer settings. The preview toolbar's items
    ''' are addressed by position to localise tooltips and texts, and its print button is shown only
    ''' to managers or users with print permission.
    ''' </summary>
    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If CheckPrinter() = False Then Exit Sub
            If SetupThePrinting(True) Then
                PrintPreviewDialog1.Text = "打印预览 - " & "票据联查汇总"
                PrintPreviewDialog1.ShowIcon = False
                PrintPreviewDialog1.Document = MyPrintDocument
                CType(PrintPreviewDialog1, Form).WindowState = FormWindowState.Maximized

                Dim tmpTs As ToolStrip
                Dim tmpTs1 As ToolStripSplitButton
                For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                    If TypeOf PrintPreviewDialog1.Controls(i) Is ToolStrip Then
                        tmpTs = CType(PrintPreviewDialog1.Controls(i), ToolStrip)
                        tmpTs.Items(0).ToolTipText = "打印"
                        tmpTs.Items(0).Visible = Managers() OrElse cCanPrint()
                        tmpTs.Items(1).ToolTipText = "缩放"
                        tmpTs1 = CType(tmpTs.Items(1), ToolStripSplitButton)
                        tmpTs1.DropDown.Items(0).Text = "自动"
                        tmpTs.Items(3).ToolTipText = "一页"
                        tmpTs.Items(4).ToolTipText = "双页"
                        tmpTs.Items(5).ToolTipText = "三页"
                        tmpTs.Items(6).ToolTipText = "四页"
                        tmpTs.Items(7).ToolTipText = "六页"
                        tmpTs.Items(9).ToolTipText = "关闭"
                        tmpTs.Items(9).Text = "关闭(C)"
                        tmpTs.Items(11).Text = "页码(P)"
                    End If
                Next

                PrintPreviewDialog1.ShowDialog()
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99013", "", "")
        End Try


    End Sub

    ''' <summary>
    ''' Non-managers need print permission; otherwise MsgInfo is shown and nothing prints. After the
    ''' printer check, printing starts only when the print dialog is confirmed.
    ''' </summary>
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try


        If Managers() = False Then
            If cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
        End If
        If CheckPrinter() = False Then Exit Sub
        If SetupThePrinting(False) Then
            MyPrintDocument.Print()

        End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99013", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Prepares MyPrintDocument and a fresh DataGridViewPrinter for dgvInfo. For real printing, it
    ''' returns False when the user cancels the dialog. For preview, the unshown dialog still
    ''' supplies default PrinterSettings.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            IsPrintView = _IsPrintView
            '![创建printDialog]
            Dim MyPrintDialog As PrintDialog = New PrintDialog()

            If IsPrintView = False Then
                '![printDialog]
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False

                    If .ShowDialog() <> DialogResult.OK Then
                        Return False
                    End If
                End With

            End If


            '[printDocument]
            With MyPrintDocument
                .DocumentName = "票据联查汇总"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' PrintDocument margins are in hundredths of an inch, so 40 gives 0.4 inch on each
                ' side.
                .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
            End With

            '设置打印数据表格
            MyDataGridViewPrinter = New DataGridViewPrinter(dgvInfo, MyPrintDocument, True, True, "票据联查汇总", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Opens a new scheme selection form modally, passing this form and the current scheme name so
    ''' the selection form can reload this view.
    ''' </summary>
    Private Sub tsChoose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChoose.Click
        Try

            Dim _Soluctionchoose As New FrmBillDemand


            With _Soluctionchoose

                .FShowBillDemand = Me
                .SoluctionName = SoluctionName
                .ShowDialog()
                .Dispose()
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "99014", "", "")
        End Try


    End Sub

End Class
