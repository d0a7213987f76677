' Main MDI child form that draws a picture-based navigation screen and routes the user's choice of
' function and template to the host. Load reads the link table into dsLink, fills the type list,
' builds every image and panel once in LoadControls, restores the start or last function and type
' from the ini, and then sets the scroll arrows. LoadControls must run before LoadStatus and
' LoadUpDown, because those look up buttons, NoteSelect and SplitRight that it creates. Clicking a
' side button only hides and shows the prebuilt panels. Picking a template resolves its file,
' aligns its note ID with stored data and raises one of four events chosen by the selected button.
' Every ReadIni or WriteIni call relies on the Section value set just before it.
Imports CommonClass.ModCommon

Public Class frmMainUI
    ''' <summary>
    ''' Link table of templates, re-read from Fun.dsLinkIni on load, on each side-button click and
    ''' on each template pick; StartDoc looks up templates by FGuid in its first table.
    ''' </summary>
    Dim dsLink As DataSet
    Private blnStart As Boolean = True
    ''' <summary>
    ''' Public and never created here, so it must be assigned and placed in a parent before Load:
    ''' LoadControls sizes the panels from sbpMSG.Parent.Height and throws otherwise.
    ''' </summary>
    Public sbpMSG As System.Windows.Forms.StatusBarPanel
