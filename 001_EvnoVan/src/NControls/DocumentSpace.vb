Imports System.Windows.Forms
Imports EvnoVan.NControls.DrawItem
Imports EvnoVan.NControls.ToolBox
Imports CommonClass
Imports CommonClass.ModCommon

Namespace NControls

    ''' <summary>
    ''' 票据设计工作区：上方命令栏，左边工具箱，中间带两把标尺的设计面(designer1)，右边属性面板。
    ''' 模板文件(ConnType.Template)里 S_Base 一行是票面，S_PartProperty 每行是一个对象(位置为像素)。
    ''' </summary>
    Public Class DocumentSpace
        Inherits UserControl

        ''' <summary>选中两个以上对象时为 True，对齐/尺寸命令才可用。</summary>
        Public Event AlignEnabled(ByVal e As Boolean)
        ''' <summary>
        ''' Raised only by the exit command; whoever handles it does the actual closing.
        ''' </summary>
        Public Event CloseDesign()
        ''' <summary>
        ''' Raised after both New and Save As, once the new file is open and loaded, with its path,
        ''' its name and the dataset returned by dsLinkIni.
        ''' </summary>
        Public Event NewDesign(ByVal _FilePath As String, ByVal _Name As String, ByVal _ds As DataSet)
        ''' <summary>
        ''' Raised by OpenFile after the template has loaded, with the file name minus its
        ''' extension.
        ''' </summary>
        Public Event OpenDesign(ByVal _Name As String)

        ''' <summary>
        ''' The surface being edited; its Items hold the drawing objects, and its ShowProperity,
        ''' ActiveToolChanged, MouseMove and LocationChanged events drive the property grid, the
        ''' toolbox and the rulers.
        ''' </summary>
        Public WithEvents designer1 As NControls.Designer
        Public ruler1 As Ruler
        Public ruler2 As Ruler
        Private WithEvents pnlSpace As Panel
        Private WithEvents pgProperty As PropertyGrid
        Private WithEvents tsTools As ToolStrip
        Private WithEvents tsCommand As ToolStrip
        ''' <summary>
        ''' Page settings shown in the grid while nothing is selected; ShowPage copies designer1
        ''' into it and pgProperty_PropertyValueChanged copies it back, while SaveNotes reads only
        ''' the name from here and everything else from designer1.
        ''' </summary>
        Private page As New DrawProperty
        Private _FilePath As String = ""
        ''' <summary>
        ''' True once a background image has been chosen or edited; SaveNotes stores the image in
        ''' the template only while it is set, and loading or saving clears it.
        ''' </summary>
        Private _ImgChanged As Boolean

        ''' <summary>对象类型 → "列=属性:方式"，方式 s 文字、i 数字、b 是否(属性 0=是，列 -1/0)、t 是否(列 True/False)、c 颜色(ARGB)。</summary>
        Private Shared ReadOnly PropMap As New Dictionary(Of String, String()) From { _
            {"Label", {"FLabText=StrText:s", "FLineType=FLineType:i", "FIsPrintBorder=IsBorders:b"}}, _
            {"Edit", {"FLabText=StrText:s", "FBackColor=FBackColor:c", "FTextMode=ShowMode:i", "FCuyChange=MoneyMode:i", "FPara=FPara:i", "FWords=IsWord:b", _
                      "FPre=FPre:i", "FSuf=FSuf:s", "FAutoID=FAutoID:b", "FFNow=FNow:b", "FNowFormat=FNowFormat:i", "FIsFontAutoZoom=FIsFontAutoZoom:b", _
                      "FIsFontAutoFit=FIsFontAutoFit:b", "FExpression=FExpression:s", "FTab=FTab:i", "FRound=FRounds:i", "FFormat=FFormats:i"}}, _
            {"DropDown", {"FLabText=StrText:s", "FIsFontAutoZoom=FIsFontAutoZoom:b", "FIsFontAutoFit=FIsFontAutoFit:b", "FExpression=FExpression:s", _
                          "FTab=FTab:i", "FBaseClass=FBaseClass:i"}}, _
            {"Date", {"FFormatVal=DateFormat:i", "FDateType=DateMode:i", "FLabFormat=TagMode:i", "FIsLabCol=ShowTag:b", "FIsPrintBorder=IsShowBorder:b", _
                      "FIsDateNotValue=FIsNotValue:b", "FExpression=FExpression:s"}}, _
            {"Check", {"FCheckGroup=CheckGroup:s", "FDefinedCheck=signStyle:b", "FIsPrintBorder=IsPrintBorder:b"}}, _
            {"Currency", {"FMaxDigit=MaxDigit:i", "FMinDigit=MinDigit:i", "FForeColor=ForeColors:c", "FIsMoneyCol=IsMoneyCol:b", "FMoneySymbol=MoneySymbol:s", _
                          "FExpression=FExpression:s", "FIsPrintBorder=IsPrintBorderStyle:b", "FTab=FTab:i"}}, _
            {"Split", {"FMaxDigit=MaxDigit:i", "FMinDigit=MinDigit:i", "FForeColors=ForeColors:c", "FBackColors=BackColors:c", "FMForeColors=MForeColors:c", _
                       "FMBackColors=MBackColors:c", "FAllPrefix=AllPrefix:t", "FDefinedLable=DefinedLable:s", "FCellCount=CellCount:i", "FTypes=Types:i", _
                       "FStrPrefix=StrPrefix:s", "FEditWidth=EditWidth:i", "FExpression=FExpression:s", "FIsPrintBorder=IsPrintBorderStyle:b", "FTab=FTab:i"}}, _
            {"QRCode", {"FExpression=FExpression:s"}}, _
            {"Retangle", {"FLineColor=FLineColor:c", "FLineWidth=FLineWidth:i", "FLineType=FLineType:i"}}}

        ''' <summary>有字体的对象类型。</summary>
        Private Shared ReadOnly FontTypes() As String = {"Label", "Edit", "DropDown", "Date", "PassWord", "Currency", "Split"}

        Public Sub New()
            designer1 = New NControls.Designer
            ruler1 = New Ruler
            ruler2 = New Ruler
            pnlSpace = New Panel
            pgProperty = New PropertyGrid
            tsTools = New ToolStrip
            tsCommand = New ToolStrip
            ' Layout is held until every child is built and docked, so the bars are not laid out
            ' one at a time.
            Me.SuspendLayout()

            ' The nine alignment and sizing commands start disabled; designer1_ShowProperity
            ' enables them when more than one object is selected.
            With tsCommand
                .GripStyle = ToolStripGripStyle.Hidden
                AddCommand("新建", AddressOf tsNew_Click)
                AddCommand("打开", AddressOf tsOpen_Click)
                AddCommand("保存", AddressOf tsSave_Click)
                AddCommand("另存为", AddressOf tsSaveAs_Click)
                .Items.Add(New ToolStripSeparator)
                AddCommand("顶端对齐", AddressOf tsTopAlign_Click, True)
                AddCommand("底部对齐", AddressOf tsBottomAlign_Click, True)
                AddCommand("左对齐", AddressOf tsLeftAlign_Click, True)
                AddCommand("右对齐", AddressOf tsRightAlign_Click, True)
                AddCommand("宽度相同", AddressOf tsWidth_Click, True)
                AddCommand("高度相同", AddressOf tsHeight_Click, True)
                AddCommand("大小相同", AddressOf tsCenter_Click, True)
                AddCommand("水平无间距", AddressOf tsVerLign_Click, True)
                AddCommand("垂直无间距", AddressOf tsHovLign_Click, True)
                .Items.Add(New ToolStripSeparator)
                AddCommand("锁定", AddressOf tsLock_Click)
                AddCommand("删除", AddressOf tsDelete_Click)
                AddCommand("编辑背景图", AddressOf tsEditImage_Click)
                .Items.Add(New ToolStripSeparator)
                AddCommand("退出", AddressOf tsExit_Click)
            End With

            ' 工具箱：ToolBox 命名空间里所有带 Tool 特性的工具，按 Order 排列
            tsTools.Dock = DockStyle.Left
            tsTools.GripStyle = ToolStripGripStyle.Hidden
            tsTools.LayoutStyle = ToolStripLayoutStyle.VerticalStackWithOverflow
            Dim tools As New List(Of KeyValuePair(Of Integer, Type))
            ' Every non-abstract subclass of ToolBase in ToolBase's assembly that carries
            ' ToolAttribute becomes a toolbox button; subclasses without the attribute get no
            ' button.
            For Each t As Type In GetType(ToolBase).Assembly.GetTypes()
                If t.IsSubclassOf(GetType(ToolBase)) AndAlso Not t.IsAbstract Then
                    Dim a() As Object = t.GetCustomAttributes(GetType(ToolAttribute), False)
                    If a.Length > 0 Then tools.Add(New KeyValuePair(Of Integer, Type)(CType(a(0), ToolAttribute).Order, t))
                End If
            Next
            ' Sorting by ToolAttribute.Order sets the top-to-bottom button order, e.g. Orders 3,
            ' 1, 2 appear as 1, 2, 3.
            tools.Sort(Function(x, y) x.Key.CompareTo(y.Key))
            For Each kv As KeyValuePair(Of Integer, Type) In tools
                Dim ta As ToolAttribute = kv.Value.GetCustomAttributes(GetType(ToolAttribute), False)(0)
                Dim b As New ToolStripButton(ta.Caption)
                ' The tool Type kept in Tag lets ToolButton_Click create a fresh instance and lets
                ' designer1_ActiveToolChanged find the matching button.
                b.Tag = kv.Value
                b.Name = kv.Value.Name
                b.ImageAlign = ContentAlignment.MiddleLeft
                b.TextAlign = ContentAlignment.MiddleLeft
                ' The selector button starts checked, matching the ToolSelector that LoadControls
                ' makes active.
                b.Checked = (kv.Value Is GetType(ToolSelector))
                AddHandler b.Click, AddressOf ToolButton_Click
                tsTools.Items.Add(b)
            Next

            pgProperty.Dock = DockStyle.Right
            pgProperty.Width = 260
            pgProperty.ToolbarVisible = False

            ruler1.Orientation = NControls.Orientation.Horizontal
            ruler1.Dock = DockStyle.Top
            ruler1.Height = 20
            ruler2.Orientation = NControls.Orientation.Vertical
            ruler2.Dock = DockStyle.Left
            ruler2.Width = 20

            pnlSpace.Dock = DockStyle.Fill
            pnlSpace.AutoScroll = True
            pnlSpace.BackColor = SystemColors.AppWorkspace
            ' 600 by 300 pixels is only the starting surface size; LoadControls replaces each
            ' dimension with the template's value when that value is positive.
            designer1.Location = New Point(0, 0)
            designer1.Size = New Size(600, 300)
            designer1.BackColor = Color.White
            pnlSpace.Controls.Add(designer1)

            Dim pnlCenter As New Panel
            pnlCenter.Dock = DockStyle.Fill
            ' Docking is applied from the last-added control back to the first, so ruler1 takes
            ' the full top edge, ruler2 the left edge below it, and pnlSpace fills the rest.
            pnlCenter.Controls.Add(pnlSpace)
            pnlCenter.Controls.Add(ruler2)
            pnlCenter.Controls.Add(ruler1)
            Dim corner As New Label
            corner.SetBounds(0, 0, 20, 20)

            ' Same rule here: tsCommand, added last, spans the whole top, then the toolbox docks
            ' left and the grid right beneath it, and pnlCenter fills the middle.
            Me.Controls.Add(pnlCenter)
            Me.Controls.Add(pgProperty)
            Me.Controls.Add(tsTools)
            Me.Controls.Add(tsCommand)
            tsCommand.Dock = DockStyle.Top
            Me.ResumeLayout(False)
            ' The page settings fill the grid before any template is loaded.
            ShowPage()
            RaiseEvent AlignEnabled(False)
        End Sub

        ''' <summary>
        ''' Adds a text-only button to the command bar; alignCmd buttons get the Tag "Align", which
        ''' is how designer1_ShowProperity finds them to enable or disable.
        ''' </summary>
        Private Sub AddCommand(ByVal text As String, ByVal handler As EventHandler, Optional ByVal alignCmd As Boolean = False)
            Dim b As New ToolStripButton(text)
            b.DisplayStyle = ToolStripItemDisplayStyle.Text
            ' Both statements after Then belong to the single-line If, so only align buttons get
            ' the tag and start disabled.
            If alignCmd Then b.Tag = "Align" : b.Enabled = False
            AddHandler b.Click, handler
            tsCommand.Items.Add(b)
        End Sub

        ''' <summary>打开的模板文件。</summary>
        Public Property FilePath() As String
            Get
                Return _FilePath
            End Get
            Set(ByVal value As String)
                _FilePath = value
            End Set
        End Property

#Region "工具箱、选择和属性面板"

        Private Sub ToolButton_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Each click makes a new tool instance from the Type in Tag, so every tool type needs
            ' a public parameterless constructor; focus returns to the surface so keys reach it.
            designer1.ActiveTool = Activator.CreateInstance(CType(CType(sender, ToolStripButton).Tag, Type))
            designer1.Focus()
        End Sub

        Private Sub designer1_ActiveToolChanged(ByVal tool As ToolBase) Handles designer1.ActiveToolChanged
            For Each b As ToolStripItem In tsTools.Items
                ' Checks only the button whose Tag is exactly the new tool's type, so the toolbox
                ' follows whatever tool designer1 reports, not just clicks.
                If TypeOf b Is ToolStripButton Then CType(b, ToolStripButton).Checked = (b.Tag Is tool.GetType())
            Next
        End Sub

        Private Sub designer1_ShowProperity(ByVal item As DrawItemBase) Handles designer1.ShowProperity
            ' Nothing means no selection, so the page settings come back into the grid.
            If item Is Nothing Then ShowPage() Else pgProperty.SelectedObject = item
            ' 同一对象移动或改大小后，属性面板要重读位置(Mono 下重设同一对象不会刷新)
            pgProperty.Refresh()
            ' Two or more selected objects enable the align buttons and are reported through
            ' AlignEnabled; one or none disables them.
            Dim multi As Boolean = designer1.Items.SelectionCount > 1
            For Each b As ToolStripItem In tsCommand.Items
                ' Calling Equals on the literal also works when Tag is Nothing, as on separators
                ' and the other commands.
                If "Align".Equals(b.Tag) Then b.Enabled = multi
            Next
            RaiseEvent AlignEnabled(multi)
            ' 换了属性面板的对象后，键盘(Delete、方向键)仍归设计面
            designer1.Focus()
        End Sub

        Private Sub designer1_MouseMove(ByVal sender As Object, ByVal e As MouseEventArgs) Handles designer1.MouseMove
            ' The rulers mark the pointer in designer1's own pixels, so the mark lines up with
            ' object positions.
            ruler1.MarkValue = e.X
            ruler2.MarkValue = e.Y
        End Sub

        ''' <summary>设计面随滚动条移动时，标尺从露出的第一个像素开始标。</summary>
        Private Sub designer1_LocationChanged(ByVal sender As Object, ByVal e As EventArgs) Handles designer1.LocationChanged
            ' Scrolling moves designer1 to a negative location, e.g. Left -150 after scrolling 150
            ' pixels to the right, which gives a start value of 150.
            ruler1.StartValue = -designer1.Left
            ruler2.StartValue = -designer1.Top
        End Sub

        ''' <summary>票面属性(名称、尺寸、背景)显示在属性面板。</summary>
        Private Sub ShowPage()
            ' Page size is shown in centimetres; the same factor 96 is used when converting back,
            ' so both directions agree.
            page.FWidth = Pixel_CM(designer1.Width, 96)
            page.FHeight = Pixel_CM(designer1.Height, 96)
            page.Types = designer1.Types
            page.BackColors = designer1.BackColor
            page.IsSystem = designer1.IsSystem
            pgProperty.SelectedObject = page
        End Sub

        ''' <summary>属性改了：对象按厘米属性重算位置；票面改尺寸、背景色或背景图。</summary>
        Private Sub pgProperty_PropertyValueChanged(ByVal s As Object, ByVal e As PropertyValueChangedEventArgs) Handles pgProperty.PropertyValueChanged
            Try
                ' Every page field is copied back on any change, not only the one that was edited.
                If pgProperty.SelectedObject Is page Then
                    ' CInt rounds the converted value to whole pixels.
                    designer1.Width = CInt(CM_Pixel(page.FWidth, 96))
                    designer1.Height = CInt(CM_Pixel(page.FHeight, 96))
                    designer1.Types = page.Types
                    designer1.BackColor = page.BackColors
                    ' The picture is loaded only when the edited property is ImagePath and the
                    ' file exists; choosing an image also switches the page type to image on both
                    ' designer1 and page.
                    If e.ChangedItem.PropertyDescriptor.Name = "ImagePath" AndAlso System.IO.File.Exists(page.ImagePath) Then
                        designer1.BackgroundImage = Image.FromFile(page.ImagePath)
                        designer1.BackgroundImageLayout = ImageLayout.Stretch
                        designer1.Types = DesignTypes.Image
                        page.Types = 1
                        _ImgChanged = True
                    End If
                    ' The grid's 0 for printing the background becomes -1 on designer1 and
                    ' anything else becomes 1; LoadControls maps the other way.
                    designer1.IsPrintBackImg = IIf(page.IsPrintBackImg = 0, -1, 1)
                Else
                    Dim it As DrawItemBase = TryCast(pgProperty.SelectedObject, DrawItemBase)
                    ' For an object, ControlProperty is handed its selectControls so the grid's
                    ' edits reach the control shown on the surface.
                    If it IsNot Nothing Then it.ControlProperty(it.selectControls)
                End If
                ' Any accepted change marks the document as changed, which makes AskSave prompt
                ' later.
                designer1.ChangeFlage = True
                designer1.Refresh()
                pgProperty.Refresh()
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                ' Failures are logged and reported with code 24010 rather than escaping from the
                ' grid event.
                MsgShow(ex, "24010", "设置属性出错。")
            End Try
        End Sub

