Imports Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Data.OleDb
Imports CommonClass
Imports CommonClass.ModCommon
Imports KPrint
Imports EvnoVan.NControls
Imports EvnoVan.NControls.DrawItem
Imports EvnoVan.NControls.ToolProperty
Imports EvnoVan.Utils
Imports System.Drawing.Printing
Imports System.Management
Partial Public Class FrmEdit
#Region "窗体控件加载初始化"
    ''' <summary>
    ''' Loads the page size and background from S_Base, sizes the window, then rebuilds every saved
    ''' field as a draw item plus a matching control. An empty S_Base or an empty field list leaves
    ''' the surface without fields.
    ''' </summary>
    Private Sub LoadControls()
        ' Everything below runs inside one Try, so a failed query, a failed cast or a Font
        ' constructor that throws stops the whole load at that point and goes to the single Catch
        ' at the end.
        Try
            '设置窗体大小
            ' 修复问题图号0000219：无法打印，是软件没有及时更新basewidth的值，导致打印出来的模板大小不对。
            Dim tdtbase As DataTable = CommonClass.ModCommon.SelectRecord("Select * From S_Base", ConnType.Template, True).Tables(0)
            ' SelectRecord uses ConnType.Template, the same connection as the S_PartProperty
            ' queries below. Nothing or an empty table returns before any sizing, so the window
            ' keeps its current size and BackWidth, BackHeight and NoteID keep whatever they held
            ' before.
            If tdtbase Is Nothing = True Then
                Exit Sub
            End If
            If tdtbase.Rows.Count <= 0 Then
                Exit Sub
            End If
            ' Only the first row of S_Base is read. BackWidth and BackHeight drive every size
            ' computed below. NoteID becomes the key for the template field query, the S_Data
            ' dictionary query and the S_AutoID lookup further down.
            BackWidth = vNes(tdtbase.Rows(0)("FWidth"))
            BackHeight = vNes(tdtbase.Rows(0)("FHeight"))
            NoteID = Nes(tdtbase.Rows(0)("FNoteID"))

            ' _BorderStyle decides whether the window is resized to the page. When it is False,
            ' only the designer surface is placed at the origin and sized to the page, and the
            ' window size is left as it is.
            If _BorderStyle = True Then
                ' The 6 extra pixels leave room for the window frame around the design surface.
                Dim fW As Integer = Me.BackWidth + 6
                ' The height starts as the bare page height. Each branch below either adds room
                ' for the bars through MinimumSize and MaximumSize or caps the window at a fixed
                ' total.
                Dim fH As Integer = Me.BackHeight
                ' With the manager panel shown, 30 more pixels are reserved in height (90 instead
                ' of 60), and the designer starts at y=30 instead of 0. The record navigation and
                ' copy buttons are hidden in this mode.
                If plShowManager.Visible = True Then
                    tsPre.Visible = False
                    tsNext.Visible = False
                    tsFirst.Visible = False
                    tsLast.Visible = False
                    tsCopy.Visible = False
                    ToolStripSeparator6.Visible = False
                    '当选择了添加单据过滤器的时候使用 
                    If Me.BackWidth <= 900 Then
                        ' MinimumSize and MaximumSize are set to the same value, so the window
                        ' cannot be resized. That pair also decides the final height, since it
                        ' overrides the Height set just before. For example, with BackWidth 800
                        ' and BackHeight 500 the window ends up 806 by 590.
                        If Me.BackHeight <= 630 Then
                            ' A page up to 630 high fits without scrolling, so panel3 does not
                            ' scroll and the window is exactly the page height plus 90.
                            Me.panel3.AutoScroll = False
                            Me.Width = fW
                            Me.Height = fH
                            Me.MinimumSize = New System.Drawing.Size(fW, fH + 90)
                            Me.MaximumSize = New System.Drawing.Size(fW, fH + 90)
                        Else
                            ' A taller page caps the window at 630 and turns on scrolling in
                            ' panel3 instead. For example, BackWidth 800 and BackHeight 1000 give
                            ' a fixed window of 806 by 630.
                            Me.panel3.AutoScroll = True
                            Me.Width = fW
                            Me.Height = 630 'AutoScroll只设定宽度
                            Me.MinimumSize = New System.Drawing.Size(fW, 630)
                            Me.MaximumSize = New System.Drawing.Size(fW, 630)
                        End If
                    Else
                        ' A page wider than 900 always scrolls, and the window width is fixed at
                        ' 900 whatever the page width. For example, BackWidth 1200 and BackHeight
                        ' 500 give a window of 900 by 590.
                        Me.panel3.AutoScroll = True
                        Me.Width = 900
                        ' The height rule here is the same as for narrow pages: page height plus
                        ' 90 up to a page height of 630, and a fixed 630 above that.
                        If Me.BackHeight <= 630 Then
                            Me.Height = fH
                            Me.MinimumSize = New System.Drawing.Size(900, fH + 90)
                            Me.MaximumSize = New System.Drawing.Size(900, fH + 90)
                        Else
                            '高度度以工具栏.高度+面板.高度+状态栏高度，是630 
                            Me.Height = 630 'AutoScroll只设定宽度
                            Me.MinimumSize = New System.Drawing.Size(900, 630)
                            Me.MaximumSize = New System.Drawing.Size(900, 630)
                        End If
                    End If
                    ' The window is centred on the primary screen's working area. For example, a
                    ' width of 1920 and a window width of 806 give x = 557.
                    Me.Location = New System.Drawing.Point((Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, (Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2)
                    ' In every branch the designer surface is sized to the full page, not to the
                    ' window.
                    Me.drawDesigner.Location = New System.Drawing.Point(0, 30)
                    Me.drawDesigner.Width = Me.BackWidth
                    Me.drawDesigner.Height = Me.BackHeight

                    ' Both lists are loaded first, and the combo box texts are set from _BillNum
                    ' and _BillNumUser only after that.
                    Call loadGetUser()
                    Call loadBillNum()
                    Me.cbxBillNum.Text = _BillNum
                    Me.cbxGetUser.Text = _BillNumUser
                Else
                    '当选择了添加单据过滤器的时候使用
                    If Me.BackWidth <= 900 Then
                        ' Without the manager panel the same layout applies with smaller limits: a
                        ' height cap of 600 instead of 630, and 60 extra instead of 90. For
                        ' example, BackWidth 800 and BackHeight 500 give a window of 806 by 560.
                        If Me.BackHeight <= 600 Then
                            Me.panel3.AutoScroll = False
                            Me.Width = fW
                            Me.Height = fH
                            Me.MinimumSize = New System.Drawing.Size(fW, fH + 60)
                            Me.MaximumSize = New System.Drawing.Size(fW, fH + 60)
                        Else
                            Me.panel3.AutoScroll = True
                            Me.Width = fW
                            Me.Height = 600 'AutoScroll只设定宽度
                            Me.MinimumSize = New System.Drawing.Size(fW, 600)
                            Me.MaximumSize = New System.Drawing.Size(fW, 600)
                        End If
                    Else
                        ' A page wider than 900 again fixes the width at 900 and turns on
                        ' scrolling. For example, BackWidth 1200 and BackHeight 800 give a window
                        ' of 900 by 600.
                        Me.panel3.AutoScroll = True
                        Me.Width = 900
                        If Me.BackHeight <= 600 Then
                            Me.Height = fH
                            Me.MinimumSize = New System.Drawing.Size(900, fH + 60)
                            Me.MaximumSize = New System.Drawing.Size(900, fH + 60)
                        Else
                            '高度度以工具栏.高度+面板.高度+状态栏高度，是600 
                            Me.Height = 600 'AutoScroll只设定宽度
                            Me.MinimumSize = New System.Drawing.Size(900, 600)
                            Me.MaximumSize = New System.Drawing.Size(900, 600)
                        End If
                    End If
                    Me.Location = New System.Drawing.Point((Windows.Forms.Screen.PrimaryScreen.WorkingArea.Width - Me.Width) / 2, (Windows.Forms.Screen.PrimaryScreen.WorkingArea.Height - Me.Height) / 2)
                    ' No strip is reserved above the designer in this mode, so it starts at the
                    ' top-left corner.
                    Me.drawDesigner.Location = New System.Drawing.Point(0, 0)
                    Me.drawDesigner.Width = Me.BackWidth
                    Me.drawDesigner.Height = Me.BackHeight
                End If
            Else
                ' With _BorderStyle False, only the designer's position and size change. The
                ' window keeps its size and the toolbar buttons keep their visibility.
                Me.drawDesigner.Location = New System.Drawing.Point(0, 0)
                Me.drawDesigner.Width = Me.BackWidth
                Me.drawDesigner.Height = Me.BackHeight

            End If

            ' A positive FType means the page uses a stretched background image. Otherwise the
            ' page gets a solid colour, read as a single ARGB integer.
            If vNes(tdtbase.Rows(0)("FType")) > 0 Then
                ' getBackImage receives the stored image ID from FImgID. Stretch scales the image
                ' to the designer's size, which has just been set to the page size.
                Me.drawDesigner.BackgroundImage = getBackImage(vNes(tdtbase.Rows(0)("FImgID")))
                Me.drawDesigner.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
            Else
                ' FromArgb with a single Integer reads the value as 0xAARRGGBB, so the alpha comes
                ' from the top byte. For example, -1 is opaque white. In the image branch
                ' BackColor is not touched.
                Me.drawDesigner.BackColor = System.Drawing.Color.FromArgb(vNes(tdtbase.Rows(0)("FBackColor")))
            End If
            ' The flag that decides whether the background image is printed is set in both
            ' branches, including when the page uses a colour.
            Me.drawDesigner.IsPrintBackImg = vNes(tdtbase.Rows(0)("FIsPBackImg"))
            '改变属性面板的页数
            Call NControls.IO.InOutPut.ALterTabProperty()
            ' The selector tool and edit mode are set on the surface before any field is added to
            ' it.
            Me.drawDesigner.ActiveTool = New NControls.ToolBox.ToolSelector()
            Me.drawDesigner.InEdit = True
            Dim tdtParts As DataSet
            Dim tdt As DataTable
            Dim tds As DataSet
            ' An empty BillID loads the template fields for NoteID. Otherwise the fields saved
            ' under BillID are loaded.
            If BillID = "" Then
                ' FIsDel=0 skips rows marked as deleted. Both branches read the same table and
                ' differ only in the key put into FNoteID, so fields saved for a bill sit in
                ' S_PartProperty beside the template fields under the BillID key.
                tdtParts = CommonClass.ModCommon.SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & SqlQuote(NoteID) & "'", CommonClass.ModCommon.ConnType.Template, True)
                ' The tab-order table only holds the input field types, sorted by FTab.
                tds = CommonClass.ModCommon.SelectRecord("Select FGuid,FType,FTab From S_PartProperty where FIsDel=0 And FNoteID='" & SqlQuote(NoteID) & "' And FType in ('Edit','DropDown','Currency','Split') Order By FTab", CommonClass.ModCommon.ConnType.Template, True)
            Else
                tdtParts = CommonClass.ModCommon.SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & SqlQuote(BillID) & "'", CommonClass.ModCommon.ConnType.Template, True)
                tds = CommonClass.ModCommon.SelectRecord("Select FGuid,FType,FTab From S_PartProperty where FIsDel=0 And FNoteID='" & SqlQuote(BillID) & "' And FType in ('Edit','DropDown','Currency','Split') Order By FTab", CommonClass.ModCommon.ConnType.Template, True)
            End If
            ' tds is read below without its own check, so both queries are expected to succeed
            ' together.
            If tdtParts Is Nothing = True Then
                Exit Sub
            End If
            ' Only the first table of each DataSet is used.
            tdt = tdtParts.Tables(0)
            _tdt = tds.Tables(0)    'tab顺序的控件临时表
            ' ddt and _drawDt refer to the same DataTable object as tdt, not to copies, because
            ' DataTable is a reference type. A change made through one of them is seen through the
            ' others.
            ddt = tdt
            _drawDt = tdt
            ' ddt and _drawDt are assigned before this check, so an empty template still leaves
            ' them holding the empty table.
            If tdt.Rows.Count <= 0 Then
                Exit Sub
            End If
            ' The working variables are declared once, outside the loop, and are overwritten for
            ' each row.
            Dim fFonts As String = ""
            Dim fFontSize As Integer = 0
            Dim fFontStyles As Integer = 0
            Dim fFontStyle As System.Drawing.FontStyle
            Dim fPrefixFontStyle As System.Drawing.FontStyle
            Dim dLeft As Double
            Dim dTop As Double
            Dim dWidth As Double
            Dim dHeight As Double
            Dim GID As String
            Dim FName As String
            Dim isPrintBorder As Boolean
            Dim isPrint As Boolean
            Dim Expression As String    '加载表达式
            Dim baseclass As Integer '基本资料类
            Dim baseItem As Integer  '资料类属性

            Dim TabIndex As Integer
            Dim styleStr As String = ""

            Dim idss As DataSet

            ' The a values and the d values always end up equal. The d values go to the draw item
            ' constructors and the PassWord layout, and the a values go to the property setters.
            Dim aLeft As Double
            Dim aTop As Double
            Dim aWidth As Double
            Dim aHeight As Double

            '需要到数据库中查询出字典的内容，否则点设计模板时又弹出来的表头的数值是没有的
            idss = SelectRecord("select distinct FName,FContext from S_Data where TypeName='DropDown' And iif(isnull(FContext),'',FContext)<> '' And FNoteID ='" & SqlQuote(NoteID) & "'")

            ' A Nothing result here stops loading before any field is built, including fields that
            ' are not drop-downs.
            If idss Is Nothing = True Then
                Exit Sub
            End If
            ' List_ds keeps this same dictionary DataSet on the form after loading.
            List_ds = idss

            ' Rows are handled in the order the S_PartProperty query returned them, and that query
            ' has no ORDER BY. Each row of a known type adds its draw item and its control in that
            ' order.
            For i As Integer = 0 To tdt.Rows.Count - 1
                ' Every stored position and size is loaded 1 pixel larger. For example, FLeft 10
                ' becomes 11 and FWidth 80 becomes 81. The same values are written to both the
                ' draw item and the control.
                aLeft = vNes(tdt.Rows(i).Item("FLeft")) + 1
                aTop = vNes(tdt.Rows(i).Item("FTop")) + 1
                aWidth = vNes(tdt.Rows(i).Item("FWidth")) + 1
                aHeight = vNes(tdt.Rows(i).Item("FHeight")) + 1
                dLeft = aLeft
                dTop = aTop
                dWidth = aWidth
                dHeight = aHeight
                ' GID ties this field's draw item and control together. It also keys the drop-down
                ' list box and the S_AutoID lookup.
                GID = Nes(tdt.Rows(i).Item("FGuid"))
                FName = Nes(tdt.Rows(i).Item("FName"))
                ' These columns are cast directly, without Nes or vNes. A DBNull value throws and
                ' ends loading through the Catch.
                isPrintBorder = tdt.Rows(i).Item("FIsPrintBorder")
                isPrint = tdt.Rows(i).Item("FIsPrint")
                ' Expression is copied to the control for Date, Currency, DropDown, Edit, Split
                ' and QRCode fields. Only the Date field also copies it to its draw item.
                Expression = Nes(tdt.Rows(i).Item("FExpression")) '加载表达式
                ' FBaseClass and FBaseItem are used only by DropDown fields, where they choose
                ' where the list comes from.
                baseclass = vNes(tdt.Rows(i).Item("FBaseClass"))
                baseItem = vNes(tdt.Rows(i).Item("FBaseItem"))
                fFonts = Nes(tdt.Rows(i).Item("FFontName"))
                fFontSize = vNes(tdt.Rows(i).Item("FFontSize"))
                ' The stored number is later mapped through the System.Drawing.FontStyle values: 0
                ' Regular, 1 Bold, 2 Italic, 4 Underline and 8 Strikeout.
                fFontStyles = vNes(tdt.Rows(i).Item("FFontStyle"))
                ' An empty font name or a size of 0 falls back to 宋体 at 9 points.
                If fFonts = "" Then fFonts = "宋体"
                If fFontSize = 0 Then fFontSize = 9
                '日期控件的自动插入当前日期和是否允许不录入值的设置
                Dim isNotValue As Boolean = tdt.Rows(i).Item("FIsDateNotValue")
                '自动缩放
                Dim mIsFontAutoZoom As Boolean = tdt.Rows(i).Item("FIsFontAutoZoom")
                '自动适应
                Dim mIsFontAutoFit As Boolean = tdt.Rows(i).Item("FIsFontAutoFit")
                ' FTab is passed on as FTab to Currency, DropDown, Edit and Split controls. These
                ' are the same types that the tab-order query selects.
                TabIndex = vNes(tdt.Rows(i).Item("FTab"))
                ' FType chooses how the row is built. A type that matches no Case is skipped
                ' without an error and adds nothing to the surface.
                Select Case Nes(tdt.Rows(i).Item("FType"))
                    Case "Date"
                        Dim addDraw1 As NControls.DrawItem.DrawDate
                        ' The Date draw item carries its own copy of GID, FName, position, date
                        ' settings and font text. Its ControlName is set to the field name.
                        Dim aDraw As NControls.DrawItem.DrawDate = New NControls.DrawItem.DrawDate(dLeft, dTop, dWidth, dHeight)
                        ' isNotValue is passed to the Dates constructor and is also assigned to
                        ' FIsNotValue further down.
                        Dim aControls As Dates = New Dates(isNotValue)
                        addDraw1 = aDraw
                        addDraw1.InEdit = True
                        addDraw1.GID = GID
                        addDraw1.FName = FName
                        addDraw1.ControlName = addDraw1.FName
                        addDraw1.FLeft = aLeft
                        addDraw1.FTop = aTop
                        addDraw1.FWidth = aWidth
                        addDraw1.FHeight = aHeight
                        '对时间格式设置进行控制
                        addDraw1.DateFormat = vNes(tdt.Rows(i).Item("FFormatVal"))
                        addDraw1.DateMode = vNes(tdt.Rows(i).Item("FDateType"))
                        addDraw1.TagMode = vNes(tdt.Rows(i).Item("FLabFormat"))
                        addDraw1.ShowTag = iNes(tdt.Rows(i).Item("FIsLabCol"))
                        addDraw1.IsShowBorder = iNes(isPrintBorder)
                        addDraw1.FExpression = Expression
                        ' The font is stored on the draw item as text, e.g. "宋体,9pt,Style=Bold".
                        ' It is given to the control as a Font object further down.
                        Select Case fFontStyles
                            Case 1
                                styleStr = "Style=Bold"
                            Case 2
                                styleStr = "Style=Italic"
                            Case 0
                                styleStr = "Style=Regular"
                            Case 8
                                styleStr = "Style=Strikeout"
                            Case 4
                                styleStr = "Style=Underline"
                        End Select
                        addDraw1.FFont = fFonts & "," & fFontSize & "pt," & styleStr
                        addDraw1.FIsNotValue = iNes(isNotValue)
                        ' selectControls links the draw item to its control. Every type sets this
                        ' link.
                        addDraw1.selectControls = aControls
                        ' Only the extra reference is cleared. The draw item itself stays in
                        ' drawDesigner.Items.
                        addDraw1 = Nothing
                        ' Each field is a pair: a draw item in drawDesigner.Items and a control in
                        ' drawDesigner.Controls, linked through selectControls.
                        drawDesigner.Items.Add(aDraw)
                        ' The Date draw item and control are added to the surface before the
                        ' control's own properties are set.
                        drawDesigner.Controls.Add(aControls)
                        Dim addControls As Dates = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        addControls.dateformat = aDraw.DateFormat
                        addControls.datemode = aDraw.DateMode
                        addControls.tagmode = aDraw.TagMode
                        '年月日分隔字符设置 
                        dateAllSet(aControls)
                        ' dateAllSet runs first because this layout reads lblYear.Width and
                        ' lblMonth.Width. Each part starts where the previous one ends. For
                        ' example, a year width of 40, a lblYear width of 12 and a month width of
                        ' 20 put lblShowMonth at 52 and lblMonth at 72.
                        addControls.lblShowYear.Left = 0
                        addControls.lblShowYear.Width = vNes(tdt.Rows(i).Item("FDYearWidth"))
                        ' A month width of 0 leaves the month part out: lblShowMonth is not
                        ' positioned, and lblMonth follows the year directly. For example, a year
                        ' width of 40 puts lblMonth at 40 and lblShowDay at 40 plus lblMonth's
                        ' width.
                        If vNes(tdt.Rows(i).Item("FDMonthWidth")) <> 0 Then
                            addControls.lblYear.Left = addControls.lblShowYear.Width
                            addControls.lblShowMonth.Left = addControls.lblYear.Left + addControls.lblYear.Width
                            addControls.lblShowMonth.Width = vNes(tdt.Rows(i).Item("FDMonthWidth"))
                            addControls.lblMonth.Left = addControls.lblShowMonth.Left + addControls.lblShowMonth.Width
                            addControls.lblShowDay.Left = addControls.lblMonth.Left + addControls.lblMonth.Width
                            ' The day width is read in both branches, so the day part is always
                            ' placed after whichever label comes before it.
                            addControls.lblShowDay.Width = vNes(tdt.Rows(i).Item("FDDayWidth"))
                        Else
                            addControls.lblMonth.Left = addControls.lblShowYear.Width
                            addControls.lblShowDay.Left = addControls.lblMonth.Left + addControls.lblMonth.Width
                            addControls.lblShowDay.Width = vNes(tdt.Rows(i).Item("FDDayWidth"))
                        End If
                        ' FIsLabCol is read twice: through iNes for the draw item's ShowTag and by
                        ' a direct cast here.
                        addControls.showtag = tdt.Rows(i).Item("FIsLabCol")
                        addControls.bordershow = isPrintBorder
                        addControls.FExpression = Expression
                        addControls.IsPrint = isPrint


                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        ' The control gets a real Font object built from the same name, size and
                        ' style that the draw item holds as text.
                        addControls.FFonts = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        addControls.FIsNotValue = isNotValue
                        API.SetControlEnabled(addControls.lblYear, False)
                        API.SetControlEnabled(addControls.lblMonth, False)
                        ' The date control and its separator labels are disabled, so the design
                        ' surface receives the mouse input.
                        aControls.Enabled = False
                        addControls = Nothing
                    Case "Check"
                        ' For Check fields the draw item gets only InEdit and the control link.
                        ' GID, name, group, size and print flags are set on the control alone.
                        Dim addDraw2 As NControls.DrawItem.DrawItemBase
                        Dim aDraw As NControls.DrawItem.DrawCheck = New NControls.DrawItem.DrawCheck(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As myCheck = New myCheck
                        addDraw2 = aDraw
                        addDraw2.InEdit = True
                        '单选时删除指针
                        addDraw2.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(addDraw2)
                        Dim addControls As myCheck = aControls
                        addControls.GID = GID
                        ' Tag carries the GID so the check box can be matched back to its saved
                        ' row.
                        addControls.Tag = addControls.GID
                        addControls.FName = FName
                        ' CheckGroup is read with Nes from FCheckGroup.
                        addControls.CheckGroup = Nes(tdt.Rows(i).Item("FCheckGroup"))
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        ' FDefinedCheck is cast directly, so a DBNull there also throws.
                        addControls.signStyle = tdt.Rows(i).Item("FDefinedCheck")
                        addControls.IsPrintBorder = isPrintBorder
                        addControls.IsPrint = isPrint
                        ' A check box is set as not editable whatever its row holds, and no
                        ' expression is loaded for it.
                        addControls.canEdit = False
                        addControls = Nothing
                        ' aControls still refers to the control at this point, because only the
                        ' extra reference addControls was cleared.
                        API.SetControlEnabled(aControls, False)
                    Case "Currency"
                        Dim addDraw2 As NControls.DrawItem.DrawCurrency
                        Dim aDraw As NControls.DrawItem.DrawCurrency = New NControls.DrawItem.DrawCurrency(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As AcctCuy = New AcctCuy
                        addDraw2 = aDraw
                        addDraw2.InEdit = True
                        addDraw2.selectControls = aControls
                        ' The Currency draw item keeps its own copy of the position and the digit
                        ' range read from the row.
                        addDraw2.FLeft = aLeft
                        addDraw2.FTop = aTop
                        addDraw2.FWidth = aWidth
                        addDraw2.FHeight = aHeight
                        addDraw2.MaxDigit = vNes(tdt.Rows(i).Item("FMaxDigit"))
                        addDraw2.MinDigit = vNes(tdt.Rows(i).Item("FMinDigit"))
                        ' The draw item is always marked with 1 here, while the control's
                        ' ShowLabel comes from FIsMoneyCol.
                        addDraw2.IsMoneyCol = 1
                        addDraw2 = Nothing

                        ' The Currency draw item and control are added before the control's
                        ' properties are set.
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(aDraw)

                        Dim addControls As AcctCuy = aControls


                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight


                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        ' The font goes only to the control's Fonts property. The Currency draw
                        ' item keeps no font.
                        addControls.Fonts = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        ' The digit range is read once into the draw item and then copied to the
                        ' control from there.
                        addControls.SetTop = aDraw.MaxDigit
                        addControls.SetUp = aDraw.MinDigit
                        ' FForeColor is an ARGB integer and is read the same way as the page
                        ' colour.
                        addControls.ForeColors = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FForeColor")))
                        addControls.ShowLabel = tdt.Rows(i).Item("FIsMoneyCol")
                        ' MoneySymbol takes the text of FMoneySymbol as it is.
                        addControls.MoneySymbol = Nes(tdt.Rows(i).Item("FMoneySymbol"))
                        addControls.FTab = TabIndex

                        addControls.FExpression = Expression
                        ' Expression fields are the only editable ones, and the same rule is used
                        ' for Currency, DropDown, Edit and Split.
                        If Expression = "" Then
                            addControls.canEdit = False
                        Else
                            addControls.canEdit = True
                        End If
                        addControls.PrintBorderStyle = isPrintBorder
                        addControls.IsPrint = isPrint
                        addControls = Nothing

                        ' aCurrency, like aDropDown, aEdit, aImage, aSplit, aLabel and aQRCode, is
                        ' overwritten on each matching row. After the loop it refers to the last
                        ' field of its type. Each handler is still attached to its own control,
                        ' because AddHandler uses the object at that moment.
                        aCurrency = aControls
                        ' aMonCalVisible and aEditValueChanged are shared by several field types,
                        ' so each of those handlers receives events from every field wired to it
                        ' in this loop.
                        AddHandler aCurrency.MonthCalVisible, AddressOf aMonCalVisible
                        AddHandler aCurrency.ValueChanged, AddressOf aEditValueChanged
                        API.SetControlEnabled(aControls, False)
                    Case "DropDown"
                        Dim addDraw5 As NControls.DrawItem.DrawItemBase
                        ' For DropDown fields all control properties are set first. The draw item
                        ' and the control reach the surface only after the list box and the
                        ' handlers.
                        Dim aDraw As NControls.DrawItem.DrawDropDown = New NControls.DrawItem.DrawDropDown(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As myDropDown = New myDropDown
                        Dim addControls As myDropDown = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        addControls.context = Nes(tdt.Rows(i).Item("FLabText"))
                        addControls.WordAlign = Nes(tdt.Rows(i).Item("FAlignType"))

                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        addControls.WordFont = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        addControls.IsPrint = isPrint
                        addControls.FTab = TabIndex
                        ' The auto zoom and auto fit flags read at the top of the loop are applied
                        ' only to DropDown and Edit fields.
                        addControls.IsFontAutoZoom = mIsFontAutoZoom
                        addControls.IsFontAutoFit = mIsFontAutoFit
                        addControls.FExpression = Expression
                        If Expression = "" Then
                            addControls.canEdit = False
                        Else
                            addControls.canEdit = True
                        End If
                        ' _frmEdit gives the drop-down a reference back to this form.
                        addControls._frmEdit = Me
                        addControls.txtContext.BorderStyle = Windows.Forms.BorderStyle.FixedSingle
                        aDropDown = aControls
                        Dim m_flist As UListBox
                        ' Each drop-down gets its own list box, keyed by the field GID. The list
                        ' box stays hidden until one of the list events below shows it.
                        F7ListBoxs.Add(GID)
                        m_flist = F7ListBoxs.Item(GID)
                        m_flist.Visible = False
                        ' The list box is added to drawDesigner.Controls before the drop-down
                        ' control itself.
                        drawDesigner.Controls.Add(m_flist)
                        AddHandler aDropDown.ValueChanged, AddressOf aEditValueChanged '值改变时同步标题
                        AddHandler aDropDown.MonthCalVisible, AddressOf aMonCalVisible
                        ' Only DropDown fields are wired to the list box handlers aShowListBoxs,
                        ' ShowListBox, aShowLike, aShowAll and ListBoxChoose.
                        AddHandler aDropDown.ListBoxVisible, AddressOf aShowListBoxs
                        AddHandler aDropDown.sListBox, AddressOf ShowListBox  '显示下拉列表框
                        AddHandler aDropDown.sLikelistBox, AddressOf aShowLike  '显示联想列表框
                        AddHandler aDropDown.showLikeAll, AddressOf aShowAll  '显示全部列表数据
                        AddHandler aDropDown.chooslistbox, AddressOf ListBoxChoose  '添加到数据库
                        Dim addDraw As NControls.DrawItem.DrawDropDown = aDraw
                        addDraw5 = aDraw
                        addDraw5.InEdit = True
                        addDraw5.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(addDraw)
                        ' FBaseClass and FBaseItem are set on the control before the list is
                        ' filled, because the test below reads them back from the control.
                        addControls.FBaseClass = baseclass
                        addControls.FBaseItem = baseItem
                        ' A base class of 0 fills the list from the S_Data dictionary rows whose
                        ' FName matches this field. Any other value fills it through AddListBoxs
                        ' from the base class and item.
                        If addControls.FBaseClass = 0 Then '像是自己设定的字典
                            ' An empty dictionary skips the filter entirely. A field whose name
                            ' has no match keeps an empty list box.
                            If idss.Tables(0).Rows.Count > 0 Then
                                ' DataTable.Select filters also escape a single quote by doubling
                                ' it, so SqlQuote works here too.
                                Dim trow() As DataRow = idss.Tables(0).Select("FName='" & SqlQuote(FName) & "'")
                                If trow.Length > 0 Then
                                    For ix As Integer = 0 To trow.Length - 1
                                        ' Each value is passed through Nes and appended in the
                                        ' order that DataTable.Select returns the rows.
                                        m_flist.Items.Add(Nes(trow(ix)("FContext")))
                                    Next
                                End If
                            End If
                        Else
                            ' AddListBoxs fills this field's own list box, m_flist, and is given
                            ' an empty string as its last argument.
                            Call AddListBoxs(m_flist, addControls.FBaseClass, addControls.FBaseItem, "")
                        End If
                        addControls = Nothing
                        API.SetControlEnabled(aControls, False)
                    Case "Edit"
                        ' For Edit fields the control is fully set up, including auto numbering,
                        ' before the draw item and the control are added to the surface at the end
                        ' of the case.
                        Dim aDraw As NControls.DrawItem.DrawEdits = New NControls.DrawItem.DrawEdits(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As mEdits = New mEdits
                        Dim addControls As mEdits = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        addControls.context = Nes(tdt.Rows(i).Item("FLabText"))
                        addControls.WordAlign = Nes(tdt.Rows(i).Item("FAlignType"))

                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        ' The font is built from the same defaulted name and size as the other
                        ' types.
                        addControls.mFonts = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        ' FBackColor here is the field's own background colour. It uses the same
                        ' ARGB reading as the page colour in S_Base.
                        addControls.backgroudColor = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FBackColor")))
                        ' prefix is read with vNes, while postfix is read with Nes.
                        addControls.showMode = vNes(tdt.Rows(i).Item("FTextMode"))
                        addControls.moneyChangeMode = vNes(tdt.Rows(i).Item("FCuyChange"))
                        addControls.BigNumPara = vNes(tdt.Rows(i).Item("FPara"))
                        addControls.haveWord = iNes(tdt.Rows(i).Item("FWords"))
                        addControls.prefix = vNes(tdt.Rows(i).Item("FPre"))
                        addControls.postfix = Nes(tdt.Rows(i).Item("FSuf"))
                        ' FAutoID and FFNow are cast directly, so a DBNull in either ends the load
                        ' like the other direct casts.
                        addControls.FAutoID = tdt.Rows(i).Item("FAutoID")
                        '当前时间
                        addControls.FNow = tdt.Rows(i).Item("FFNow")
                        addControls.FNowFormat = vNes(tdt.Rows(i).Item("FNowFormat"))
                        addControls.FTab = TabIndex
                        addControls.IsFontAutoZoom = mIsFontAutoZoom
                        addControls.IsFontAutoFit = mIsFontAutoFit
                        ' A saved text takes precedence. With none, an Edit field flagged FNow
                        ' shows the current time in its saved format, recomputed on every load.
                        If addControls.context <> "" Then
                            addControls.IsWord = addControls.context
                        Else
                            If addControls.FNow = True Then
                                '每次加载时间文本
                                Dim nowfmt As mEdits.eNowFmt
                                ' The stored FNowFormat number is assigned to the eNowFmt enum.
                                ' The result of getNowFormatVal for it becomes IsWord.
                                nowfmt = addControls.FNowFormat
                                addControls.IsWord = addControls.getNowFormatVal(nowfmt)
                            End If
                        End If
                        ' Auto numbering is only loaded when no _frmDemand form is open. Otherwise
                        ' the saved text is copied into both the visible text box and the hidden
                        ' label.
                        If _frmDemand Is Nothing = True Then
                            ' Auto numbering is checked even when a saved text was set above. A
                            ' stored S_AutoID value then replaces that text.
                            If addControls.FAutoID = True Then
                                Dim tdsG As DataSet
                                ' Only the newest row for this template and field is used, because
                                ' of the ID DESC order. With no row the field keeps the text set
                                ' above.
                                tdsG = SelectRecord("select ID,FNoteID,FGuid,sValue from S_AutoID where FNoteID='" & SqlQuote(NoteID) & "' and FGuid='" & SqlQuote(addControls.GID) & "' order by ID DESC")
                                '修改自增编号的加载方式
                                If Not tdsG Is Nothing AndAlso tdsG.Tables(0).Rows.Count > 0 Then
                                    Dim ivalue As String
                                    ' The stored value is reversed before use. For example, "0021"
                                    ' becomes "1200". The same reversed text goes to SetAutoID,
                                    ' the field text and the hidden label.
                                    ivalue = StrReverse(Nes(tdsG.Tables(0).Rows(0).Item("sValue")))
                                    ' SetAutoID receives the reversed value before the field text
                                    ' and the hidden label are updated.
                                    SetAutoID(ivalue)
                                    addControls.context = ivalue
                                    addControls.lblmyHideLabel.Text = ivalue
                                End If
                                ' Only auto-numbered fields are disabled here, and only while
                                ' iEdit is set.
                                If iEdit = True Then
                                    API.SetControlEnabled(aControls, False)
                                End If
                            End If
                        Else
                            addControls.rbMyTextBox.Text = addControls.context
                            addControls.lblmyHideLabel.Text = addControls.context
                        End If
                        ' FFormat and FRound are read for every Edit field, whether or not it has
                        ' auto numbering or a saved text.
                        addControls.FFormats = vNes(tdt.Rows(i).Item("FFormat"))
                        addControls.FRounds = vNes(tdt.Rows(i).Item("FRound"))
                        addControls.IsPrint = isPrint
                        addControls.FExpression = Expression
                        If Expression = "" Then
                            addControls.canEdit = False
                        Else
                            addControls.canEdit = True
                        End If
                        aEdit = aControls
                        AddHandler aEdit.ValueChanged, AddressOf aEditValueChanged
                        AddHandler aEdit.MonthCalVisible, AddressOf aMonCalVisible
                        addControls = Nothing
                        ' Only now does the Edit draw item get InEdit and its control link, after
                        ' the control is complete.
                        Dim addDraw As NControls.DrawItem.DrawEdits = aDraw
                        addDraw.InEdit = True
                        addDraw.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(addDraw)
                    Case "Image"
                        Dim addDraw2 As NControls.DrawItem.DrawItemBase
                        ' Image fields read no font and no expression. The picture comes only from
                        ' the image ID in FImg.
                        Dim aDraw As NControls.DrawItem.DrawImage = New NControls.DrawItem.DrawImage(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As myPicture = New myPicture
                        Dim addDraw As NControls.DrawItem.DrawImage = aDraw
                        addDraw2 = aDraw
                        addDraw2.InEdit = True
                        addDraw2.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(addDraw)
                        Dim addControls As myPicture = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        addControls.IsPrint = isPrint
                        ' getBackImage is the same loader used for the page background, here given
                        ' the field's FImg value. Stretch fills the control's bounds.
                        addControls.BackgroundImage = getBackImage(vNes(tdt.Rows(i).Item("FImg")))
                        addControls.BackgroundImageLayout = Windows.Forms.ImageLayout.Stretch
                        addControls = Nothing
                        aImage = aControls
                        ' Image controls are wired only to MonthCalVisible.
                        AddHandler aImage.MonthCalVisible, AddressOf aMonCalVisible
                        API.SetControlEnabled(aControls, False)
                    Case "Split"
                        Dim addDraw2 As NControls.DrawItem.DrawItemBase
                        ' A Split field pairs a DrawsEdit draw item with an AcctSplit control.
                        ' InEdit on the draw item is set only at the end of the case.
                        Dim aDraw As NControls.DrawItem.DrawsEdit = New NControls.DrawItem.DrawsEdit(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As AcctSplit = New AcctSplit
                        addDraw2 = aDraw
                        addDraw2.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(aDraw)
                        Dim addControls As AcctSplit = aControls
                        addControls.GID = GID
                        ' As with check boxes, Tag carries the GID.
                        addControls.Tag = addControls.GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight

                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        addControls.Fonts = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        ' The prefix has its own style, read from FPrefixFontStyle with the same
                        ' number mapping as the main font.
                        Select Case vNes(tdt.Rows(i).Item("FPrefixFontStyle"))
                            Case 1
                                fPrefixFontStyle = FontStyle.Bold
                            Case 2
                                fPrefixFontStyle = FontStyle.Italic
                            Case 0
                                fPrefixFontStyle = FontStyle.Regular
                            Case 8
                                fPrefixFontStyle = FontStyle.Strikeout
                            Case 4
                                fPrefixFontStyle = FontStyle.Underline
                        End Select

                        ' The prefix font gets no default name or size. A size of 0 makes the Font
                        ' constructor throw ArgumentException, which ends loading through the
                        ' Catch below.
                        addControls.PrefixFont = New System.Drawing.Font(Nes(tdt.Rows(i).Item("FPrefixFontName")), CSng(vNes(tdt.Rows(i).Item("FPrefixFontSize"))), fPrefixFontStyle)

                        ' Unlike Currency, the digit range is read straight from the row rather
                        ' than through the draw item.
                        addControls.SetTop = vNes(tdt.Rows(i).Item("FMaxDigit"))
                        addControls.SetUp = vNes(tdt.Rows(i).Item("FMinDigit"))
                        ' Four colours are read, each as an ARGB integer: ForeColors and
                        ' BackColors, then the MForeColors and MBackColors pair.
                        addControls.ForeColors = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FForeColors")))
                        addControls.BackColors = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FBackColors")))
                        addControls.MForeColors = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FMForeColors")))
                        addControls.MBackColors = System.Drawing.Color.FromArgb(vNes(tdt.Rows(i).Item("FMBackColors")))
                        ' AllPrefix, UserDefine, UserDefineCol, CustomString and AcctWidth map to
                        ' FAllPrefix, FDefinedLable, FCellCount, FStrPrefix and FEditWidth. The
                        ' column names differ from the property names, so match them by these
                        ' pairs when changing either side.
                        addControls.AllPrefix = Nes(tdt.Rows(i).Item("FAllPrefix"))
                        addControls.UserDefine = Nes(tdt.Rows(i).Item("FDefinedLable"))
                        addControls.UserDefineCol = vNes(tdt.Rows(i).Item("FCellCount"))
                        ' Any non-zero FTypes turns UserDefineChage on.
                        addControls.UserDefineChage = IIf(vNes(tdt.Rows(i).Item("FTypes")) = 0, False, True)
                        addControls.CustomString = Nes(tdt.Rows(i).Item("FStrPrefix"))
                        addControls.AcctWidth = vNes(tdt.Rows(i).Item("FEditWidth"))
                        addControls.FTab = TabIndex
                        addControls.IsPrint = isPrint
                        addControls.PrintBorderStyle = isPrintBorder
                        addControls.FExpression = Expression
                        If Expression = "" Then
                            addControls.canEdit = False
                        Else
                            addControls.canEdit = True
                        End If
                        addControls = Nothing
                        ' The colon joins two statements: the draw item is put into edit mode, and
                        ' aSplit takes the control for the handlers below.
                        aDraw.InEdit = True : aSplit = aControls
                        AddHandler aSplit.MonthCalVisible, AddressOf aMonCalVisible
                        AddHandler aSplit.ValueChanged, AddressOf aEditValueChanged
                        API.SetControlEnabled(aControls, False)

                    Case "Label"
                        '添加自定义形状
                        Dim addDraw3 As NControls.DrawItem.DrawItemBase
                        ' Label fields take their text, alignment, line type and border from the
                        ' row. No expression and no canEdit are set for them.
                        Dim aDraw As NControls.DrawItem.DrawText = New NControls.DrawItem.DrawText(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As mLabels = New mLabels
                        addDraw3 = aDraw
                        addDraw3.InEdit = True
                        addDraw3.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(aDraw)
                        Dim addControls As mLabels = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        Select Case fFontStyles
                            Case 1
                                fFontStyle = FontStyle.Bold
                            Case 2
                                fFontStyle = FontStyle.Italic
                            Case 0
                                fFontStyle = FontStyle.Regular
                            Case 8
                                fFontStyle = FontStyle.Strikeout
                            Case 4
                                fFontStyle = FontStyle.Underline
                        End Select
                        addControls.LabFont = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                        addControls.LabText = Nes(tdt.Rows(i).Item("FLabText"))
                        addControls.LabAlign = Nes(tdt.Rows(i).Item("FAlignType"))
                        addControls.LineType = vNes(tdt.Rows(i).Item("FLineType"))
                        ' IsBorders gets iNes of the border flag, the same conversion the Date
                        ' draw item uses for IsShowBorder.
                        addControls.IsBorders = iNes(isPrintBorder)
                        addControls.IsPrint = isPrint
                        addControls = Nothing
                        '绑定当前标签控件到属性面板
                        aLabel = aControls
                        AddHandler aLabel.MonthCalVisible, AddressOf aMonCalVisible
                        API.SetControlEnabled(aControls, False)
                    Case "PassWord"
                        Dim addDraw9 As NControls.DrawItem.DrawItemBase
                        ' A PassWord field is drawn by a DrawPassWord item, but its control is an
                        ' mLabels, the same class used for Label fields, together with the shared
                        ' _txtpwdBox.
                        Dim aDraw As NControls.DrawItem.DrawPassWord = New NControls.DrawItem.DrawPassWord(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As mLabels = New mLabels
                        Dim addControls As mLabels = aControls
                        Dim addDraw As NControls.DrawItem.DrawPassWord = aDraw
                        ' Unlike Label fields, this draw item carries GID, FName, IsPrint and the
                        ' font text.
                        addDraw.GID = GID
                        addDraw.FName = FName
                        addDraw.IsPrint = isPrint

                        Select Case fFontStyles
                            Case 1
                                styleStr = "Style=Bold"
                            Case 2
                                styleStr = "Style=Italic"
                            Case 0
                                styleStr = "Style=Regular"
                            Case 8
                                styleStr = "Style=Strikeout"
                            Case 4
                                styleStr = "Style=Underline"
                        End Select
                        addDraw.FFont = fFonts & "," & fFontSize & "pt," & styleStr
                        addDraw.InEdit = True
                        ' Every PassWord row reuses the same _txtpwdBox. With several such rows
                        ' the box ends up at the position and size of the last one.
                        With _txtpwdBox
                            ' dLeft and dTop equal aLeft and aTop, so the box sits exactly over
                            ' the label control placed below.
                            .Location = New System.Drawing.Point(dLeft, dTop)
                            .Size = New System.Drawing.Size(dWidth, dHeight)
                            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                            ' OnHalf turns on the input method in half-width mode for the password
                            ' box.
                            .ImeMode = System.Windows.Forms.ImeMode.OnHalf
                        End With

                        drawDesigner.Controls.Add(_txtpwdBox)
                        '将密码控件的标签改为文本控件
                        addDraw9 = aDraw
                        ' The draw item is added to Items before the label control is added to
                        ' Controls.
                        addDraw9.selectControls = aControls
                        drawDesigner.Items.Add(aDraw)
                        drawDesigner.Controls.Add(aControls)
                        With addControls
                            .GID = GID
                            .FName = FName
                            ' The label gets the same bounds as the password box.
                            .Left = dLeft
                            .Top = dTop
                            .Width = dWidth
                            .Height = dHeight
                            .IsPrint = isPrint
                            .LabText = Nes(tdt.Rows(i).Item("FLabText"))
                            Select Case fFontStyles
                                Case 1
                                    fFontStyle = FontStyle.Bold
                                Case 2
                                    fFontStyle = FontStyle.Italic
                                Case 0
                                    fFontStyle = FontStyle.Regular
                                Case 8
                                    fFontStyle = FontStyle.Strikeout
                                Case 4
                                    fFontStyle = FontStyle.Underline
                            End Select
                            .LabFont = New System.Drawing.Font(fFonts, fFontSize, fFontStyle)
                            .BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                            ' A saved text hides the password box. An empty one shows the box and
                            ' takes its current text as the label text.
                            If (.LabText <> "") Then
                                _txtpwdBox.Visible = False
                            Else
                                _txtpwdBox.Visible = True
                                .LabText = _txtpwdBox.Text
                            End If
                        End With

                        '绑定当前标签控件到属性面板
                        aLabel = aControls
                        AddHandler aLabel.MonthCalVisible, AddressOf aMonCalVisible

                    Case "QRCode"
                        '添加自定义形状
                        Dim addDraw3 As NControls.DrawItem.DrawItemBase
                        ' QRCode fields keep their text from FLabText in context, plus their
                        ' expression. No font or border is read for them.
                        Dim aDraw As NControls.DrawItem.DrawQRCode = New NControls.DrawItem.DrawQRCode(dLeft, dTop, dWidth, dHeight)
                        Dim aControls As QRCode = New QRCode
                        addDraw3 = aDraw
                        addDraw3.InEdit = True
                        addDraw3.selectControls = aControls
                        drawDesigner.Controls.Add(aControls)
                        drawDesigner.Items.Add(aDraw)
                        Dim addControls As QRCode = aControls
                        addControls.GID = GID
                        addControls.FName = FName
                        addControls.Left = aLeft
                        addControls.Top = aTop
                        addControls.Width = aWidth
                        addControls.Height = aHeight
                        addControls.IsPrint = isPrint
                        addControls.context = Nes(tdt.Rows(i).Item("FLabText"))
                        addControls.FExpression = Expression
                        addControls = Nothing
                        '绑定当前标签控件到属性面板
                        aQRCode = aControls
                        AddHandler aQRCode.MonthCalVisible, AddressOf aMonCalVisible
                End Select
            Next

        Catch ex As Exception
            ' Any error is logged and reported once as message 45001. Fields built before the
            ' error stay on the surface.
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            ' MsgShow receives the exception, the code, the text for an error while reading data
            ' and an empty last argument.
            CommonClass.ModCommon.MsgShow(ex, "45001", "读取数据出错。", "")  '消息提示
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes for use inside quoted SQL literals. For example, a'b becomes a''b.
    ''' </summary>
    Private Function SqlQuote(ByVal value As String) As String
        ' Only single quotes are changed. Callers above still join the result into SQL text, for
        ' NoteID, BillID and GID in queries and for FName in a DataTable filter.
        Return Replace(value, "'", "''")
    End Function
#End Region

End Class
