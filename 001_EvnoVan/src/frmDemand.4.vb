' Adds the menus, bill actions, field totals and font fitting for a form that lists saved bills in
' the dgHead grid. The constructor stores the data table, builds the title label and then the menu
' bar, whose item names drive the dispatch in MenuItemA_D_Click. Menu items and toolbar buttons go
' to the same handlers, which reopen the template connection for BillID before they open FrmEdit
' or run delete statements. After a delete or refresh, the shared _frmFilter form reloads or
' refilters the list. The font helpers pass their result through the shared _sf and _i fields.
Imports System.Data.OleDb
Imports System.Management
Imports System.IO.File
Imports System.Resources
Imports EvnoVan.Fun
Imports System.Runtime.InteropServices
Imports EvnoVan.mdlMain
Imports CommonClass.ModCommon
Imports CommonClass
Imports System.Drawing.Printing

Partial Public Class frmDemand
    Inherits System.Windows.Forms.Form

    ''' <summary>
    '''  打印 
    ''' </summary>
    ''' <remarks></remarks>
    Private MyPrintDocument As PrintDocument = New PrintDocument
    Private FNoteID As String = ""
    Private bSelect As Integer = 0

#Region "菜单"
    '动态生成菜单
    Private Sub MenuItemA_D_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemA_D.Click
        ' Sends each item to the toolbar handler of the same action by the Name it got in
        ' LoadMenuItems, so a menu command and its button act the same. Window and help items are
        ' not handled here; they raise MainMenuClick with the item name for the form's owner to
        ' handle.
        Try
            Dim myMenuItem As RichMenuItem = CType(sender, RichMenuItem)
            Select Case myMenuItem.Name
                Case "Export"
                    tsSave_Click(sender, e)
                    Exit Sub
                Case "PrintView"
                    tsPreview_Click(sender, e)
                    Exit Sub
                Case "Print"
                    tsPrint_Click(sender, e)
                    Exit Sub
                Case "Select"
                    tsChoose_Click(sender, e)
                    Exit Sub
                Case "Update"
                    tsUpdate_Click(sender, e)
                    Exit Sub
                Case "Del"
                    tsDelete_Click(sender, e)
                    Exit Sub
                Case "Refresh"
                    tsRefresh_Click(sender, e)
                    Exit Sub
                Case "Exit"
                    tsExit_Click(sender, e)
                    Exit Sub
                Case "Look"
                    tsLook_Click(sender, e) '查看信息
                    Exit Sub
                Case "Filter"
                    tsFilter_Click(sender, e)
                    Exit Sub
                Case "Property"
                    tsProperty_Click(sender, e)
                    Exit Sub
                Case "FiledSum"
                    tsCount_Click(sender, e)
                    Exit Sub
                Case "AllSelect"
                    tsChooseAll_Click(sender, e)
                    Exit Sub
                Case "AllReSelect"
                    tsInverse_Click(sender, e)
                    Exit Sub
                Case "BillCancels"
                    ' Both branches can run on one click: if the recover and cancel buttons are
                    ' both visible, recover runs first and then cancel.
                    If tsRecover.Visible Then
                        tsRecover_Click(sender, e)
                    End If
                    If tsCancel.Visible Then
                        tsCancel_Click(sender, e)
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                Case "Windows", "WindowCascade", "WindowTileHor", "WindowTileVer", "WindowArrange", "WindowArrange", "WindowCloseAll", "About", "HelpDoc", "AutoUpdate", "SoftReg"
                    RaiseEvent MainMenuClick(myMenuItem.Name)
            End Select
        Catch ex As Exception
            ' Errors are logged in full and also shown to the user with code 56009, so a bad
            ' handler does not end the menu loop.
            Call WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56009", "菜单栏出错。", "")
        End Try
    End Sub

    Private Sub LoadMenuItems()
        Try
            ' Clears the old menu first so a second call rebuilds the bar instead of adding a
            ' second set of top-level menus.
            QueryMenu.MenuItems.Clear()
            ' Each item is first created in the keyed MenuItemA_D collection, then attached to its
            ' parent menu; the keys must match the Select Case names in MenuItemA_D_Click or a
            ' click does nothing.
            MenuItemA_D = New CommonClass.MenuItemArray
            With MenuItemA_D
                .Add("File", "文件(&F)")
                .Add("Export", "引出(&E)")
                CType(.Item("Export"), MenuItem).Shortcut = Shortcut.CtrlE
                .Add("PrintView", "预览(&V)")
                .Add("Print", "打印(&P)")
                CType(.Item("Print"), MenuItem).Shortcut = Shortcut.CtrlP
                .Add("Select", "选择(&S)")
                .Add("Update", "修改(&U)")
                .Add("Del", "删除(&D)")
                .Add("Refresh", "刷新(&R)")
                .Add("Exit", "退出(&X)")
            End With
            With CType(MenuItemA_D.Item("File"), System.Windows.Forms.Menu).MenuItems
                .Add(CType(MenuItemA_D.Item("Export"), MenuItem))
                ' A "-" entry adds a separator line to the menu, not a command.
                .Add("-")
                .Add(CType(MenuItemA_D.Item("PrintView"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Print"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D.Item("Select"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Update"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Del"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Refresh"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D.Item("Exit"), MenuItem))
            End With
            With MenuItemA_D
                .Add("Bills", "票据(&B)")
                .Add("Look", "查看(&L)")
                .Add("Filter", "过滤(&F)")
                .Add("Property", "字段属性(&P)")
                .Add("FiledSum", "字段求和(&M)")
                .Add("AllSelect", "全选(&S)")
                .Add("AllReSelect", "反选(&R)")
                .Add("BillCancels", "作废/反作废(&C)")
            End With
            With CType(MenuItemA_D.Item("Bills"), System.Windows.Forms.Menu).MenuItems
                .Add(CType(MenuItemA_D.Item("Look"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Filter"), MenuItem))
                .Add(CType(MenuItemA_D.Item("Property"), MenuItem))
                .Add(CType(MenuItemA_D.Item("FiledSum"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D.Item("AllSelect"), MenuItem))
                .Add(CType(MenuItemA_D.Item("AllReSelect"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D.Item("BillCancels"), MenuItem))
            End With
            With MenuItemA_D
                .Add("Windows", "窗体(&W)")
                ' MdiList makes WinForms list the open MDI child windows under this menu by
                ' itself.
                CType(.Item("Windows"), MenuItem).MdiList = True
                .Add("WindowCascade", "层叠")
                .Add("WindowTileHor", "横向平铺")
                .Add("WindowTileVer", "纵向平铺")
                .Add("WindowArrange", "排列图标")
                .Add("WindowCloseAll", "全部关闭")
            End With
            With CType(MenuItemA_D.Item("Windows"), System.Windows.Forms.Menu).MenuItems
                .Add(CType(MenuItemA_D.Item("WindowCascade"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("WindowTileHor"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("WindowTileVer"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("WindowArrange"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("WindowCloseAll"), System.Windows.Forms.MenuItem))
            End With
            With MenuItemA_D
                .Add("Help", "帮助(&H)")
                .Add("AutoUpdate", "软件更新")
                .Add("HelpDoc", "使用手册")
                CType(.Item("HelpDoc"), System.Windows.Forms.MenuItem).Shortcut = Shortcut.F1
                .Add("About", "关于(&A)")
            End With
            With CType(MenuItemA_D.Item("Help"), System.Windows.Forms.Menu).MenuItems
                .Add(CType(MenuItemA_D.Item("AutoUpdate"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("HelpDoc"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("About"), System.Windows.Forms.MenuItem))
            End With
            ' Top-level menus are attached last and in this order, which sets their left-to-right
            ' order on the bar.
            With QueryMenu.MenuItems
                .Add(CType(MenuItemA_D.Item("File"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("Bills"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("Windows"), System.Windows.Forms.MenuItem))
                .Add(CType(MenuItemA_D.Item("Help"), System.Windows.Forms.MenuItem))
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56008", "加载菜单栏出错。", "")
        End Try
    End Sub
#End Region

    Public Sub New(ByVal dt As DataTable, Optional ByVal captionName As String = "")
        ' InitializeComponent runs outside the Try, so a designer failure reaches the caller; the
        ' later setup steps only log their errors.
        Call InitializeComponent()
        Try
            SetStyle(ControlStyles.SupportsTransparentBackColor, True)
            '	设置可接受透明背景的标记
            dat = dt
            ' AddLabBillName sets BillTextName as a side effect, so it must run before the caption
            ' is assigned; otherwise the caption would be overwritten.
            Call AddLabBillName()
            BillTextName = captionName
            Me.Icon = GetIcon()
            ' The menu is built last, after the title label and icon are set.
            Call LoadMenuItems()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    '创建单据标题

    Public Sub AddLabBillName(Optional ByVal _Name As String = "")
        Try
            labBillName = New Label
            With labBillName
                ' Clearing PictureBox1 removes any earlier title label, so each call leaves one
                ' label docked on the right.
                PictureBox1.Controls.Clear()
                PictureBox1.Controls.Add(labBillName)
                .TextAlign = ContentAlignment.MiddleRight
                .Dock = DockStyle.Right

                .Text = _Name
                .Width = 500
                .BackColor = Color.Transparent

                .Font = New Font("隶书", 20)

                ' If the template file was flagged missing, the label turns red and BillTextName
                ' gets a "template file does not exist" text, while the label itself still shows
                ' only the name.
                If Not _NoteIsAlive Then
                    .ForeColor = Color.Red
                    BillTextName = """" & _Name & """模板文件不存在"
                Else
                    .ForeColor = Color.Black
                    BillTextName = _Name
                End If
            End With
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
        End Try

    End Sub

#Region "命令按钮"
    '显示要打印或查看的票据列表

    '查看
    Private Sub tsLook_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLook.Click
        CallFrmEdit()
    End Sub

    Private Sub CallFrmEdit(Optional ByVal bool As Boolean = False)
        Try
            ' Only the first selected row is opened, because the loop exits after its dialog
            ' closes.
            If dgHead.Rows.Count <= 0 Then Exit Sub
            For i As Integer = 0 To dgHead.Rows.Count - 1
                If dgHead.Rows(i).Selected = True Then
                    If Not OpenConnections(ReadLinkIni_NotePath(BillID), ConnType.Template) Then Exit Sub
                    ' Cell 1 gives the numeric bill id, cell 4 the bill number and cell 5 the
                    ' status text, so these columns must keep these positions in dgHead.
                    Dim qsf As New FrmEdit(CInt(dgHead.Rows(i).Cells(1).Value), BillID, bool, BillName, CStr(dgHead.Rows(i).Cells(4).Value), Me, i, "", CStr(dgHead.Rows(i).Cells(5).Value))
                    ' A status equal to BillCancel opens the bill as cancelled; a blank or NewBill
                    ' status opens it editable, and any other status opens it read-only.
                    If dgHead.Rows(i).Cells(5).Value.ToString.Trim = BillCancel Then
                        qsf.BCancel = True
                    End If
                    If dgHead.Rows(i).Cells(5).Value.ToString.Trim = "" Or dgHead.Rows(i).Cells(5).Value.ToString.Trim = NewBill Then
                        qsf.FIsFrmEdit = True
                    Else
                        qsf.FIsFrmEdit = False
                    End If
                    qsf.FBorderStyle = True
                    qsf.MaximizeBox = False
                    qsf.MinimizeBox = False
                    qsf.FilePath = ReadLinkIni_NotePath(BillID)
                    qsf.ShowDialog()
                    Exit For
                End If
            Next
            ' The log type depends on the bool argument, modify when true and view when false, and
            ' success is logged even if no row was selected.
            If bool Then
                Save_Logs(LogMsgType.ModNote, eStatusType.Success)
            Else
                Save_Logs(LogMsgType.CheckNote, eStatusType.Success)
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            If bool Then
                Save_Logs(LogMsgType.ModNote, eStatusType.Failure)
            Else
                Save_Logs(LogMsgType.CheckNote, eStatusType.Failure)
            End If
        End Try
    End Sub

    '单据删除函数
    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Call deleteBill()
    End Sub

    Private Sub deleteBill()
        Try
            ' Managers pass straight through; other users need delete permission or they get a
            ' message and nothing is deleted.
            If Not Managers() Then
                If Not uDeleteBill() Then
                    Call MsgInfo()
                    Exit Sub '没有权限
                End If
            End If
            If dgHead.Rows.Count <= 0 Then Exit Sub
            If Not CheckIsSelect() Then Exit Sub
            Dim d As New ArrayList
            ' The user confirms once for all checked rows; checked means the check box in cell 0
            ' currently reads "True", pending edits included.
            If MessageBox.Show("确定要删除所选单据？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = DialogResult.Cancel Then Exit Sub
            For i As Integer = 0 To dgHead.Rows.Count - 1
                If dgHead.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                    ' If the connection cannot be opened partway through, the loop stops and rows
                    ' already deleted stay deleted, but they are not removed from dataT.
                    If Not OpenConnections(ReadLinkIni_NotePath(BillID), ConnType.Template) Then Exit Sub
                    Dim s As New Collection
                    ' Single quotes in the ids are doubled before being put in the SQL text, and
                    ' the InfoID goes through Val so the statement gets a numeric literal; a
                    ' non-numeric cell becomes 0.
                    Dim noteId As String = Microsoft.VisualBasic.Strings.Replace(BillID, "'", "''")
                    Dim infoId As String = CStr(Val(Convert.ToString(dgHead.Rows(i).Cells(1).Value)))
                    Dim noteNum As String = Microsoft.VisualBasic.Strings.Replace(Convert.ToString(dgHead.Rows(i).Cells(4).Value), "'", "''")
                    ' The four statements are sent together for each bill and remove its data,
                    ' manager, info and number rows, matched by FNoteID and InfoID or bill number.
                    s.Add("delete from S_Data where FNoteID='" & noteId & "' and InfoID=" & infoId)
                    s.Add("delete from S_BillManager where FNoteID='" & noteId & "' and InfoID=" & infoId)
                    s.Add("delete from S_Info where FNoteID='" & noteId & "' and InfoID=" & infoId)
                    s.Add("delete from S_BillNum where FNoteID='" & noteId & "' and FNoteNum='" & noteNum & "'")
                    ExecuteNonQuerys(s, oOlecon)
                    If dataT IsNot Nothing Then
                        d.Add(i)
                    End If
                    Save_Logs(LogMsgType.BillDel, eStatusType.Success)
                End If
            Next
            If Not dataT Is Nothing Then
                ' Indices are collected in ascending order and removed from the highest down so
                ' earlier removals do not shift later ones; for rows 1 and 3, removing 1 first
                ' would move row 3 to index 2. This also relies on grid row i matching dataT row
                ' i.
                d.Reverse()
                For j As Integer = 0 To d.Count - 1
                    dataT.Rows.RemoveAt(CInt(d(j)))
                Next
            End If
            ' Re-running the filter with IsNew False redraws the grid from the updated data.
            If Not _frmFilter Is Nothing Then
                _frmFilter.IsNew = False
                _frmFilter.AfterFilterData()
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Save_Logs(LogMsgType.BillDel, eStatusType.Failure)
        End Try
    End Sub

    Private Sub dgHead_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles dgHead.KeyDown
        ' The Delete key goes through the same permission check and confirmation as the toolbar
        ' button.
        If e.KeyCode = Keys.Delete Then
            Call deleteBill()
        End If
    End Sub

    '刷新
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        Me.Cursor = Cursors.WaitCursor

        ' A refresh does nothing without a filter form, because threadLoad on that form does the
        ' reload.
        If Not _frmFilter Is Nothing Then
            _frmFilter.IsNew = False
            _frmFilter.threadLoad()
        End If

        Me.Cursor = Cursors.Default
    End Sub

    '字段小计(求和)
    Private Sub tsCount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCount.Click
        ' On Error Resume Next lets an error in the sum dialog pass without a message.
        On Error Resume Next
        Dim FrmCount As FrmFiledCount
        Dim strNoteID As String
        ' Falls back to NoteID when no BillID is set.
        If BillID = "" Then
            strNoteID = NoteID
        Else
            strNoteID = BillID
        End If
        FrmCount = New FrmFiledCount(strNoteID, Me)
        FrmCount.ShowDialog(Me)
        FrmCount.Dispose()
    End Sub
    Public Sub showCount()
        Try
            ' The panel is hidden and emptied first, so an empty field list or an error leaves no
            ' old totals on screen.
            Panel1.Visible = False
            Panel1.Controls.Clear()
            Dim intLabWidth As Integer = 135   'Label控件宽度
            Dim intTxtWidth As Integer = 70  '文本框控件宽度
            Dim intGap As Integer = 35      '控件之间的距离
            Dim intHeight As Integer = 30      '控件的高度
            ' Each total takes 135 + 70 + 35 = 240 pixels; a 1000-pixel form fits (1000 - 10) \
            ' 240 = 4 totals per row. A form narrower than 250 pixels gives MaxCount 0, and the
            ' Mod below then throws, which the Catch handles by hiding the panel.
            Dim intWidth As Integer = intLabWidth + intTxtWidth + intGap
            Panel1.Height = intHeight + 5
            Dim MaxCount As Integer = (Me.Width - 10) \ intWidth
            Dim endIndex As Integer = 0 '结束控件的索引
            Dim count As Integer = 0
            If fStr = "" Then
                Exit Sub
            End If
            ' fStr is a comma-separated list of column names; the loop stops at Length - 2, so the
            ' last piece after the split is skipped, which fits a list ending in a comma.
            Dim strArr() As String = fStr.Split(","c)
            Dim ss As String = ""
            Dim sDt As DataTable
            ' Totals come from dataT when it exists, otherwise from dt.
            If dataT Is Nothing Then
                sDt = dt
            Else
                sDt = dataT
            End If
            For i As Integer = 0 To strArr.Length - 2
                count = i Mod MaxCount
                ' Each time the column index wraps back to 0 a new row begins and the panel grows
                ' by 30 pixels; with 4 per row, the fifth total starts row 2 and the height
                ' becomes 30 * 2 + 5 = 65.
                If count = 0 And i > 0 Then  '超出长度增加新一行
                    endIndex += 1
                    Panel1.Height = intHeight * (endIndex + 1) + 5
                End If
                Dim dl As New Label

                With dl
                    .Text = """" & strArr(i) & """合计："
                    .AutoSize = True
                    .Size = New Size(intLabWidth, intHeight)
                    .TextAlign = ContentAlignment.MiddleRight
                    .Location = New Point(count * intWidth, endIndex * intHeight)
                End With
                ss += dl.Text
                Panel1.Controls.Add(dl)

                Dim dt2 As New Label

                Dim d1 As Double = 0
                With dt2
                    .AutoSize = True
                    .Size = New Size(intTxtWidth, intHeight)
                    .TextAlign = ContentAlignment.MiddleRight
                    ' The value label is placed right after its caption label, using the caption's
                    ' size after AutoSize.
                    .Location = New Point(dl.Left + dl.Width, dl.Top)
                    .Text = ""
                    For j As Integer = 0 To sDt.Rows.Count - 1
                        ' Each cell is rounded to two decimals before being added, so 1.234 and
                        ' 2.236 add up as 1.23 + 2.24 = 3.47.
                        d1 += CDbl(Format(vNes(sDt.Rows(j)(strArr(i))), "0.00"))
                    Next
                    .Text = Format(d1, idsCurFmt)
                End With
                ss += dt2.Text & " ； "
                Panel1.Controls.Add(dt2)
            Next
            Panel1.Visible = True
            ' The Tag keeps the whole totals line as text, each caption and value followed by " ；
            ' ", for other code to read.
            Panel1.Tag = ss
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Panel1.Visible = False
            Call MsgShow(ex, "56011", "", "")
        End Try
    End Sub

    '在线开单
    Private Sub tsCheckExpress_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCheckExpress.Click
        Call CallOnLineApp(AppTypes.SExpress)
    End Sub

    '在线发票
    Private Sub tsCheckInvoices_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCheckInvoices.Click
        Call CallOnLineApp(AppTypes.SInvoices)
    End Sub

#End Region

    '在 DatagridView 行绘制行号
    Private Sub dgHead_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles dgHead.RowPostPaint
        On Error Resume Next
        ' The row number goes into the row header, 4 pixels narrower than the header so the text
        ' sits off the edge.
        Dim rectangle As New Rectangle(e.RowBounds.Location.X, e.RowBounds.Location.Y, dgHead.RowHeadersWidth - 4, e.RowBounds.Height)
        ' Row numbers are 1-based, right-aligned and centred vertically, in the header font and
        ' colour.
        TextRenderer.DrawText(e.Graphics, (e.RowIndex + 1).ToString(), dgHead.RowHeadersDefaultCellStyle.Font, rectangle, dgHead.RowHeadersDefaultCellStyle.ForeColor, TextFormatFlags.VerticalCenter Or TextFormatFlags.Right)
    End Sub

#Region "字体自动缩小"
    ''' <summary>
    ''' Holds the font size from the last fitting step; it is shared by both fitting functions.
    ''' </summary>
    Dim _i As Single = 0      '字体大小
    Private Function setFont(ByVal _font As Font, ByVal _len As Integer, ByVal _hei As Integer, ByVal _value As String) As Font
        Try
            If Not _value = "" Then
                ' One trailing line feed is dropped so it does not add an empty line to the
                ' measured height.
                If _value.EndsWith(vbLf) Then
                    _value = _value.Remove(_value.Length - 1)
                End If
            End If
            Dim g As Graphics = Me.CreateGraphics()  '产生 Graphics 对象
            Dim size As SizeF = g.MeasureString(_value, _font)
            g.Dispose()
            _i = _font.SizeInPoints

            ' Text must fit with 5 pixels to spare in both width and height; otherwise the size
            ' drops by 0.1 point and the check runs again. For example, 12-point text measuring
            ' 105 pixels against a 100-pixel limit is retried at 11.9.
            If CInt(size.Width) + 5 >= _len Or CInt(size.Height) + 5 >= _hei Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                ' The recursive call's return value is not used; the result comes from the shared
                ' _sf field, which the deepest call set to the font that fits.
                setFont(_sf, _len, _hei, _value)
            Else
                _sf = _font
            End If

            Return _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56013", "字体缩放异常。", "")
            ' On error the caller gets the font it passed in, unchanged.
            Return _font
        End Try

    End Function

    Private Function setFontAutoFit(ByVal _font As Font, ByVal _outcontrol As Control, ByVal _control As RichTextBox) As Font
        Try
            Dim g As Graphics = Me.CreateGraphics()  '产生 Graphics 对象

            Dim _text As String = _control.Text.Trim '取控件的内容
            _sf = _font
            ' The text is reshaped with ResetString for the outer control before measuring, and
            ' only the height is compared.
            _text = ResetString(_text, _outcontrol).Trim
            Dim size As SizeF = g.MeasureString(_text, _sf)
            g.Dispose()

            If CInt(size.Height) > _outcontrol.Height Then
                _i = _font.SizeInPoints
                _i = _i - 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                ' The outer control's font is updated at each step, so the control keeps the last
                ' size tried.
                _outcontrol.Font = _sf
                setFontAutoFit(_sf, _outcontrol, _control)
            End If
            Return _sf
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "56012", "字体缩放异常。", "")
            Return _font
        End Try

    End Function
#End Region


    Private Sub frmDemand_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        On Error Resume Next
        ' IsOpen is cleared so other code can see that the form is closed.
        IsOpen = False
        Me.Dispose()
        GC.Collect()
    End Sub

    Private Sub tsNewNote_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsNewNote.Click
        Try
            If Not OpenConnections(ReadLinkIni_NotePath(BillID), ConnType.Template) Then Exit Sub
            ' Opens an empty editor with id 0 and no parent list, so saving a new bill does not
            ' update a row of this grid.
            Dim editForm As New FrmEdit(0, "", False, "", "", Nothing, -1, "", "")
            editForm.FilePath = ReadLinkIni_NotePath(BillID)
            editForm.MaximizeBox = False
            editForm.MinimizeBox = False
            editForm.FBorderStyle = True
            ' Search and design buttons are hidden for a new bill.
            editForm.tsSearch.Visible = False
            editForm.tsDesign.Visible = False
            editForm.NoteName = BillName
            editForm.Text = "编辑单据 - " + BillName
            editForm.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

#Region "单据打印开关状态"
    ''' <summary>
    ''' Defaults to True, so the title label is black unless the template is flagged missing before
    ''' AddLabBillName runs.
    ''' </summary>
    Private _NoteIsAlive As Boolean = True '返回文件是否存在
    Private _BCancel As Boolean = False
    Private _filter As String = "" '查询语句 
    Private _IsLoadOff As Boolean = False       '是否正在加载、打开界面
    Private _IsOpen As Boolean = False
#End Region

#Region "单据打印"
    Private pd As Integer = 0
    Private WithEvents mPrintDoc As New Printing.PrintDocument  '定义打印文档
    ''' <summary>
    ''' Separate documents are kept for printing and preview; WithEvents lets handler methods bind
    ''' to their page events.
    ''' </summary>
    Private WithEvents mPreViewDoc As New Printing.PrintDocument  '定义预览文档
#End Region

    Private IsPrintView As Boolean = False
End Class