#End Region

#Region "读取和保存"

        ''' <summary>
        ''' 从当前模板连接读出票面(S_Base)和全部未删除的对象(S_PartProperty)，NoteID 随之设为本模板的。
        ''' </summary>
        Public Sub LoadControls()
            Try
                ' Old objects are cleared and Designer.Current points at this surface before any
                ' object below is created.
                designer1.ClearItems()
                NControls.Designer.Current = designer1
                Dim dtBase As DataTable = SelectParams("Select * From S_Base", ConnType.Template, Nothing)
                If dtBase.Rows.Count > 0 Then
                    Dim r As DataRow = dtBase.Rows(0)
                    ' NoteID, shared outside this class, comes from the first S_Base row and
                    ' filters the object query below; with no S_Base row it keeps its previous
                    ' value.
                    NoteID = Nes(r("FNoteID"))
                    designer1.GID = NoteID
                    page.FName = Nes(r("FNoteName"))
                    ' A zero or negative stored size leaves the current surface size in place.
                    If vNes(r("FWidth")) > 0 Then designer1.Width = vNes(r("FWidth"))
                    If vNes(r("FHeight")) > 0 Then designer1.Height = vNes(r("FHeight"))
                    designer1.Types = vNes(r("FType"))
                    ' The stored colour is forced opaque: whatever alpha the saved ARGB value
                    ' holds, 255 is used.
                    designer1.BackColor = Color.FromArgb(255, Color.FromArgb(vNes(r("FBackColor"))))
                    designer1.IsSystem = vNes(r("FIsSystem"))
                    designer1.IsPrintBackImg = vNes(r("FIsPBackImg"))
                    ' Inverse of the mapping in pgProperty_PropertyValueChanged: -1 shows as 0,
                    ' anything else as 1.
                    page.IsPrintBackImg = IIf(designer1.IsPrintBackImg = -1, 0, 1)
                    ' A background is set only when FImgID is positive, which is why callers clear
                    ' BackgroundImage first to drop the previous template's picture.
                    If vNes(r("FImgID")) > 0 Then
                        designer1.BackgroundImage = getBackImage(vNes(r("FImgID")))
                        designer1.BackgroundImageLayout = ImageLayout.Stretch
                    End If
                End If
                ' Rows whose FIsDel is not 0 are left out; SaveNotes and AskSave settle those
                ' rows.
                Dim dt As DataTable = SelectParams("Select * From S_PartProperty Where FIsDel=0 And FNoteID=?", ConnType.Template, Nothing, NoteID)
                ' Rows are read from last to first, so Items receives them in reverse table order.
                For i As Integer = dt.Rows.Count - 1 To 0 Step -1
                    Dim it As DrawItemBase = LoadItem(dt.Rows(i))
                    ' Rows whose FType LoadItem does not know are skipped.
                    If it Is Nothing Then Continue For
                    designer1.Items.Add(it)
                    designer1.AttachControl(it)
                    ' For a date object with a saved year width, the year separator is placed at x
                    ' equal to that width (say 40), and each later label starts at the previous
                    ' one's Right.
                    Dim c As Dates = TryCast(it.selectControls, Dates)
                    If c IsNot Nothing AndAlso vNes(dt.Rows(i)("FDYearWidth")) > 0 Then
                        ' 各段宽度与录入界面的排法相同
                        c.lblShowYear.Width = vNes(dt.Rows(i)("FDYearWidth"))
                        c.lblYear.Left = c.lblShowYear.Width
                        c.lblShowMonth.Left = c.lblYear.Right
                        c.lblShowMonth.Width = vNes(dt.Rows(i)("FDMonthWidth"))
                        c.lblMonth.Left = c.lblShowMonth.Right
                        c.lblShowDay.Left = c.lblMonth.Right
                        c.lblShowDay.Width = vNes(dt.Rows(i)("FDDayWidth"))
                    End If
                Next
                designer1.ActiveTool = New ToolSelector
                ' Resetting both flags after the build means a freshly loaded template does not
                ' count as changed.
                designer1.ChangeFlage = False
                _ImgChanged = False
                ' Passing Nothing puts the page settings in the grid and disables the align
                ' commands.
                designer1_ShowProperity(Nothing)
                designer1.Refresh()
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "24002", "加载模板出错。")
            End Try
        End Sub

        ''' <summary>一行 S_PartProperty 还原成绘制对象。</summary>
        Friend Shared Function LoadItem(ByVal row As DataRow) As DrawItemBase
            ' Positions and sizes are stored in pixels.
            Dim x As Integer = vNes(row("FLeft")), y As Integer = vNes(row("FTop"))
            Dim w As Integer = vNes(row("FWidth")), h As Integer = vNes(row("FHeight"))
            Dim it As DrawItemBase
            Dim fType As String = Nes(row("FType"))
            ' FType picks the concrete class; these strings must match the object Name values that
            ' ItemColumns writes back.
            Select Case fType
                Case "Label" : it = New DrawText(x, y, w, h)
                Case "Edit" : it = New DrawEdits(x, y, w, h)
                Case "DropDown" : it = New DrawDropDown(x, y, w, h)
                Case "Date" : it = New DrawDate(x, y, w, h)
                Case "Check" : it = New DrawCheck(x, y, w, h)
                Case "Currency" : it = New DrawCurrency(x, y, w, h)
                Case "Split" : it = New DrawsEdit(x, y, w, h)
                Case "Image" : it = New DrawImage(x, y, w, h)
                Case "PassWord" : it = New DrawPassWord(x, y, w, h)
                Case "QRCode" : it = New DrawQRCode(x, y, w, h)
                Case "Grid" : it = New DrawGrid(x, y, w, h)
                Case "Retangle" : it = New DrawRectangle(x, y, w, h)
                ' Unknown types return Nothing, and LoadControls skips them.
                Case Else : Return Nothing
            End Select
            ' Properties are set through a late-bound Object, so each name is resolved at run time
            ' on the concrete class, and a class lacking one raises a missing-member exception.
            Dim o As Object = it
            it.GID = Nes(row("FGuid"))
            it.ControlName = Nes(row("FName"))
            o.FName = it.ControlName
            ' The centimetre properties mirror the pixel rectangle passed to the constructor,
            ' using the same factor 96 as the page.
            o.FLeft = Pixel_CM(x, 96)
            o.FTop = Pixel_CM(y, 96)
            o.FWidth = Pixel_CM(w, 96)
            o.FHeight = Pixel_CM(h, 96)
            ' A true FIsPrint becomes 0 on the object and false becomes 1, the same 0-means-yes
            ' rule used for the b columns.
            it.IsPrint = IIf(BoolCol(row("FIsPrint")), 0, 1)
            ' Font columns are read only for types in FontTypes and only when a font name was
            ' saved; otherwise the object keeps its own font.
            If Array.IndexOf(FontTypes, fType) >= 0 AndAlso Nes(row("FFontName")) <> "" Then
                o.FFont = FontText(Nes(row("FFontName")), vNes(row("FFontSize")), vNes(row("FFontStyle")))
            End If
            If fType = "Split" AndAlso Nes(row("FPrefixFontName")) <> "" Then
                o.PrefixFont = FontText(Nes(row("FPrefixFontName")), vNes(row("FPrefixFontSize")), vNes(row("FPrefixFontStyle")))
            End If
            If fType = "Label" OrElse fType = "Edit" OrElse fType = "DropDown" Then
                ' FAlignType holds the vertical digit then the horizontal one; a single digit is
                ' padded, so "5" becomes "05", giving AlignV 0 and AlignH 5, while longer text
                ' fails the length check and is not read.
                Dim al As String = Nes(row("FAlignType")).PadLeft(2, "0"c)
                If al.Length = 2 Then o.AlignV = CInt(al.Substring(0, 1)) : o.AlignH = CInt(al.Substring(1, 1))
            End If
            ' Each spec "column=property:mode" is split into its parts, so "FTab=FTab:i" writes
            ' the vNes value of column FTab into property FTab.
            If PropMap.ContainsKey(fType) Then
                For Each spec As String In PropMap(fType)
                    Dim col As String = spec.Split("="c)(0)
                    Dim prop As String = spec.Split("="c)(1).Split(":"c)(0)
                    Dim v As Object = row(col)
                    Select Case spec.Split(":"c)(1)
                        Case "s" : CallByName(o, prop, CallType.Let, Nes(v))
                        Case "i" : CallByName(o, prop, CallType.Let, vNes(v))
                        Case "b" : CallByName(o, prop, CallType.Let, IIf(BoolCol(v), 0, 1))
                        ' For t columns, an empty value, "false" in any case, or "0" becomes 1 and
                        ' anything else 0, the inverse of what ItemColumns writes.
                        Case "t" : CallByName(o, prop, CallType.Let, IIf(Nes(v) = "" OrElse Nes(v).ToLower = "false" OrElse Nes(v) = "0", 1, 0))
                        ' A null colour column leaves the object's own colour untouched.
                        Case "c" : If Not IsDBNull(v) Then CallByName(o, prop, CallType.Let, Color.FromArgb(vNes(v)))
                    End Select
                Next
            End If
            ' This runs after the property loop because FBaseClass itself is set there; the base
            ' class number chooses which property receives FBaseItem.
            If fType = "DropDown" AndAlso it.FBaseClass > 0 Then
                CallByName(o, DrawItemBase.BaseItemProperty(it.FBaseClass), CallType.Let, vNes(row("FBaseItem")))
            End If
            Return it
        End Function

        ''' <summary>
        ''' Null is False; text counts as True if it reads "true" or a nonzero number, so "-1" is
        ''' True and "abc" False; other types go through CBool.
        ''' </summary>
        Private Shared Function BoolCol(ByVal v As Object) As Boolean
            If IsDBNull(v) OrElse v Is Nothing Then Return False
            If TypeOf v Is String Then Return Nes(v).ToLower = "true" OrElse Val(v) <> 0
            Return CBool(v)
        End Function

        ''' <summary>"宋体,9pt,Style=Bold"，样式码与 FontStyle 的值相同(0 常规、1 粗、2 斜、4 下划线、8 删除线)。</summary>
        Private Shared Function FontText(ByVal name As String, ByVal size As Single, ByVal style As Integer) As String
            ' A size of zero or below falls back to 9, so FontText("Arial", 0, 1) gives
            ' "Arial,9pt,Style=Bold".
            If size <= 0 Then size = 9
            Return name & "," & size & "pt,Style=" & CType(style, FontStyle).ToString
        End Function

        ''' <summary>字体文字拆成 名称/大小/样式 三列(样式码即 FontStyle 的值)；名称照原文保存。</summary>
        Private Shared Sub FontColumns(ByVal cols As List(Of KeyValuePair(Of String, Object)), ByVal prefix As String, ByVal text As String)
            ' Parses the text FontText builds: "Arial,10.5pt,Style=Bold" splits into the name,
            ' "10.5pt" and "Style=Bold".
            Dim a() As String = Nes(text).Split(","c)
            Dim size As Single = 9, style As Integer = 0
            Try
                ' Mid drops the last two characters, the "pt", leaving "10.5"; any parse failure
                ' is logged and the defaults 9 and 0 are kept.
                If a.Length > 1 Then size = CSng(Mid(a(1), 1, Len(a(1)) - 2))
                ' "Bold" parses to FontStyle 1.
                If a.Length > 2 Then style = [Enum].Parse(GetType(FontStyle), a(2).Replace("Style=", "").Trim)
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
            End Try
            ' An empty name is saved as 宋体.
            cols.Add(New KeyValuePair(Of String, Object)(prefix & "FontName", IIf(a(0) = "", "宋体", a(0))))
            ' The size is saved as an integer, so 10.5 is rounded by CInt to 10, since halves
            ' round to the even number.
            cols.Add(New KeyValuePair(Of String, Object)(prefix & "FontSize", CInt(size)))
            cols.Add(New KeyValuePair(Of String, Object)(prefix & "FontStyle", style))
        End Sub

        ''' <summary>
        ''' 对象的各列值(列名 → 值)，与 LoadItem 互逆；位置、尺寸以像素保存。
        ''' </summary>
        Friend Shared Function ItemColumns(ByVal it As DrawItemBase) As List(Of KeyValuePair(Of String, Object))
            Dim o As Object = it
            Dim cols As New List(Of KeyValuePair(Of String, Object))
            Dim put = Sub(c As String, v As Object) cols.Add(New KeyValuePair(Of String, Object)(c, v))
            Dim r As Rectangle = it.RectObject()
            ' Normalises a rectangle with negative width or height: X 100 with width -40 becomes X
            ' 60 with width 40, so the saved position is the top-left corner.
            r = New Rectangle(Math.Min(r.Left, r.Right), Math.Min(r.Top, r.Bottom), Math.Abs(r.Width), Math.Abs(r.Height))
            ' The object's Name is the type string that LoadItem switches on.
            Dim fType As String = it.Name
            put("FName", it.ControlName)
            put("FType", fType)
            put("FLeft", r.X) : put("FTop", r.Y) : put("FWidth", r.Width) : put("FHeight", r.Height)
            ' Inverse of the load: IsPrint 0 is saved as -1, anything else as 0.
            put("FIsPrint", IIf(it.IsPrint = 0, -1, 0))
            ' 录入界面对每一行都直接读这几个是否列
            For Each c As String In New String() {"FIsPrintBorder", "FIsDateNotValue", "FIsFontAutoZoom", "FIsFontAutoFit"}
                ' Written as 0 first so every row carries them; when PropMap also maps one of
                ' these columns for the type, the loop below overwrites the value in place rather
                ' than adding a second column.
                put(c, 0)
            Next
            If Array.IndexOf(FontTypes, fType) >= 0 Then FontColumns(cols, "F", o.FFont)
            If fType = "Split" Then FontColumns(cols, "FPrefix", o.PrefixFont)
            ' Saved as two digits, e.g. AlignV 1 and AlignH 2 give "12", which LoadItem splits
            ' back.
            If fType = "Label" OrElse fType = "Edit" OrElse fType = "DropDown" Then put("FAlignType", CStr(o.AlignV) & CStr(o.AlignH))
            If fType = "Date" Then
                ' 年、月、日三段的宽度(录入时日期控件按此排列)：取设计面上日期控件的，没有控件时按 4:3:3 分(两个分隔字各约 14 像素)
                Dim c As Dates = TryCast(it.selectControls, Dates)
                ' The live Dates control's label widths are saved when the object has one.
                If c IsNot Nothing Then
                    put("FDYearWidth", c.lblShowYear.Width) : put("FDMonthWidth", c.lblShowMonth.Width) : put("FDDayWidth", c.lblShowDay.Width)
                Else
                    ' Without a control, 28 pixels go to the separators and integer division
                    ' splits the rest: width 128 leaves 100, giving 40, 30 and 30; width 20 hits
                    ' the minimum 3, giving 1, 0 and 2, with the day taking the remainder.
                    Dim avail As Integer = Math.Max(r.Width - 28, 3)
                    put("FDYearWidth", avail * 2 \ 5) : put("FDMonthWidth", avail * 3 \ 10) : put("FDDayWidth", avail - avail * 2 \ 5 - avail * 3 \ 10)
                End If
            End If
            If PropMap.ContainsKey(fType) Then
                For Each spec As String In PropMap(fType)
                    Dim col As String = spec.Split("="c)(0)
                    ' The property named in the spec is read late-bound and then converted by
                    ' mode.
                    Dim v As Object = CallByName(o, spec.Split("="c)(1).Split(":"c)(0), CallType.Get)
                    Select Case spec.Split(":"c)(1)
                        ' b saves property 0 as -1 and anything else as 0; t saves 0 as "True" and
                        ' anything else as "False"; c saves the ARGB integer; s and i are saved as
                        ' read.
                        Case "b" : v = IIf(CInt(v) = 0, -1, 0)
                        Case "t" : v = IIf(CInt(v) = 0, "True", "False")
                        Case "c" : v = CType(v, Color).ToArgb
                    End Select
                    ' Reusing an existing entry keeps each column name once in the generated
                    ' statements.
                    Dim idx As Integer = cols.FindIndex(Function(kv) kv.Key = col)
                    If idx >= 0 Then cols(idx) = New KeyValuePair(Of String, Object)(col, v) Else put(col, v)
                Next
            End If
            ' With no base class, 0 is stored.
            If fType = "DropDown" Then put("FBaseItem", If(it.FBaseClass > 0, CallByName(o, DrawItemBase.BaseItemProperty(it.FBaseClass), CallType.Get), 0))
            Return cols
        End Function

        ''' <summary>
        ''' 保存票面和全部对象到模板文件；删除过的对象(FIsDel=-1)此时作废(FIsDel=1)。票据名称不能为空。
        ''' </summary>
        Public Function SaveNotes() As Boolean
            Try
                ' A blank name stops the save and brings the page settings back into the grid.
                If page.FName.Trim = "" Then
                    MessageBox.Show("请输入票据名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    pgProperty.SelectedObject = page
                    Return False
                End If
                If Templcn Is Nothing Then Return False
                Dim imgID As Integer = -1
                ' The background image is stored only when it changed and is present; its id is
                ' then added to the S_Base update.
                If _ImgChanged AndAlso designer1.BackgroundImage IsNot Nothing Then
                    NControls.IO.InOutPut.SaveImages(designer1.BackgroundImage, NoteID)
                    imgID = CInt(NControls.IO.InOutPut.getImageID(NoteID))
                End If
                Dim args As New List(Of Object) From {page.FName.Trim, designer1.Width, designer1.Height, CInt(designer1.Types), designer1.BackColor.ToArgb, _
                                                      CInt(designer1.IsPrintBackImg), Now.ToString("yyyy-MM-dd HH:mm:ss")}
                ' Placeholders are positional, so args follows the column order in this text, with
                ' FImgID appended only when an image was stored and NoteID always last for the
                ' Where clause.
                Dim sql As String = "Update S_Base Set FNoteName=?,FWidth=?,FHeight=?,FType=?,FBackColor=?,FIsPBackImg=?,FUpdateTime=?"
                If imgID >= 0 Then sql &= ",FImgID=?" : args.Add(imgID)
                args.Add(NoteID)
                ExecuteParams(sql & " Where FNoteID=?", ConnType.Template, Nothing, args.ToArray)

                For Each it As DrawItemBase In designer1.Items
                    ' Objects created since the last load get a GID here, because the GID keys
                    ' both the UPDATE and the INSERT.
                    If String.IsNullOrEmpty(it.GID) Then it.GID = New MyGuid().NewGuid
                    Dim cols As List(Of KeyValuePair(Of String, Object)) = ItemColumns(it)
                    ' For Image objects, an existing picture file is stored under the object's GID
                    ' and its id is added as an extra FImg column.
                    If it.Name = "Image" Then
                        Dim path As String = CType(it, DrawImage).ImagePath
                        If path <> "" AndAlso System.IO.File.Exists(path) Then
                            NControls.IO.InOutPut.SaveImages(Image.FromFile(path), it.GID)
                            cols.Add(New KeyValuePair(Of String, Object)("FImg", CInt(NControls.IO.InOutPut.getImageID(it.GID))))
                        End If
                    End If
                    Dim vals As New List(Of Object)
                    For Each kv As KeyValuePair(Of String, Object) In cols
                        vals.Add(kv.Value)
                    Next
                    ' NoteID and GID come after the column values, matching the two Where
                    ' placeholders of the UPDATE and the FNoteID and FGuid columns of the INSERT.
                    vals.Add(NoteID) : vals.Add(it.GID)
                    Dim names As List(Of String) = cols.ConvertAll(Function(kv) kv.Key)
                    ' Joining the names gives "Set A=?,B=?,C=?"; only a live row (FIsDel 0) with
                    ' this note and GID is updated, and zero rows affected means the object is
                    ' new.
                    If ExecuteParams("Update S_PartProperty Set " & String.Join("=?,", names.ToArray) & "=? Where FNoteID=? And FGuid=? And FIsDel=0", ConnType.Template, Nothing, vals.ToArray) = 0 Then
                        ' Space(n+2) with each blank replaced by "?," gives one placeholder per
                        ' column plus NoteID and GID, and FIsDel is the literal 0; three columns
                        ' give "?,?,?,?,?,0)".
                        ExecuteParams("Insert Into S_PartProperty (" & String.Join(",", names.ToArray) & ",FNoteID,FGuid,FIsDel) Values (" & _
                                     Replace(Space(names.Count + 2), " ", "?,") & "0)", ConnType.Template, Nothing, vals.ToArray)
                    End If
                Next
                ' Rows left at -1 become 1 here, so no later load picks them up.
                ExecuteParams("Update S_PartProperty Set FIsDel=1 Where FNoteID=? And FIsDel=-1", ConnType.Template, Nothing, NoteID)
                ' Reached only after every write succeeded; an exception leaves both flags set, so
                ' the changes still count as unsaved.
                designer1.ChangeFlage = False
                _ImgChanged = False
                Save_Logs(LogMsgType.NoteDesign, eStatusType.Success)
                Return True
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "24003", "保存模板出错。")
                Return False
            End Try
        End Function

        ''' <summary>有改动时问是否保存；返回 False 表示取消。</summary>
        Private Function AskSave() As Boolean
            ' Returns True straight away when nothing changed; Cancel, or closing the box, returns
            ' False.
            If Not designer1.ChangeFlage Then Return True
            Select Case MessageBox.Show("是否保存本次的修改？", "信息提示", MessageBoxButtons.YesNoCancel, MessageBoxIcon.Question)
                Case DialogResult.Yes : Return SaveNotes()
                Case DialogResult.No
                    ' Declining to save turns rows at FIsDel -1 back to 0, so they load again as
                    ' live objects.
                    ExecuteParams("Update S_PartProperty Set FIsDel=0 Where FNoteID=? And FIsDel=-1", ConnType.Template, Nothing, NoteID)
                    Return True
            End Select
            Return False
        End Function

        ''' <summary>打开另一个模板文件到本设计面。</summary>
        Private Sub OpenFile(ByVal path As String, ByVal name As String)
            ' When the connection fails, nothing on the surface changes.
            If Not OpenConnections(path, ConnType.Template) Then Exit Sub
            ' LoadControls sets a background only when the template has one, so the current
            ' picture is cleared first.
            designer1.BackgroundImage = Nothing
            LoadControls()
            FilePath = path
            RaiseEvent OpenDesign(name)
        End Sub