#Region "变量定义"
    ''' <summary>
    ''' Kept as a field rather than a local like the other chrome pieces, because the click handler
    ''' hides it for the full-width functions.
    ''' </summary>
    Private MiddleRight As New PictureBox
    Public WithEvents imgBtns As New ImageBtn
    ''' <summary>
    ''' Left unset until LoadControls builds it from dsLink, so nothing may touch it before Load
    ''' runs.
    ''' </summary>
    Public WithEvents NoteSelect As NotesSelect
    Public WithEvents NoteType As New NoteTypes
    ''' <summary>
    ''' Holds the four scroll arrows, looked up later by name ("NoteUp", "NoteDown", "TypeUp",
    ''' "TypeDown").
    ''' </summary>
    Private WithEvents NoteUpDown As New ImageBtn
    Public WithEvents NoteManager As New BillManager
    Private NoteManagerFunction As New BillManagerFunction
    Private WithEvents NoteSystem As New SystemConfig
    Private WithEvents _OnLineApp As New OnLineApps
    Private WithEvents _Cashier As New mCashier
    Private WithEvents _CNLdg As New CNLdg
    Private NoteData As New BaseData
    Private rm As New System.Resources.ResourceManager("EvnoVan.images", Me.GetType().Assembly)
    ''' <summary>
    ''' Side buttons are built top to bottom in this order. Each name must match a Select Case
    ''' branch in imgBtns_Click and an image resource. The separator is drawn before the third name
    ''' from the end, so the last three must stay OnLineApp, System and NoteDowload.
    ''' </summary>
    Private strFunction As String = "NotePrint:NoteQuery:NoteManager:CashierManager:BaseData:DataBridge:System:OnLineApp:NoteDowload"
#End Region
#Region "事件定义"
    ''' <summary>
    ''' Raised from NoteSelect_SelectNote according to the selected side button; NotePrint is also
    ''' raised by StartDoc at start-up.
    ''' </summary>
    Public Event NotePrint(ByVal NotePath As String, ByVal NoteName As String)
    Public Event NoteQuery(ByVal NotePath As String, ByVal NoteName As String)
    Public Event DataBridge(ByVal NotePath As String, ByVal NoteName As String)
    Public Event NoteDesign(ByVal NotePath As String, ByVal NoteName As String)
#End Region
#Region "窗体操作"
    Public Sub New()
        MyBase.New()
        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me.Icon = GetIcon()
        'Ch-设置窗体为透明
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
    End Sub
#End Region
    '窗体加载时载入图片到窗体上,调整页面,设置显示哪个分页
    Private Sub frmMainUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' dsLink has to be filled first, because LoadControls passes it to the NotesSelect
            ' constructor.
            dsLink = Fun.dsLinkIni
            NoteType.LoadNoteInfo(dsLink)
            ' If LoadControls fails it only logs and shows a message, so LoadStatus and LoadUpDown
            ' may then throw on missing controls and end up in the catch below.
            LoadControls()
            LoadStatus()
            LoadUpDown()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46002", "", "")
        End Try
    End Sub
    '设置默认票类型,默认功能
    Private Sub LoadStatus()
        Dim strFn As String
        Try
            Section = "ini"
            ' StartFunction wins over LastFunction, and NotePrint is the final fallback. Values
            ' may list several entries separated by semicolons, of which only the first is used:
            ' "NoteQuery;NotePrint" gives "NoteQuery".
            strFn = ReadIni("StartFunction", "")
            If strFn = "" Then
                strFn = ReadIni("LastFunction", "NotePrint")
            Else
                strFn = strFn.Split(";")(0)
            End If
            imgBtns.Selected = imgBtns(strFn)
            ' Section is set again before the next read, since the side-button click handler
            ' leaves it at FuntionType.
            Section = "ini"
            strFn = ReadIni("StartType", "")
            If strFn <> "" Then
                strFn = strFn.Split(";")(0)
                ' The start type is applied only when StartType is not empty; otherwise the type
                ' chosen by the function's own default stays.
                NoteType.LoadDefaultType(strFn)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46003", "加载最后一次使用的状态出错。", "")
        End Try
    End Sub
    Private Sub frmMainUI_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Try
            ' The cast assumes this form is an MDI child of frmMain; any other parent throws into
            ' the catch.
            Dim frmMN As frmMain = MdiParent
            frmMN.ChangeMenu(ChangeMenuKey.MainUI)
            ' Activated fires each time the form regains focus. The flag makes the start-up
            ' template open only on the first activation. Under Mono that one comes from
            ' CreateHandle, before Load has read dsLink, so StartDoc is posted to run after Load.
            If blnStart Then
                BeginInvoke(New MethodInvoker(AddressOf StartDoc))
                blnStart = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46004", "", "")
        End Try
    End Sub
    '统计票据数量
    Public Sub billManagerCount()
        ' Reads the manager grid's row count directly, so it is only accurate after
        ' NoteManager.loadInfo has refilled the grid.
        sbpMSG.Text = "当前类型为""票据管理"", 共计: " & NoteManager.dgvManager.Rows.Count & "个"
    End Sub
    Public Sub ShowBillCount(ByVal _Count As Integer)
        sbpMSG.Text = "当前类型为""票据联查"", 共计: " & _Count.ToString & " 条记录。"
    End Sub
#Region "自定义事件处理函数"
    '按钮单击事件处理
    Private Sub imgBtns_Click(ByVal sender As System.Windows.Forms.PictureBox, ByVal perSelected As System.Windows.Forms.PictureBox) Handles imgBtns.Click
        Try
            ' The button that lost the selection goes back to its "_A" image and the clicked one
            ' takes the selected "_C" image.
            ReDrawImage(perSelected, "_A")
            ReDrawImage(sender, "_C")
            Section = "ini"
            ReadIni("LastFunction", imgBtns.Selected.Name)
            ' Under FuntionType, each side button's name is the key of its default note type,
            ' which is read and applied right after the lists are reloaded.
            Section = "FuntionType"
            dsLink = Fun.dsLinkIni
            Fun.MainUI.NoteSelect.ReLoad(dsLink)
            Fun.MainUI.NoteType.LoadNoteInfo(dsLink)
            NoteType.LoadDefaultType(ReadIni(sender.Name, ""))
            ' Every panel is hidden first so each branch below only has to show its own. The
            ' right-hand splitter and header stay on by default and are hidden only by the
            ' full-width functions.
            NoteType.Visible = False : NoteManager.Visible = False : _Cashier.Visible = False : _CNLdg.Visible = False
            NoteManagerFunction.Visible = False : NoteSelect.Visible = False : NoteSystem.Visible = False
            _OnLineApp.Visible = False : NoteData.Visible = False
            SplitRight.Visible = True : MiddleRight.Visible = True
            Select Case imgBtns.Selected.Name
                Case "NoteManager"
                    labType.Text = "票据管理"
                    labNotes.Text = "管理任务"
                    ' The manager grid is refilled before billManagerCount so the status bar count
                    ' matches the rows shown.
                    NoteManager.loadInfo(-1, Nothing)
                    billManagerCount()
                    NoteManager.Visible = True : NoteManagerFunction.Visible = True
                    NoteUpDownVisibleF()
                Case "CashierManager"
                    labType.Text = "出纳管理"
                    labNotes.Text = "报表"
                    _Cashier.Visible = True
                    _CNLdg.Visible = True
                    NoteUpDownVisibleF()
                ' The template functions share one layout and leave the scroll arrows as
                ' LoadUpDown last set them; every other branch hides the arrows.
                Case "NoteQuery", "NotePrint", "DataBridge", "NoteDesign"
                    labType.Text = "票据类型"
                    labNotes.Text = "票据模板"
                    NoteType.Visible = True : NoteSelect.Visible = True
                Case "BaseData"
                    sbpMSG.Text = "基础资料" : labType.Text = sbpMSG.Text
                    labNotes.Text = ""
                    NoteData.Visible = True : SplitRight.Visible = False : MiddleRight.Visible = False
                    NoteUpDownVisibleF()
                Case "System"
                    ' CallSystem's flag decides which of the two settings-style panels is visible:
                    ' True shows system settings, False shows the online tools.
                    CallSystem("系统设置")
                    NoteUpDownVisibleF()
                Case "OnLineApp"
                    CallSystem("应用工具", False)
                    NoteUpDownVisibleF()
                Case "NoteDowload"
                    sbpMSG.Text = "模板下载" : labType.Text = sbpMSG.Text
                    labNotes.Text = ""
                    SplitRight.Visible = False : MiddleRight.Visible = False
                    NoteUpDownVisibleF()
                    ' Without a connection the handler stops here, after the labels are updated
                    ' and the panels hidden, so no download dialog opens.
                    If Not Fun.ConnectIneternet(True) Then Exit Sub
                    Dim obj As New UpdateNewNote
                    obj.ShowDialog()
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46005", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Failures are logged only, without a message box, since this runs inside other handlers that
    ''' report their own errors.
    ''' </summary>
    Private Sub NoteUpDownVisibleF()
        Try
            NoteUpDown("NoteUp").Visible = False
            NoteUpDown("NoteDown").Visible = False
            NoteUpDown("TypeUp").Visible = False
            NoteUpDown("TypeDown").Visible = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub CallSystem(ByVal _Title As String, Optional ByVal _Bool As Boolean = True)
        sbpMSG.Text = _Title : labType.Text = sbpMSG.Text
        labNotes.Text = ""
        NoteSystem.Visible = _Bool
        ' The two panels always take opposite visibility, so exactly one of them shows.
        _OnLineApp.Visible = Not _Bool
        SplitRight.Visible = False : MiddleRight.Visible = False
    End Sub
    Private Sub imgBtns_MouseEnter(ByVal sender As System.Windows.Forms.PictureBox, ByVal ex As EventArgs) Handles imgBtns.MouseEnter
        On Error Resume Next
        ' The selected button keeps its "_C" image; other buttons switch to "_B" while hovered and
        ' back to "_A" in MouseLeave.
        If sender.Name <> imgBtns.Selected.Name Then ReDrawImage(sender, "_B")
    End Sub
    Private Sub imgBtns_MouseMove(ByVal sender As System.Windows.Forms.PictureBox, ByVal ex As System.Windows.Forms.MouseEventArgs) Handles imgBtns.MouseMove
        sender.Cursor = Cursors.Hand
    End Sub
    Private Sub imgBtns_MouseLeave(ByVal sender As System.Windows.Forms.PictureBox, ByVal ex As EventArgs) Handles imgBtns.MouseLeave
        On Error Resume Next
        If sender.Name <> imgBtns.Selected.Name Then ReDrawImage(sender, "_A")
    End Sub
    '票据选择事件
    Private Sub NoteSelect_SelectNote(ByVal Notepath As String, ByVal Notename As String, ByVal FGuid As String) Handles NoteSelect.SelectNote
        Dim FGuids As DataTable, dtb As DataTable, strMSg As String
        Dim cols As Collection, strInDt As String, FileTmp As System.IO.FileInfo
        Dim strSql As String, Sqls() As String, i As Integer, strGuid As String
        Try
            Cursor.Current = Cursors.WaitCursor
            dsLink = Fun.dsLinkIni
            ' strInDt keeps the path with its "MainPath\" prefix so the second root can be tried
            ' if the first gives no existing file.
            strMSg = "" : strInDt = "" : strSql = "" : strInDt = Notepath
            ' Single quotes are doubled for use inside SQL literals: a GUID "a'b" becomes "a''b".
            strGuid = Replace(FGuid, "'", "''")
            ' The prefix is first resolved against Fun._dbPath and then, if that file is absent,
            ' against MainPath. Binary comparison makes the match case-sensitive, so "mainpath\"
            ' is left unchanged.
            Notepath = Replace(Notepath, "MainPath\", Fun._dbPath, , , CompareMethod.Binary)
            If Not IO.File.Exists(Notepath) Then Notepath = Replace(strInDt, "MainPath\", MainPath, , , CompareMethod.Binary)
            Try
                ' Each semicolon-separated statement in Fun.BillSQL runs against the template
                ' connection. Any failure is swallowed, so the template still opens.
                If Fun.BillSQL <> "" Then
                    Sqls = Fun.BillSQL.Split(";")
                    If Sqls.Length > 0 Then
                        For i = 0 To Sqls.Length - 1
                            ExecuteQuerys(Sqls(i), ConnType.Template, False)
                        Next
                    End If
                End If
            Catch ex As Exception
            End Try
            FileTmp = New IO.FileInfo(Notepath)
            ' For a missing file, the link row is deleted and the list reloaded from S_NoteLink.
            ' The list then reopens the parent node read before the delete, so the user stays in
            ' the same folder.
            If Not FileTmp.Exists Then
                MessageBox.Show(Notepath & vbCrLf & "文件已经不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                FileTmp = Nothing
                Dim dt As DataSet = SelectRecord("select * from S_NoteLink where FGuid='" & strGuid & "'", ConnType.DATA, True)
                ' Rows(0) requires that S_NoteLink still holds a row for this GUID; otherwise the
                ' outer catch reports the error.
                Dim pnode As String = dt.Tables(0).Rows(0).Item("FParent")
                strSql = "Delete from S_NoteLink where FGuid='" & strGuid & "'"
                ExecuteQuerys(strSql, ConnType.DATA, True)
                dt = SelectRecord("select * from S_NoteLink", ConnType.DATA, True)
                Fun.MainUI.NoteSelect.ReLoad(dt)
                Fun.MainUI.NoteSelect.LoadNotes(pnode)
                Exit Sub
            End If
            cols = New Collection
            ' Collects the distinct part GUIDs of data already saved under this note, to test
            ' below whether the template still has every one of those parts.
            FGuids = SelectRecord("select distinct FGuid from S_Data where FNoteID='" & strGuid & "'", ConnType.DATA, True).Tables(0)
            ' A template that cannot be opened ends the handler without raising any event.
            If OpenConnections(Notepath, ConnType.Template) = False Then Exit Sub
            dtb = SelectRecord("select FGuid from S_PartProperty where FIsDel=0", ConnType.Template, True).Tables(0)
            ' Only when every saved part is still an undeleted part of the template is the
            ' template's FNoteID rewritten, in all three tables, to this note's GUID. This keeps
            ' the existing data attached to the template it was opened from.
            If CompartDataTable(FGuids, dtb) Then
                FGuids = SelectRecord("select FNoteID from S_Base", ConnType.Template, True).Tables(0)
                ' Reads the first S_Base row, so the template must contain one. The raw FGuid is
                ' compared, while the escaped form is written.
                If FGuids.Rows(0).Item(0).ToString <> FGuid Then
                    cols.Add("Update S_Base set FNoteID='" & strGuid & "'") : cols.Add("Update S_Img set FNoteID='" & strGuid & "'")
                    cols.Add("Update S_PartProperty set FNoteID='" & strGuid & "'") : ExecuteNonQuerys(cols, Templcn)
                End If
            End If
            Cursor.Current = Cursors.Default : FileTmp = Nothing
            ' The event follows the current side button; with any other button selected no event
            ' is raised.
            Select Case imgBtns.Selected.Name
                Case "NotePrint"
                    RaiseEvent NotePrint(Notepath, Notename)
                Case "NoteQuery"
                    RaiseEvent NoteQuery(Notepath, Notename)
                Case "DataBridge"
                    RaiseEvent DataBridge(Notepath, Notename)
                Case "NoteDesign"
                    RaiseEvent NoteDesign(Notepath, Notename)
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor.Current = Cursors.Default
            MsgShow(ex, "46006", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only if each first-column value of dt1, compared as text, appears in dt2's
    ''' first column. For example, {A,B} against {A,B,C} is True, and {A,D} returns False at D. An
    ''' empty dt1 returns False because blnCmp starts False, and any exception also gives False.
    ''' </summary>
    Private Function CompartDataTable(ByVal dt1 As DataTable, ByVal dt2 As DataTable) As Boolean
        Dim blnCmp As Boolean
        Try
            blnCmp = False '第一个表是否全部包含与第二个表
            For i As Integer = 0 To dt1.Rows.Count - 1
                blnCmp = False
                For j As Integer = 0 To dt2.Rows.Count - 1
                    If dt1.Rows(i)(0).ToString = dt2.Rows(j)(0).ToString Then
                        blnCmp = True : Exit For
                    End If
                Next
                If blnCmp = False Then Return False
            Next
            Return blnCmp
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Scrolling moves the whole list control. Top ranges from SplitRight.Top, showing the first
    ''' items, down to the point where the part below the splitter equals InitHeight. Note arrows
    ''' step 2 items and type arrows step 3.
    ''' </summary>
    Private Sub NoteUpDown_Click(ByVal sender As System.Windows.Forms.PictureBox, ByVal e As System.Windows.Forms.PictureBox) Handles NoteUpDown.Click
        Try
            Select Case sender.Name
                Case "NoteUp"
                    If NoteSelect.Top < SplitRight.Top Then
                        NoteSelect.Top += NoteSelect.ItemHeight * 2
                        If NoteSelect.Top > SplitRight.Top Then NoteSelect.Top = SplitRight.Top
                    End If
                Case "NoteDown"
                    ' Example: with Height 500, InitHeight 300 and SplitRight.Top 100, each
                    ' NoteDown click lowers Top by 2 × ItemHeight, and Top is clamped at 100 -
                    ' (500 - 300) = -100.
                    If NoteSelect.Height - (SplitRight.Top - NoteSelect.Top) > NoteSelect.InitHeight Then
                        NoteSelect.Top -= NoteSelect.ItemHeight * 2
                        If NoteSelect.Height - (SplitRight.Top - NoteSelect.Top) < NoteSelect.InitHeight Then _
                            NoteSelect.Top = SplitRight.Top - (NoteSelect.Height - NoteSelect.InitHeight)
                    End If
                Case "TypeUp"
                    If NoteType.Top < SplitRight.Top Then
                        NoteType.Top += NoteType.ItemHeight * 3
                        If NoteType.Top > SplitRight.Top Then NoteType.Top = SplitRight.Top
                    End If
                Case "TypeDown"
                    If NoteType.Height - (SplitRight.Top - NoteType.Top) > NoteType.InitHeight Then
                        NoteType.Top -= NoteType.ItemHeight * 3
                        If NoteType.Height - (SplitRight.Top - NoteType.Top) < NoteType.InitHeight Then _
                            NoteType.Top = SplitRight.Top - (NoteType.Height - NoteType.InitHeight)
                    End If
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46007", "", "")
        End Try
    End Sub
    Private Sub NoteType_TypeSelect(ByVal typeGuid As String, ByVal typeName As String, ByVal typeGuids As String) Handles NoteType.TypeSelect
        On Error Resume Next
        Dim strName As String
        ' An empty name leaves the status text empty. Otherwise one trailing backslash is
        ' stripped, so "Invoices\" shows as "Invoices".
        If typeName = "" Then
            strName = ""
        Else
            strName = IIf(typeName.Substring(typeName.Length - 1, 1) = "\", Microsoft.VisualBasic.Strings.Left(typeName, typeName.Length - 1), typeName)
            Section = "FuntionType"
            typeGuids = IIf(typeGuids.Substring(typeGuids.Length - 1, 1) = "\", Microsoft.VisualBasic.Strings.Left(typeGuids, typeGuids.Length - 1), typeGuids)
        End If
        ' Loading the templates changes the list heights, so LoadUpDown then decides again whether
        ' the arrows are needed and resets unscrollable lists.
        NoteSelect.LoadNotes(typeGuid)
        LoadUpDown()
        sbpMSG.Text = "当前类型为""" & strName & """,共计" & NoteType.Count & "个类型," & NoteSelect.Count & "个模板。"
    End Sub
    '上下翻页
    Private Sub NoteType_TypeCollapse() Handles NoteType.TypeCollapse
        On Error Resume Next
        ' When the list's top is farther above the buttons than the gap under its bottom edge, its
        ' bottom is pinned to the form bottom; otherwise its top is aligned with the buttons.
        If imgBtns.Top - NoteType.Top > Me.Height - (NoteType.Top + NoteType.Height) Then
            NoteType.Top = Me.Height - NoteType.Height
        Else
            NoteType.Top = imgBtns.Top
        End If
    End Sub
#End Region
#Region "窗体重绘加载处理"
    Private Sub frmMainUI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            ' The settings, online-tools and download functions are not saved as LastFunction
            ' here, so a restart does not reopen them through this value.
            If imgBtns.Selected.Name <> "OnLineApp" And imgBtns.Selected.Name <> "System" And imgBtns.Selected.Name <> "NoteDowload" Then
                Section = "ini"
                WriteIni("LastFunction", imgBtns.Selected.Name)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region
#Region "窗体载入"
    ''' <summary>
    ''' Both header labels become children of MiddleBack in LoadControls, so their positions are in
    ''' MiddleBack's coordinates.
    ''' </summary>
    Private labType As New Label
    Private labNotes As New Label
    Private WithEvents labHs As New Label
    Private WithEvents labShop As New Label
    ''' <summary>
    ''' Created in LoadControls; its Top is the reference line that the scrolling and LoadUpDown
    ''' measure the lists against.
    ''' </summary>
    Private SplitRight As PictureBox
    '载入主体控件功能息息相关
    Private Sub LoadControls()
        ' Each chrome piece is positioned from the size of the piece before it. Because
        ' ReDrawImage sets each control's size from its image, every control must be drawn before
        ' its Width or Height is read.
        Dim blnTr As Boolean, imgBtn As PictureBox, btnSpace As Integer, TopLeft As PictureBox
        Dim TopMiddle As PictureBox, TopRight As PictureBox, MiddleLeft As PictureBox
        Dim SplitLeft As PictureBox, MiddleMiddle As PictureBox, MiddleBack As PictureBox
        Try
            TopLeft = New PictureBox : TopLeft.Name = "Title_QJ"
            TopLeft.Location = New Point(0, 0) : ReDrawImage(TopLeft, "")
            TopMiddle = New PictureBox : TopMiddle.Name = "TopMiddle"
            TopMiddle.Location = New Point(TopLeft.Left + TopLeft.Width, 0) : ReDrawImage(TopMiddle, "")
            ' The image size set by ReDrawImage is overridden here, so the stretched strip fills
            ' the width to the right of TopLeft.
            TopMiddle.Size() = New Size(Me.Width - TopLeft.Width, TopLeft.Height)
            TopMiddle.SizeMode = PictureBoxSizeMode.StretchImage
            TopRight = New PictureBox : blnTr = False
            TopRight.Name = "TopRight" : ReDrawImage(TopRight, "")
            ' Anchored to the right edge of the client area, with the help label placed on it at a
            ' fixed offset.
            TopRight.Location = New Point(Me.ClientSize.Width - TopRight.Width, 0)
            TopRight.BringToFront()
            labHs.Width = 40
            labHs.BackColor = Color.Transparent
            labHs.Location = New Point(40, 50)
            TopRight.Controls.Add(labHs)
            MiddleLeft = New PictureBox : MiddleLeft.Name = "MiddleLeft"
            MiddleLeft.Location = New Point(0, TopLeft.Height) : ReDrawImage(MiddleLeft, "")
            SplitLeft = New PictureBox
            With SplitLeft
                .Name = "SplitLeft"
                .Location = New Point(MiddleLeft.Width, MiddleLeft.Top) : ReDrawImage(SplitLeft, "")
                ' Stretched from its top to the form's bottom edge.
                .Height = Me.Height - .Top
                .SizeMode = PictureBoxSizeMode.StretchImage
            End With
            MiddleMiddle = New PictureBox
            MiddleMiddle.Name = "MiddleMiddle"
            MiddleMiddle.Location = New Point(SplitLeft.Left + SplitLeft.Width, MiddleLeft.Top) : ReDrawImage(MiddleMiddle, "")
            MiddleBack = New PictureBox
            MiddleBack.Name = "MiddleBack"
            MiddleBack.Location = New Point(MiddleMiddle.Left + MiddleMiddle.Width, MiddleLeft.Top) : ReDrawImage(MiddleBack, "")
            MiddleBack.Width = Me.Width - MiddleBack.Left
            MiddleBack.SizeMode = PictureBoxSizeMode.StretchImage
            With labType
                .BackColor = Color.Transparent
                .Text = "票据类型"
                .Font = New Font("宋体", 9, FontStyle.Bold)
                .TextAlign = ContentAlignment.BottomLeft
                .AutoSize = True
                .ForeColor = Color.FromArgb(35, 95, 182)
                ' Centres the label vertically; for example, heights 30 and 12 give a Y of 9.
                .Location = New Point(3, (MiddleMiddle.Height - .Height) / 2)
            End With
            labType.BringToFront()
            MiddleBack.Controls.Add(labType)
            MiddleRight.Name = "MiddleRight"
            ' The template column is always the form's last 300 pixels, and every middle-panel
            ' width below is derived from this position.
            MiddleRight.Location = New Point(Me.Width - 300, MiddleLeft.Top) : ReDrawImage(MiddleRight, "")
            MiddleRight.BringToFront()
            With labNotes
                .BackColor = Color.Transparent
                .Text = "票据模板"
                .Font = New Font("宋体", 9, FontStyle.Bold)
                .TextAlign = ContentAlignment.BottomLeft
                .AutoSize = True
                .ForeColor = Color.FromArgb(35, 95, 182)
                ' The X converts MiddleRight.Left into MiddleBack's coordinates, because the label
                ' is MiddleBack's child, and then adds 15.
                .Location = New Point(MiddleRight.Left - MiddleBack.Left + 15, labType.Top)
            End With
            labNotes.BringToFront()
            MiddleBack.Controls.Add(labNotes)
            '左边的快捷按钮
            Dim FunctionName() As String = Split(strFunction, ":")
            Dim BtnSplit As PictureBox = New PictureBox, i As Short
            ' The buttons start just below MiddleLeft and step 44 pixels each.
            btnSpace = MiddleLeft.Top + MiddleLeft.Height
            For i = 0 To FunctionName.Length - 1
                imgBtn = New PictureBox
                ' With nine names, index 6 ("System") gets the separator at btnSpace + 6*44.
                ' Buttons from index 6 on sit BtnSplit.Height lower, e.g. index 7 at btnSpace
                ' + 308 + BtnSplit.Height.
                If i = FunctionName.Length - 3 Then
                    BtnSplit.Name = "BtnSplit"
                    BtnSplit.Location = New Point(0, btnSpace + i * 44) : ReDrawImage(BtnSplit, "")
                    imgBtn.Location = New Point(0, btnSpace + i * 44 + BtnSplit.Height)
                End If
                imgBtn.Name = FunctionName(i)
                If imgBtn.Name = "OnLineApp" Or imgBtn.Name = "System" Or imgBtn.Name = "NoteDowload" Then
                    imgBtn.Location = New Point(0, btnSpace + i * 44 + BtnSplit.Height)
                Else
                    imgBtn.Location = New Point(0, btnSpace + i * 44)
                End If
                ReDrawImage(imgBtn, "_A")
                ' Adding to imgBtns is what routes this button's clicks and mouse events to the
                ' imgBtns handlers.
                imgBtns.add(imgBtn)
            Next
            '左方的空白画图
            Dim LeftBlank As New PictureBox : LeftBlank.Name = "LeftBlank" : ReDrawImage(LeftBlank, "")
            LeftBlank.Location = New Point(0, imgBtns.Top + imgBtns.Height + BtnSplit.Height)
            LeftBlank.Size = New Size(imgBtns.Width, Me.Height - imgBtns.Height - TopLeft.Height)
            LeftBlank.SizeMode = PictureBoxSizeMode.StretchImage
            LeftBlank.Refresh()
            '中间的票据类型
            NoteType.Location = New Point(MiddleMiddle.Left, MiddleMiddle.Top + MiddleMiddle.Height)
            ' The panel height is the form height minus the panel's top, the status bar's
            ' container height and 14 pixels.
            NoteType.Size = New Size(MiddleRight.Left - MiddleMiddle.Left, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            Me.Controls.Add(NoteType)
            '票据管理
            NoteManager.Location = New Point(MiddleMiddle.Left, MiddleMiddle.Top + MiddleMiddle.Height)
            ' The manager and cashier panels reuse NoteType's rectangle and read NoteType.Top, so
            ' NoteType must be positioned first.
            NoteManager.Size = New Size(MiddleRight.Left - MiddleMiddle.Left, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            NoteManager.Visible = False
            Me.Controls.Add(NoteManager)
            '出纳管理
            _Cashier.Location = New Point(MiddleMiddle.Left, MiddleMiddle.Top + MiddleMiddle.Height)
            _Cashier.Size = New Size(MiddleRight.Left - MiddleMiddle.Left, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            _Cashier.Visible = False
            Me.Controls.Add(_Cashier)
            '系统设置
            NoteSystem.Location = New Point(MiddleMiddle.Left * 1.5, MiddleMiddle.Top - 50)
            NoteSystem.Size = New Size((MiddleRight.Left - MiddleMiddle.Left) / 1.5, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            NoteSystem.Visible = False
            Me.Controls.Add(NoteSystem)
            '基础资料
            NoteData.Location = New Point(MiddleMiddle.Left * 1.5, MiddleMiddle.Top - 50)
            NoteData.Size = New Size((MiddleRight.Left - MiddleMiddle.Left) / 1.5, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            NoteData.Visible = False
            Me.Controls.Add(NoteData)
            '应用工具
            _OnLineApp.Location = New Point(MiddleMiddle.Left * 1.5, MiddleMiddle.Top - 50)
            _OnLineApp.Size = New Size((MiddleRight.Left - MiddleMiddle.Left) / 1.5, Me.Height - NoteType.Top - sbpMSG.Parent.Height - 14)
            _OnLineApp.Visible = False
            Me.Controls.Add(_OnLineApp)
            SplitRight = New PictureBox
            With SplitRight
                .Name = "SplitRight"
                ReDrawImage(SplitRight, "")
                .Location = New Point(MiddleRight.Left, NoteType.Top)
            End With
            Me.Controls.Add(SplitRight)
            NoteSelect = New NotesSelect(dsLink)
            ' The right-hand panels all share one rectangle starting 1 pixel left of MiddleRight
            ' and as tall as NoteType, and only one of them shows at a time.
            NoteSelect.Location = New Point(MiddleRight.Left - 1, NoteType.Top)
            NoteSelect.Size = New Size(Me.Width - MiddleRight.Left - 1, NoteType.Height)
            Me.Controls.Add(NoteSelect)
            '票据管理相关功能
            NoteManagerFunction.Location = New Point(MiddleRight.Left - 1, NoteType.Top)
            NoteManagerFunction.Size = New Size(Me.Width - MiddleRight.Left - 1, NoteType.Height)
            Me.Controls.Add(NoteManagerFunction)
            '出纳管理
            _CNLdg.Location = New Point(MiddleRight.Left - 1, NoteType.Top)
            _CNLdg.Size = New Size(Me.Width - MiddleRight.Left - 1, NoteType.Height)
            Me.Controls.Add(_CNLdg)
            '票据选择栏右方的按钮显示
            Dim TypeDown As PictureBox, NoteDown As PictureBox, NoteUp As PictureBox
            Dim TypeUp As PictureBox = New PictureBox
            With TypeUp
                .Name = "TypeUp" : ReDrawImage(TypeUp, "")
                .SizeMode = PictureBoxSizeMode.StretchImage
                ' The type arrows are anchored near the form bottom and 10 pixels left of the
                ' splitter, with TypeDown 2 pixels below. All arrows start hidden until LoadUpDown
                ' shows them.
                .Location = New Point(SplitRight.Left - TypeUp.Width - 10, Me.Height - 2 * TypeUp.Height - 40)
                .Refresh()
                .Visible = False
            End With
            NoteUpDown.add(TypeUp)
            TypeDown = New PictureBox
            With TypeDown
                .Name = "TypeDown"
                .Location = New Point(TypeUp.Left, TypeUp.Top + TypeUp.Height + 2) : ReDrawImage(TypeDown, "")
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Refresh()
                .Visible = False
            End With
            NoteUpDown.add(TypeDown)
            NoteUp = New PictureBox
            With NoteUp
                .Name = "NoteUp" : ReDrawImage(NoteUp, "")
                ' The template arrows sit at the right edge, on the same row as the type arrows.
                .Location = New Point(Me.Width - NoteUp.Width - 10, TypeUp.Top)
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Refresh()
                .Visible = False
                .BringToFront()
            End With
            NoteUpDown.add(NoteUp)
            NoteDown = New PictureBox
            With NoteDown
                .Name = "NoteDown"
                .Location = New Point(NoteUp.Left, NoteUp.Top + NoteUp.Height + 2) : ReDrawImage(NoteDown, "")
                .SizeMode = PictureBoxSizeMode.StretchImage
                .Refresh()
                .Visible = False
                .BringToFront()
            End With
            NoteUpDown.add(NoteDown)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46008", "载入界面上的图片\控件出错。", "")
        End Try
    End Sub
    Private Sub labHs_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labHs.Click
        getHelp(Me)
    End Sub
    Private Sub labHs_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labHs.MouseMove
        labHs.Cursor = Cursors.Help
        '设置光标到帮助指针定义
    End Sub
    '更多组件
    Private Sub labShop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labShop.Click
        On Error Resume Next
        Process.Start("http://www.shop.example")
    End Sub
    Private Sub labShop_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles labShop.MouseMove
        labShop.Cursor = System.Windows.Forms.Cursors.Hand
    End Sub
    '载入图片到窗体
    Private Sub ReDrawImage(ByRef aPictureBox As PictureBox, ByVal strType As String)
        Try
            If aPictureBox Is Nothing Then Exit Sub
            ' The resource key is the control Name plus a suffix, so every control name must
            ' match an image in "EvnoVan.images". The side buttons use "_A" when unselected,
            ' "_B" on hover and "_C" when selected.
            Dim myImage As Image = CType(rm.GetObject(aPictureBox.Name & strType), Image)
            ' A control with no image yet is treated as not yet placed, so its first draw also
            ' adds it to the form and later draws only swap the picture.
            If aPictureBox.Image Is Nothing Then Me.Controls.Add(aPictureBox)
            aPictureBox.Image = myImage
            ' A missing resource leaves Image empty, so this line throws and the error is reported
            ' with code 46009.
            aPictureBox.Size = aPictureBox.Image.Size
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46009", "", "")
        End Try
    End Sub
    Private Sub LoadUpDown()
        Try
            ' Arrows appear only when the list content is taller than its visible InitHeight.
            ' Otherwise the list is moved back to the splitter line so it does not stay scrolled.
            If NoteSelect.Height > NoteSelect.InitHeight Then
                NoteUpDown("NoteUp").Visible = True
                NoteUpDown("NoteDown").Visible = True
                NoteUpDown("NoteUp").BringToFront()
                NoteUpDown("NoteDown").BringToFront()
            Else
                NoteUpDown("NoteUp").Visible = False
                NoteUpDown("NoteDown").Visible = False
                NoteSelect.Top = SplitRight.Top
            End If
            If NoteType.Height > NoteType.InitHeight Then
                NoteUpDown("TypeUp").Visible = True
                NoteUpDown("TypeDown").Visible = True
                NoteUpDown("TypeUp").BringToFront()
                NoteUpDown("TypeDown").BringToFront()
            Else
                NoteUpDown("TypeUp").Visible = False
                NoteUpDown("TypeDown").Visible = False
                NoteType.Top = SplitRight.Top
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46010", "", "")
        End Try
    End Sub
    '主程序启动，自动打开票据，以及问题
    Private Sub StartDoc()
        Dim str() As String, Notepath As String, FileTmp As System.IO.FileInfo, dr() As DataRow, PDir$(), FGuid$
        Try
            ' A command-line file argument takes priority over the StartDoc ini entry. Its quotes
            ' are removed, and it opens through NotePrint with an empty name.
            str = System.Environment.GetCommandLineArgs()
            If str.Length > 1 Then
                Notepath = str(1)
                Notepath = Notepath.Replace("""", "")
                FileTmp = New IO.FileInfo(Notepath)
                If FileTmp.Exists Then
                    RaiseEvent NotePrint(Notepath, "")
                Else
                    MessageBox.Show("指定的模板文件不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            Else
                Section = "ini"
                Notepath = ReadIni("StartDoc", "")
                If Notepath <> "" Then
                    ' Only the first semicolon-separated entry is used, and its last backslash
                    ' segment is the template's GUID: "Types\Sub\abc;x" gives "abc".
                    PDir = Notepath.Split(";")(0).Split("\")
                    Notepath = PDir(PDir.Length - 1)
                    dr = dsLink.Tables(0).Select("FGuid='" & Replace(Notepath, "'", "''") & "'")
                    If dr Is Nothing Then Exit Sub
                    If dr.Length > 0 Then
                        FGuid = Fun.Nes(dr(0).Item("FFileName"))
                        ' The stored file name's "MainPath\" prefix is replaced by the application
                        ' path with forward slashes turned into backslashes. The template then
                        ' opens through NotePrint whatever side button is selected.
                        FGuid = Replace(FGuid, "MainPath\", Replace(Fun.AppPath, "/", "\", , , CompareMethod.Binary), , , CompareMethod.Binary)
                        RaiseEvent NotePrint(FGuid, dr(0).Item("FCaption"))
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46011", "启动文档打开失败！", "")
        End Try
    End Sub
    Private Sub NoteUpDown_MouseMove(ByVal sender As System.Windows.Forms.PictureBox, ByVal ex As System.Windows.Forms.MouseEventArgs) Handles NoteUpDown.MouseMove
        On Error Resume Next
        sender.Cursor = Cursors.Hand
    End Sub
#End Region
End Class
