' Shows cash count records from S_CNCashCount for the account, date range, counter and maker
' chosen on the filter dialog mflt, and lets the user add, modify, delete, preview and print them.
' loadInfo turns the dialog's values into a semicolon-joined filter string, builds the query from
' it and binds the result to dgvInfo; every successful add, modify, delete or refilter calls it
' again. Modify and delete first ask GetIsPost whether the record is posted and refuse if so.
' Printing and preview both go through SetupThePrinting, which must run first because it creates
' the grid printer that the PrintPage handler draws with.
Imports CommonClass

' 功能描述：记录【现金报表】--【现金盘点】
Public Class FrmCNCashList
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Semicolon-joined filter string built by loadInfo and handed to the add/modify dialog.
    ''' </summary>
    Private _mFilter As String = ""

    ''' <summary>
    ''' Rebuilt by each SetupThePrinting call and read page by page in Printdocument_PrintPage, so
    ''' it is Nothing until the first preview or print.
    ''' </summary>
    Private MyDataGridViewPrinter As DataGridViewPrinter
    Private MyPrintDocument As New Drawing.Printing.PrintDocument

    ''' <summary>
    ''' Set when the form is hidden, so that the next location change maximizes it once.
    ''' </summary>
    Private blnChangeState As Boolean = False

    ''' <summary>
    ''' Only SetupThePrinting reads this, to choose whether the printer dialog is shown.
    ''' </summary>
    Private IsPrintView As Boolean = False

    Public Property mFilter() As String
        Get
            Return _mFilter
        End Get
        Set(ByVal value As String)
            _mFilter = value
        End Set
    End Property

    '过滤信息
    Friend mflt As FrmCNChooseCashCount


    ''' <summary>
    ''' On each activation, tells the main window to switch to its MainUI menu. Nothing happens if
    ''' the main window is not set.
    ''' </summary>
    Private Sub FrmCNJournal_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        If Fun._Main Is Nothing Then Exit Sub
        Fun._Main.ChangeMenu([ChangeMenuKey].MainUI)
    End Sub


    ''' <summary>
    ''' Only a user close is cancelled and turned into a hide, so the instance, its grid and its
    ''' filter dialog survive for reuse. Application exit and other close reasons still close it.
    ''' </summary>
    Private Sub FrmCNJournal_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        If e.CloseReason <> CloseReason.UserClosing Then Exit Sub
        e.Cancel = True
        Me.Hide()
    End Sub

    Private Sub FrmCNJournal_LocationChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.LocationChanged
        ' Any error here is ignored so that a failed re-maximize cannot break moving the window.
        On Error Resume Next
        If Me.DesignMode Then
            Exit Sub
        End If
        If blnChangeState = False Then
            Exit Sub
        End If
        ' Runs only after the form was hidden and shown again, forcing it back to maximized; the
        ' flag is then cleared so that later moves leave the size alone.
        Me.WindowState = FormWindowState.Maximized
        blnChangeState = False
    End Sub


    Private Sub FrmCNJournal_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.VisibleChanged
        If Me.Visible = False Then
            blnChangeState = True
        End If
    End Sub


    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Call Me.Close()
    End Sub

    ''' <summary>
    ''' Load runs once per instance, so the PrintPage handler is attached only once and repeated
    ''' prints do not draw twice.
    ''' </summary>
    Private Sub FrmCNCashList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        '加载信息
        Call loadInfo()
        '创建多个打印时，对页面对象的引用  
        AddHandler MyPrintDocument.PrintPage, AddressOf Me.Printdocument_PrintPage
    End Sub

    Public Sub loadInfo()
        Try
            ' Without a filter dialog there are no criteria, so the grid is left unchanged.
            If mflt Is Nothing Then Exit Sub

            '----------过滤条件
            Dim strFilter As String = ""
            ' The five values are joined as "account;begin;end;counter;maker;". With account 5, an
            ' empty counter and maker X, this gives "5;d1;d2;;X;", which splits into six parts,
            ' the last one empty.
            strFilter &= mflt.cbCashAcct.SelectedValue.ToString & ";"
            strFilter &= mflt.dtpBeginDate.Value.ToString("yyyy-MM-dd") & ";"
            strFilter &= mflt.dtpEndDate.Value.ToString("yyyy-MM-dd") & ";"
            strFilter &= mflt.txtCountPeople.Text.Trim & ";"
            strFilter &= mflt.cbMaker.Text & ";"
            mFilter = strFilter
            Dim arrFilter() As String = Nothing
            Dim strSql As String = ""
            Dim dtData As DataTable = Nothing
            ' The built string always holds semicolons, so arrFilter is always set, and its six
            ' parts keep indices 0 to 4 in range.
            If mFilter <> "" Then
                arrFilter = mFilter.Split(";"c)
            End If
            strSql = "Select FID,FDate as 日期,FInventoryAccount as 盘点金额,FCashAccount as 应存金额,FBalance as 账实差额,FTime as 盘点时间,FUser as 盘点人,FMaker as 制单人,FSummary as 备注,FIsPost from S_CNCashCount"
            If Not (arrFilter Is Nothing) AndAlso arrFilter.Length > 0 Then
                ' Account and both dates are always applied, and the dates are wrapped in #
                ' delimiters; counter and maker are added only when non-empty, with single quotes
                ' doubled.
                strSql = strSql & " where FAcctID=" + arrFilter(0) + ""
                strSql = strSql & " And FDate>=#" & arrFilter(1) & "#"
                strSql = strSql & " And FDate<=#" & arrFilter(2) & "#"
                If arrFilter(3) <> "" Then
                    strSql = strSql & " And FUser='" & arrFilter(3).Replace("'", "''") & "'"
                End If
                If arrFilter(4) <> "" Then
                    strSql = strSql & " And FMaker='" & arrFilter(4).Replace("'", "''") & "'"
                End If
            End If

            dtData = ModCommon.SelectRecord(strSql, ModCommon.ConnType.DATA, True).Tables(0)

            dgvInfo.DataSource = dtData

            ' FID and FIsPost stay in the bound table because delete and modify read FID from the
            ' row, even though both columns are hidden.
            dgvInfo.Columns("FID").Visible = False
            dgvInfo.Columns("FIsPost").Visible = False

            '设置金额格式
            dgvInfo.Columns("盘点金额").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("应存金额").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("账实差额").DefaultCellStyle.Format = "n2"

            '设置金额位置
            dgvInfo.Columns("盘点金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("应存金额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("账实差额").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub


    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            Dim ctl As New FrmCNCashCount
            ctl.FEdit = False
            ctl.mFilter = mFilter
            ' The grid is reloaded only when the entry dialog reports OK; a cancel leaves it as it
            ' was.
            If ctl.ShowDialog() = Windows.Forms.DialogResult.OK Then
                Call loadInfo()
            Else
                Exit Sub
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try

            Dim cols As Collection = New Collection
            Dim row As Integer = -1
            ' Each selected row is confirmed in turn. Declining moves on to the next selected row,
            ' and the first confirmed row ends the loop, so one click deletes at most one record.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If Not (dgvInfo.Rows(i).Selected) Then
                    Continue For
                End If
                If MessageBox.Show("确定要删除所选记录吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                    row = CInt(Fun.vNes(dgvInfo.Rows(i).Cells("FID").Value))
                    '添加删除语句
                    If GetIsPost(row) Then
                        MessageBox.Show("此账项已结账，无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                    cols.Add("Delete from S_CNCashCount where FID=" & row & "")
                    '执行删除
                    If ModCommon.ExecuteNonQuerys(cols, oOlecon) <= -1 Then
                        MessageBox.Show("删除记录失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    Else
                        Call loadInfo()
                    End If
                    Exit For
                End If
            Next i
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMod.Click
        Try
            Dim ctl As New FrmCNCashCount
            ctl.FEdit = True
            ctl.mFilter = mFilter
            ' The same dialog instance is reused for each selected row. If the user does not
            ' confirm with OK, the next selected row is offered, and a posted row ends the click.
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                If Not (dgvInfo.Rows(i).Selected) Then
                    Continue For
                End If
                ctl.mFID = CInt(dgvInfo.Rows(i).Cells("FID").Value)
                If GetIsPost(ctl.mFID) Then
                    MessageBox.Show("此账项已结账,无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If

                If ctl.ShowDialog() = Windows.Forms.DialogResult.OK Then
                    Call loadInfo()
                    Exit For
                End If
            Next i
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub dgvInfo_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        ' Double-click reuses the modify path, so it acts on the grid's selected rows.
        Call tsMod_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Reads FIsPost for one FID and returns the inverse of Fun.bNes on its integer value. A
    ''' missing row or any error gives False, which lets modify and delete proceed.
    ''' </summary>
    Private Function GetIsPost(ByVal _mFID As Integer) As Boolean
        Try
            Dim sql As String = ""
            Dim dt As DataTable = Nothing

            sql = "Select FIsPost from S_CNCashCount where FID=" & _mFID & ""
            dt = ModCommon.SelectRecord(sql, ModCommon.ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Return False
            If dt.Rows.Count <= 0 Then Return False
            Return Not Fun.bNes(CInt(dt.Rows(0)("FIsPost")))

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function


    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        Call loadInfo()
    End Sub


    Public Sub New(ByRef _mflt As FrmCNChooseCashCount)

        InitializeComponent()
        Me.Icon = GetIcon()
        mflt = _mflt
    End Sub

    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        If mflt Is Nothing Then Exit Sub
        If mflt.ShowDialog = Windows.Forms.DialogResult.OK Then
            Call loadInfo()
        End If

    End Sub

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try

            ' Preview skips the printer dialog, so it uses the default settings of a new
            ' PrintDialog.
            If Fun.CheckPrinter() = False Then Exit Sub
            If Me.SetupThePrinting(True) = False Then Exit Sub

            PrintPreviewDialog1.Text = "打印预览 - 现金盘点记录表"
            PrintPreviewDialog1.ShowIcon = False
            PrintPreviewDialog1.Document = MyPrintDocument

            CType(PrintPreviewDialog1, Form).WindowState = FormWindowState.Maximized

            ' The built-in preview tool strip is relabelled by item position, so these indices
            ' depend on that dialog's own layout. The print button shows only for managers or
            ' users with print rights.
            For i As Integer = 0 To PrintPreviewDialog1.Controls.Count - 1
                If TypeOf (PrintPreviewDialog1.Controls(i)) Is ToolStrip Then
                    Dim ts As ToolStrip = CType(PrintPreviewDialog1.Controls(i), ToolStrip)
                    ts.Items(0).ToolTipText = "打印"
                    ts.Items(0).Visible = Fun.Managers() OrElse Fun.cCanPrint()
                    ts.Items(1).ToolTipText = "缩放"
                    Dim tsb As ToolStripSplitButton = CType(ts.Items(1), ToolStripSplitButton)
                    tsb.DropDown.Items(0).Text = "自动"
                    ts.Items(3).ToolTipText = "一页"
                    ts.Items(4).ToolTipText = "双页"
                    ts.Items(5).ToolTipText = "三页"
                    ts.Items(6).ToolTipText = "四页"
                    ts.Items(7).ToolTipText = "六页"
                    ts.Items(9).ToolTipText = "关闭"
                    ts.Items(9).Text = "关闭(C)"
                    ts.Items(11).Text = "页码(P)"
                End If
            Next i

            PrintPreviewDialog1.ShowDialog()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if the user cancels the printer dialog or any setup step throws. Callers then
    ''' stop without printing.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try

            IsPrintView = _IsPrintView

            Dim MyPrintDialog As New PrintDialog

            If IsPrintView = False Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    Else
                        Return False
                    End If
                End With
            End If

            With MyPrintDocument
                .DocumentName = "现金盘点记录表"
                .PrinterSettings = MyPrintDialog.PrinterSettings
                .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                ' Margins are in hundredths of an inch, so 40 gives 0.4 inch on each side.
                .DefaultPageSettings.Margins = New Drawing.Printing.Margins(40, 40, 40, 40)
            End With

            ' A new grid printer per call means each preview or print starts from the first page.
            MyDataGridViewPrinter = New DataGridViewPrinter(Me.dgvInfo, Me.MyPrintDocument, True, True, "现金盘点记录表", New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            MyDataGridViewPrinter.IsShowCount = False
            ' The footer reads the account name and currency from the filter dialog, so setup
            ' fails through the Catch when mflt is Nothing.
            MyDataGridViewPrinter.BottomInfo = "账户名称：" & mflt.cbCashAcct.Text.Trim() & "   币别：" & mflt.txtCurrency.Text.Trim() & "   "
            Return True
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)

        Try

            ' DrawDataGridView returning True means rows remain, which asks the print system for
            ' another page.
            If MyDataGridViewPrinter.DrawDataGridView(ev.Graphics) Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        ' Any error while printing is logged and shown.
        Try
        '-----------------------------------------------------------------------------
        '功能权限控制
        If Fun.Managers() = False Then
            If Fun.cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
        End If
        '-----------------------------------------------------------------------------
        If Fun.CheckPrinter() = False Then Exit Sub
        If SetupThePrinting(False) = False Then Exit Sub
        Me.MyPrintDocument.Print()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub


End Class