#End Region

#Region "命令"

        Public Sub tsSave_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' The success message appears only when SaveNotes returned True; its failures have
            ' already shown their own message.
            If SaveNotes() Then MessageBox.Show("保存成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Sub

        Public Sub tsOpen_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                ' Unsaved changes are settled, or the open is cancelled, before the file dialog
                ' appears.
                If Not AskSave() Then Exit Sub
                Using dlg As New OpenFileDialog
                    dlg.Filter = "模板文件 (*.EvnoVan)|*.EvnoVan"
                    ' Templates are looked for in files\常用票据 under MainPath.
                    dlg.InitialDirectory = MainPath & "files\常用票据"
                    If dlg.ShowDialog() <> DialogResult.OK Then Exit Sub
                    OpenFile(dlg.FileName, System.IO.Path.GetFileNameWithoutExtension(dlg.FileName))
                End Using
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "24004", "打开模板出错。")
            End Try
        End Sub

        ''' <summary>新建模板：与主窗口的新建相同，复制 ini\ini.db 为 files\常用票据\名称.EvnoVan 并登记。</summary>
        Public Sub tsNew_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                If Not AskSave() Then Exit Sub
                Dim frm As New frmNewBill
                ' Both the dialog result and the form's OK flag must confirm.
                If frm.ShowDialog() <> DialogResult.OK OrElse Not frm.OK Then Exit Sub
                Dim name As String = frm.txtNoteName.Text.Trim
                Dim path As String = MainPath & "files\常用票据\" & name & ".EvnoVan"
                ' The new template starts as a copy of ini\ini.db and is then opened as the
                ' template connection.
                FileCopy(MainPath & "ini\ini.db", path)
                If Not OpenConnections(path, ConnType.Template) Then Exit Sub
                ' A fresh NoteID keys the new S_Base row and its background image.
                NoteID = New MyGuid().NewGuid
                Dim imgID As Integer = 0
                ' Index 1 of the type list, together with an existing picture file, stores the
                ' picture and records its id; otherwise FImgID stays 0.
                If frm.cmbType.SelectedIndex = 1 AndAlso System.IO.File.Exists(frm.txtpic.Text.Trim) Then
                    NControls.IO.InOutPut.SaveImages(Image.FromFile(frm.txtpic.Text.Trim), NoteID)
                    imgID = CInt(NControls.IO.InOutPut.getImageID(NoteID))
                End If
                Dim tNow As String = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss")
                ' The width and height typed in the form are centimetres and are stored as pixels;
                ' FIsSystem is 0, FIsPBackImg is 1, and the type list's selected index becomes
                ' FType.
                ExecuteParams("Insert Into S_Base (FNoteID,FNoteName,FWidth,FHeight,FType,FBackColor,FCreateTime,FUpdateTime,FIsSystem,FImgID,FImgTypeID,FIsPBackImg) Values (?,?,?,?,?,?,?,?,0,?,?,1)", ConnType.Template, Nothing, _
                             NoteID, name, CInt(CM_Pixel(CDbl(frm.txtWidth.Text.Trim), 96)), CInt(CM_Pixel(CDbl(frm.txtHeight.Text.Trim), 96)), _
                                                       frm.cmbType.SelectedIndex, frm.txtColor.BackColor.ToArgb, tNow, tNow, imgID, frm.aIndex)
                ' The new template is registered before it is loaded and announced.
                WriteLinkIni(NoteID, name, frm.aIndex)
                designer1.BackgroundImage = Nothing
                LoadControls()
                FilePath = path
                RaiseEvent NewDesign(path, name, dsLinkIni())
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "24005", "新建模板出错。")
            End Try
        End Sub

        ''' <summary>另存为：保存后把模板文件复制为新名称的模板(新的 NoteID)并登记，然后在设计面打开它。</summary>
        Public Sub tsSaveAs_Click(ByVal sender As Object, ByVal e As EventArgs)
            Try
                Dim frm As New FrmInputBox
                frm.Text = "另存为"
                frm.lblShowText.Text = "票据名称："
                frm.DefaultValue = page.FName
                If frm.ShowDialog() <> DialogResult.OK Then Exit Sub
                Dim name As String = frm.txtInput.Text.Trim
                ' A False from CheckLinkIni means the name is already in use.
                If Not CheckLinkIni(name) Then
                    MessageBox.Show("存在相同的票据，请重新指定票据名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' Saving first means the copied file carries the current edits; a failed save
                ' stops here.
                If Not SaveNotes() Then Exit Sub
                Dim path As String = MainPath & "files\常用票据\" & name & ".EvnoVan"
                ' The open template connection is closed before its file is copied, then reopened
                ' on the copy.
                CloseTempConnections()
                FileCopy(_FilePath, path)
                If Not OpenConnections(path, ConnType.Template) Then Exit Sub
                ' The copy still holds the old NoteID; it is replaced in S_Base, S_PartProperty
                ' and S_Img so the copy has its own id while the original file keeps the old one.
                Dim oldID As String = NoteID
                NoteID = New MyGuid().NewGuid
                For Each t As String In New String() {"S_Base", "S_PartProperty", "S_Img"}
                    ExecuteParams("Update " & t & " Set FNoteID=? Where FNoteID=?", ConnType.Template, Nothing, NoteID, oldID)
                Next
                ' There is no Where clause, so every S_Base row in the copy gets the new name.
                ExecuteParams("Update S_Base Set FNoteName=?", ConnType.Template, Nothing, name)
                Dim dt As DataTable = SelectParams("Select FImgTypeID From S_Base", ConnType.Template, Nothing)
                ' The copy's image type id is reused for registration, with 1 when S_Base has no
                ' row.
                WriteLinkIni(NoteID, name, If(dt.Rows.Count > 0, vNes(dt.Rows(0)(0)), 1))
                LoadControls()
                FilePath = path
                RaiseEvent NewDesign(path, name, dsLinkIni())
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                MsgShow(ex, "24006", "另存模板出错。")
            End Try
        End Sub

        Public Sub tsExit_Click(ByVal sender As Object, ByVal e As EventArgs)
            RaiseEvent CloseDesign()
        End Sub

        Public Sub tsDelete_Click(ByVal sender As Object, ByVal e As EventArgs)
            designer1.DeleteSelection()
        End Sub

        ''' <summary>用图片编辑窗口调整背景图，关闭时结果写回 designer1.BackgroundImage。</summary>
        Public Sub tsEditImage_Click(ByVal sender As Object, ByVal e As EventArgs)
            ' Editing needs a background image to already be on the surface.
            If designer1.BackgroundImage Is Nothing Then
                MessageBox.Show("请先在票面属性中选择背景图。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The form gets the image and this control; the image is flagged as changed whatever
            ' the form's result, so the next save writes it.
            Dim frm As New frmEditImage(designer1.BackgroundImage, Me)
            frm.ShowDialog()
            frm.Dispose()
            _ImgChanged = True
            designer1.ChangeFlage = True
            designer1.Refresh()
        End Sub

        ''' <summary>选中的对象，基准对象(先选中的)排在第一个。</summary>
        Private Function Selection(ByRef baseItem As DrawItemBase) As List(Of DrawItemBase)
            ' Collects the selected objects in Items order and picks the base: designer1's chosen
            ' item if it is still selected, otherwise the first selected one, or Nothing when none
            ' is selected.
            Dim l As New List(Of DrawItemBase)
            For Each it As DrawItemBase In designer1.Items
                If it.Selected Then l.Add(it)
            Next
            baseItem = designer1.Items.GetSelectChoose()
            If baseItem Is Nothing OrElse Not baseItem.Selected Then baseItem = If(l.Count > 0, l(0), Nothing)
            Return l
        End Function

        ''' <summary>对选中对象按基准对象执行 act，之后重画。</summary>
        Private Sub ForSelection(ByVal act As Action(Of DrawItemBase, Rectangle))
            Dim b As DrawItemBase = Nothing
            Dim l As List(Of DrawItemBase) = Selection(b)
            ' With nothing selected nothing moves, and the document is not marked as changed.
            If b Is Nothing Then Exit Sub
            ' The base rectangle is read once before any change, and the base itself is never
            ' moved.
            Dim r As Rectangle = b.RectObject()
            For Each it As DrawItemBase In l
                ' For top alignment with the base at Top 40, every other selected object moves to
                ' Top 40.
                If it IsNot b Then act(it, r)
            Next
            designer1.ChangeFlage = True
            designer1.Refresh()
            pgProperty.Refresh()
        End Sub

        Public Sub tsTopAlign_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.TopLoc(r.Top))
        End Sub
        Public Sub tsBottomAlign_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.BottomLoc(r.Bottom))
        End Sub
        Public Sub tsLeftAlign_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.LeftLoc(r.Left))
        End Sub
        Public Sub tsRightAlign_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.RightLoc(r.Right))
        End Sub
        Public Sub tsWidth_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.widthAlign(r.Width))
        End Sub
        Public Sub tsHeight_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.heightAlign(r.Height))
        End Sub
        Public Sub tsCenter_Click(ByVal sender As Object, ByVal e As EventArgs)
            ForSelection(Sub(it, r) it.AllAlign(r.Height, r.Width))
        End Sub

        ''' <summary>水平无间距：按左边排序，每个紧接在前一个的右边。</summary>
        Public Sub tsVerLign_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim b As DrawItemBase = Nothing
            Dim l As List(Of DrawItemBase) = Selection(b)
            ' The leftmost object stays put, and each next one is placed at the previous one's
            ' right edge as it stands after that one moved: lefts 10 (width 30), 80 and 50 (width
            ' 20) become 10, 40 and 60.
            l.Sort(Function(p, q) p.RectObject().X.CompareTo(q.RectObject().X))
            For i As Integer = 1 To l.Count - 1
                l(i).LeftLoc(l(i - 1).RectObject().Right)
            Next
            ' Set even when fewer than two objects are selected and nothing moved.
            designer1.ChangeFlage = True
            designer1.Refresh()
        End Sub

        ''' <summary>垂直无间距：按上边排序，每个紧接在前一个的下边。</summary>
        Public Sub tsHovLign_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim b As DrawItemBase = Nothing
            Dim l As List(Of DrawItemBase) = Selection(b)
            ' Same scheme as tsVerLign_Click on the vertical axis, using top and bottom edges.
            l.Sort(Function(p, q) p.RectObject().Y.CompareTo(q.RectObject().Y))
            For i As Integer = 1 To l.Count - 1
                l(i).TopLoc(l(i - 1).RectObject().Bottom)
            Next
            designer1.ChangeFlage = True
            designer1.Refresh()
        End Sub

        ''' <summary>锁定/解锁选中对象：有未锁定的就全部锁定，否则全部解锁。</summary>
        Public Sub tsLock_Click(ByVal sender As Object, ByVal e As EventArgs)
            Dim b As DrawItemBase = Nothing
            Dim l As List(Of DrawItemBase) = Selection(b)
            If l.Count = 0 Then Exit Sub
            ' If any selected object has Locked 1, all of them get 0; only when none has 1 do they
            ' all get 1.
            Dim lockIt As Boolean = l.Exists(Function(it) it.Locked = 1)
            For Each it As DrawItemBase In l
                it.Locked = IIf(lockIt, 0, 1)
            Next
            designer1.ChangeFlage = True
            ' Only the grid is refreshed; the surface is not repainted here.
            pgProperty.Refresh()
        End Sub

#End Region

    End Class

End Namespace
