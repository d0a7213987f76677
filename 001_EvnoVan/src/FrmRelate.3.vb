Imports CommonClass
Imports CommonClass.ModCommon
Imports EvnoVan.NControls
Imports System.Drawing.Printing

''' <summary>
''' 关联单据：载入关联模板的字段、带入主单或数据桥的值、保存、预览和打印。
''' </summary>
Partial Public Class FrmRelate

    ''' <summary>
    ''' There are two separate PrintDocuments. Their PrintPage handlers differ only in the preview
    ''' flag they pass to CreatePrintPage.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
        F7ListBoxs = New ControlArray(ControlTypeEnum.UListBox)
        _Mainkey = New ArrayList
        mPrintDoc = New PrintDocument
        mPreViewDoc = New PrintDocument
    End Sub

    ''' <summary>数据桥中要查看的那一行。</summary>
    Public Property rDrs() As DataRowView
        Get
            ' LoadDataBridge reads this value and does nothing when it is Nothing.
            Return _rs
        End Get
        Set(ByVal value As DataRowView)
            _rs = value
        End Set
    End Property

#Region "载入"
    Private Sub LoadmfileDt()
        ' The iif/isnull test turns a null FieldShowName into '' first. This excludes rows whose
        ' show name is null or empty.
        _mdr = SelectRecord("Select Fieldname,TableName from S_LevelClass l left join S_BaseFiled b on l.ClassID=b.ClassID where iif(isnull(FieldShowName),'',FieldShowName)<>''").Tables(0)
    End Sub

    Private Sub getMainKeyDt()
        ' The filter is the same as in LoadmfileDt, but this query also returns class, field ID
        ' and key-flag columns.
        _MainKeyDt = SelectRecord("Select b.ClassID,FieldID,TableName,IsKey,FieldName from S_LevelClass l left join S_BaseFiled b on l.ClassID=b.ClassID Where iif(isnull(FieldShowName),'',FieldShowName)<>''").Tables(0)
    End Sub

    Private Function getTables(ByVal _BaseClass As String) As String
        ' These helpers delegate to FrmEdit, so the table and field names match the ones the edit
        ' form builds.
        Return FrmEdit.getTables(_BaseClass)
    End Function

    Private Function getFileds(ByVal _BaseClass As String, ByVal _BaseItem As String, Optional ByVal _bool As Boolean = True) As String
        Return FrmEdit.getFileds(_BaseClass, _BaseItem, _bool)
    End Function

    ''' <summary>按关联模板（RelateNoteID）的 S_Base 和 S_PartProperty 建立设计面和字段控件。</summary>
    Private Sub LoadControls()
        Try
            ' Only the first S_Base row from the template connection is used. If the table is
            ' empty, the surface is left unsized and no field controls are created.
            Dim tb As DataTable = SelectRecord("Select * From S_Base", ConnType.Template, True).Tables(0)
            If tb.Rows.Count = 0 Then Exit Sub
            backWidth = vNes(tb.Rows(0)("FWidth"))
            backHeight = vNes(tb.Rows(0)("FHeight"))
            drawDesigner.Location = New Point(0, 0)
            drawDesigner.Size = New Size(backWidth, backHeight)
            ' A positive FType means a stretched background image from FImgID. Otherwise the
            ' surface gets a solid colour from the stored ARGB integer.
            If vNes(tb.Rows(0)("FType")) > 0 Then
                drawDesigner.BackgroundImage = getBackImage(vNes(tb.Rows(0)("FImgID")))
                drawDesigner.BackgroundImageLayout = ImageLayout.Stretch
            Else
                drawDesigner.BackColor = Color.FromArgb(CInt(vNes(tb.Rows(0)("FBackColor"))))
            End If
            drawDesigner.IsPrintBackImg = vNes(tb.Rows(0)("FIsPBackImg"))
            ' The window follows the template size but is capped at 900 by 630. For example, a
            ' 1000 by 500 template gives a client area 900 wide and 500 plus the toolbar height
            ' tall.
            Me.ClientSize = New Size(Math.Min(backWidth + 6, 900), Math.Min(backHeight + toolStrip1.Height, 630))
            drawDesigner.ActiveTool = New NControls.ToolBox.ToolSelector()
            drawDesigner.InEdit = True
            ' Field definitions come from the template connection, limited to RelateNoteID and
            ' undeleted rows. List_ds must be filled before the AddField loop, because each
            ' DropDown field fills its list from it.
            _drawDt = SelectParams("Select * From S_PartProperty Where FIsDel=0 And FNoteID=?", ConnType.Template, False, RelateNoteID)
            List_ds = New DataSet
            List_ds.Tables.Add(SelectParams("Select Distinct FName,FContext From S_Data Where TypeName='DropDown' And iif(isnull(FContext),'',FContext)<>'' And FNoteID=?", ConnType.DATA, False, RelateNoteID))
            ' When the field query returns Nothing, the background set above still stands, but no
            ' fields are added.
            If _drawDt Is Nothing Then Exit Sub
            For Each r As DataRow In _drawDt.Rows
                AddField(r)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45001", "读取数据出错。", "")
        End Try
    End Sub

    ''' <summary>一个字段：控件加进设计面，绘制项加进 Items，二者由 selectControls 相连。</summary>
    Private Sub AddField(ByVal r As DataRow)
        ' Each stored coordinate and size is increased by 1. For example, FLeft 10 and FWidth 100
        ' give x 11 and w 101.
        Dim x As Integer = vNes(r("FLeft")) + 1, y As Integer = vNes(r("FTop")) + 1
        Dim w As Integer = vNes(r("FWidth")) + 1, h As Integer = vNes(r("FHeight")) + 1
        ' An empty font name falls back to "宋体", and a size of 0 falls back to 9 points. The style
        ' is the stored integer cast to FontStyle.
        Dim fName As String = Nes(r("FFontName")), fSize As Single = vNes(r("FFontSize"))
        If fName = "" Then fName = "宋体"
        If fSize = 0 Then fSize = 9
        Dim f As New Font(fName, fSize, CType(CInt(vNes(r("FFontStyle"))), FontStyle))
        Dim expr As String = Nes(r("FExpression"))
        Dim border As Boolean = (vNes(r("FIsPrintBorder")) <> 0)
        Dim ctl As Control
        Dim draw As Object
        Select Case Nes(r("FType"))
            Case "Date"
                Dim c As New Dates(vNes(r("FIsDateNotValue")) <> 0)
                c.dateformat = vNes(r("FFormatVal"))
                c.datemode = vNes(r("FDateType"))
                c.tagmode = vNes(r("FLabFormat"))
                ' The date parts are chained left to right. The year part starts at 0. When a
                ' month width is set, the month part follows the label after the year, and its own
                ' label follows it. Otherwise the month label comes straight after the year width.
                ' The day part always follows the month label.
                c.lblShowYear.Left = 0
                c.lblShowYear.Width = vNes(r("FDYearWidth"))
                If vNes(r("FDMonthWidth")) <> 0 Then
                    c.lblYear.Left = c.lblShowYear.Width
                    c.lblShowMonth.Left = c.lblYear.Right
                    c.lblShowMonth.Width = vNes(r("FDMonthWidth"))
                    c.lblMonth.Left = c.lblShowMonth.Right
                Else
                    c.lblMonth.Left = c.lblShowYear.Width
                End If
                c.lblShowDay.Left = c.lblMonth.Right
                c.lblShowDay.Width = vNes(r("FDDayWidth"))
                c.showtag = (vNes(r("FIsLabCol")) <> 0)
                c.bordershow = border
                c.FFonts = f
                c.FExpression = expr
                ctl = c : draw = New DrawItem.DrawDate(x, y, w, h)
            Case "Edit"
                Dim c As New mEdits
                c.context = Nes(r("FLabText"))
                c.WordAlign = Nes(r("FAlignType"))
                c.mFonts = f
                c.backgroudColor = Color.FromArgb(CInt(vNes(r("FBackColor"))))
                c.showMode = vNes(r("FTextMode"))
                c.moneyChangeMode = vNes(r("FCuyChange"))
                c.BigNumPara = vNes(r("FPara"))
                c.prefix = vNes(r("FPre"))
                c.postfix = Nes(r("FSuf"))
                c.FFormats = vNes(r("FFormat"))
                c.FRounds = vNes(r("FRound"))
                ' Every editable type (Edit, DropDown, Currency, Split) sends ValueChanged to
                ' aEditValueChanged. Any change therefore re-runs the expressions over the whole
                ' surface.
                AddHandler c.ValueChanged, AddressOf aEditValueChanged
                AddHandler c.MonthCalVisible, AddressOf aMonCalVisible
                ctl = c : draw = New DrawItem.DrawEdits(x, y, w, h)
            Case "DropDown"
                Dim c As New myDropDown
                c.context = Nes(r("FLabText"))
                c.WordAlign = Nes(r("FAlignType"))
                c.WordFont = f
                c.FBaseClass = vNes(r("FBaseClass"))
                c.FBaseItem = vNes(r("FBaseItem"))
                c._frmRelate = Me
                c.txtContext.BorderStyle = BorderStyle.FixedSingle
                ' Each drop-down gets its own UListBox in F7ListBoxs, keyed by FGuid. The list is
                ' added hidden to the surface and first filled with an empty filter. The same key
                ' is stored in GID so that _ControlGid lookups can find the list later.
                Dim gid As String = Nes(r("FGuid"))
                F7ListBoxs.Add(gid)
                Dim lst As UListBox = F7ListBoxs(gid)
                lst.Visible = False
                drawDesigner.Controls.Add(lst)
                c.GID = gid
                c.FName = Nes(r("FName"))
                BillDraw.FillList(lst, c, "", List_ds)
                AddHandler c.ValueChanged, AddressOf aEditValueChanged
                AddHandler c.MonthCalVisible, AddressOf aMonCalVisible
                AddHandler c.ListBoxVisible, AddressOf aShowListBoxs
                AddHandler c.sListBox, AddressOf aShowListBoxs
                AddHandler c.sLikelistBox, AddressOf aShowLike
                AddHandler c.showLikeAll, AddressOf aShowAll
                AddHandler c.chooslistbox, AddressOf ListBoxChoose
                ctl = c : draw = New DrawItem.DrawDropDown(x, y, w, h)
            Case "Currency"
                Dim c As New AcctCuy
                c.Fonts = f
                c.SetTop = vNes(r("FMaxDigit"))
                c.SetUp = vNes(r("FMinDigit"))
                c.ForeColors = Color.FromArgb(CInt(vNes(r("FForeColor"))))
                c.ShowLabel = (vNes(r("FIsMoneyCol")) <> 0)
                c.MoneySymbol = Nes(r("FMoneySymbol"))
                c.PrintBorderStyle = border
                AddHandler c.ValueChanged, AddressOf aEditValueChanged
                AddHandler c.MonthCalVisible, AddressOf aMonCalVisible
                ctl = c : draw = New DrawItem.DrawCurrency(x, y, w, h)
            Case "Split"
                Dim c As New AcctSplit
                c.Fonts = f
                c.SetTop = vNes(r("FMaxDigit"))
                c.SetUp = vNes(r("FMinDigit"))
                c.ForeColors = Color.FromArgb(CInt(vNes(r("FForeColors"))))
                c.BackColors = Color.FromArgb(CInt(vNes(r("FBackColors"))))
                c.MForeColors = Color.FromArgb(CInt(vNes(r("FMForeColors"))))
                c.MBackColors = Color.FromArgb(CInt(vNes(r("FMBackColors"))))
                c.CustomString = Nes(r("FStrPrefix"))
                c.AcctWidth = vNes(r("FEditWidth"))
                c.PrintBorderStyle = border
                AddHandler c.ValueChanged, AddressOf aEditValueChanged
                AddHandler c.MonthCalVisible, AddressOf aMonCalVisible
                ctl = c : draw = New DrawItem.DrawsEdit(x, y, w, h)
            Case "Check"
                Dim c As New myCheck
                c.CheckGroup = Nes(r("FCheckGroup"))
                c.signStyle = (vNes(r("FDefinedCheck")) <> 0)
                c.IsPrintBorder = border
                ctl = c : draw = New DrawItem.DrawCheck(x, y, w, h)
            Case "Label", "PassWord"
                Dim c As New mLabels
                c.LabFont = f
                c.LabText = Nes(r("FLabText"))
                c.LabAlign = Nes(r("FAlignType"))
                c.LineType = vNes(r("FLineType"))
                c.IsBorders = iNes(border)
                ctl = c
                ' Label and PassWord build the same mLabels control. Only the draw item type
                ' differs.
                If Nes(r("FType")) = "Label" Then draw = New DrawItem.DrawText(x, y, w, h) Else draw = New DrawItem.DrawPassWord(x, y, w, h)
            Case "QRCode"
                Dim c As New QRCode
                c.context = Nes(r("FLabText"))
                c.FExpression = expr
                ctl = c : draw = New DrawItem.DrawQRCode(x, y, w, h)
            Case "Image"
                Dim c As New myPicture
                c.BackgroundImage = getBackImage(vNes(r("FImg")))
                c.BackgroundImageLayout = ImageLayout.Stretch
                ctl = c : draw = New DrawItem.DrawImage(x, y, w, h)
            Case Else
                ' An unrecognised FType adds nothing. Such a field is not shown, printed or saved.
                Exit Sub
        End Select
        ' These members are set late-bound through Object, so each control built above must expose
        ' GID, FName and IsPrint when this runs.
        Dim o As Object = ctl
        o.GID = Nes(r("FGuid"))
        o.FName = Nes(r("FName"))
        o.IsPrint = (vNes(r("FIsPrint")) <> 0)
        Select Case Nes(r("FType"))
            Case "Edit", "DropDown", "Currency", "Split"
                o.FExpression = expr
                ' An input field is marked editable only when it has a non-empty expression.
                o.canEdit = (expr <> "")
                o.FTab = vNes(r("FTab"))
        End Select
        ' The control and its draw item share one rectangle. Through selectControls, the draw item
        ' is how LoadRelateData, saveClick and CreatePrintPage reach the control.
        ctl.Bounds = New Rectangle(x, y, w, h)
        draw.InEdit = True
        draw.selectControls = ctl
        drawDesigner.Controls.Add(ctl)
        drawDesigner.Items.Add(draw)
        ' Dates controls are disabled through Enabled directly. All other types go through
        ' API.SetControlEnabled.
        If Not TypeOf ctl Is Dates Then API.SetControlEnabled(ctl, False) Else ctl.Enabled = False
    End Sub

    ''' <summary>按关联映射（S_RelateBridge_Mapping）把主单字段的值带入本单。</summary>
    Private Sub LoadRelateData()
        Try
            ' This runs only when a calling edit form is set. The mapping is selected by
            ' Fun.NoteID, not by RelateNoteID.
            If _frmEdit Is Nothing Then Exit Sub
            mdtRelate = SelectParams("Select FInnerFieldName,FOuterFieldName From S_RelateBridge_Mapping Where FNoteID=?", ConnType.DATA, False, Fun.NoteID)
            If mdtRelate Is Nothing Then Exit Sub
            ' The loop walks the calling form's items, not this form's. It passes each field's
            ' name and displayed value to _relate. Date parts are joined with "-" without zero
            ' padding, unlike in saveClick. Label, Check, QRCode and Image fields are skipped.
            For i As Integer = 0 To _frmEdit.drawDesigner.Items.Count - 1
                Dim ctl As Control = _frmEdit.drawDesigner.Items(i).selectControls
                Select Case _frmEdit.drawDesigner.Items(i).Name
                    Case "Date"
                        With CType(ctl, Dates)
                            _relate(.FName, .year & "-" & .month & "-" & .day)
                        End With
                    Case "DropDown"
                        _relate(CType(ctl, myDropDown).FName, CType(ctl, myDropDown).lblHideShow.Text)
                    Case "Edit"
                        _relate(CType(ctl, mEdits).FName, CType(ctl, mEdits).rbMyTextBox.Text)
                    Case "Currency"
                        _relate(CType(ctl, AcctCuy).FName, CStr(CType(ctl, AcctCuy).gIntVal))
                    Case "Split"
                        _relate(CType(ctl, AcctSplit).FName, CStr(CType(ctl, AcctSplit).gIntVal))
                End Select
            Next
        Catch ex As Exception
            ' Errors here are only logged. No message is shown, and the form continues with
            ' whatever values were already carried over.
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>数据桥：读入映射（S_DataBridge_Mapping），字段已建好时把 rDrs 一行的值填入。</summary>
    Public Sub LoadDataBridge()
        Try
            If _rs Is Nothing Then Exit Sub
            ' The mapping is loaded even when no fields exist yet. In that case the method returns
            ' before filling anything.
            _databridge = SelectParams("Select FInnerFieldName,FOuterFieldName From S_DataBridge_Mapping Where FNoteID=?", ConnType.DATA, False, Fun.NoteID)
            If drawDesigner.Items.Count = 0 Then Exit Sub
            ' Every column of the row goes to RelateDataBridge as its name plus a string value.
            ' Expressions are applied once, after all columns are done.
            For Each c As DataColumn In _rs.Row.Table.Columns
                RelateDataBridge(c.ColumnName, Nes(_rs(c.ColumnName)))
            Next
            BillExpr.ApplyExpressions(drawDesigner)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "表达式与列表"
    Private Sub aEditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        BillExpr.ApplyExpressions(drawDesigner)
    End Sub

    Private Sub aLikeListBoxs(ByVal dd As myDropDown, ByVal lst As UListBox, ByVal V As String, ByVal _tables As String, ByVal _fileds As String)
        BillDraw.FillList(lst, dd, V, List_ds)
        ' After refilling with filter V, the list is shown again only if it has items and belongs
        ' to the drop-down currently marked by _ControlGid.
        If lst IsNot Nothing AndAlso lst.Items.Count > 0 AndAlso dd.GID = _ControlGid Then aShowListBoxs(dd, EventArgs.Empty)
    End Sub

    Private Sub listBoxClick(ByVal lst As UListBox)
        ' Expressions re-run only when ChooseListItem reports that an item was taken.
        If BillDraw.ChooseListItem(drawDesigner, lst) Then BillExpr.ApplyExpressions(drawDesigner)
    End Sub

    Private Sub F7ListBoxs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7ListBoxs.Click, F7ListBoxs.DoubleClick
        listBoxClick(TryCast(sender, UListBox))
    End Sub

    Private Sub F7ListBoxs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles F7ListBoxs.KeyDown
        If e.KeyCode = Keys.Enter Then listBoxClick(TryCast(sender, UListBox))
    End Sub

    Private Sub F7ListBoxs_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles F7ListBoxs.KeyUp
        ' Escape hides the list without choosing anything.
        If e.KeyCode = Keys.Escape Then CType(sender, Control).Visible = False
    End Sub
#End Region

#Region "设计面"
    Private Sub drawDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles drawDesigner.Click
        ' Errors in this handler are ignored. A click on the empty surface deselects all items
        ' unless the calendar is showing. Focus then moves to btnHide.
        On Error Resume Next
        If mcMonth.Visible = False Then drawDesigner.Items.UnSelectAll()
        btnHide.Select()
    End Sub

    Private Sub drawDesigner_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles drawDesigner.MouseDown
        On Error Resume Next
        ' If _ControlGid names no list, the resulting error is skipped by On Error Resume Next.
        F7ListBoxs(_ControlGid).Visible = False
    End Sub

    Private Sub drawDesigner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles drawDesigner.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Left Then BillDraw.ActivateField(drawDesigner, e.Location, mcMonth, Nothing)
    End Sub

    Private Sub drawDesigner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles drawDesigner.Paint
        ' On screen, shapes are drawn with no offset. CreatePrintPage passes its page offsets
        ' instead.
        BillDraw.PaintShapes(e.Graphics, _drawDt, 0, 0)
    End Sub

    Private Sub mcMonth_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mcMonth.DateSelected
        ' Expressions re-run only when SetDate returns a non-Nothing result.
        If BillDraw.SetDate(mcMonth, e.Start) IsNot Nothing Then BillExpr.ApplyExpressions(drawDesigner)
    End Sub

    ''' <summary>滚动后列表和日历不再对着字段，收起。</summary>
    Private Sub panel3_Scroll(ByVal sender As Object, ByVal e As System.EventArgs) Handles panel3.Scroll, panel3.MouseWheel
        aMonCalVisible(sender, e)
    End Sub
#End Region

#Region "保存"
    ''' <summary>当前模板已保存单据的最大ID。</summary>
    Public Function getMaxInfoID() As Integer
        ' A Nothing or empty result gives 0.
        Dim dt As DataTable = SelectParams("Select Max(InfoID) From S_BillManager Where FNoteID=?", ConnType.DATA, False, RelateNoteID)
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return 0
        Return vNes(dt.Rows(0)(0))
    End Function

    ''' <summary>
    ''' 保存关联单据（ChkSaveClk 为真时）：第一次保存写入新单据（S_Info、S_Data、S_BillManager、
    ''' S_NoteName），之后修改这张单据的内容。
    ''' </summary>
    Public Function saveClick(Optional ByVal _sMsg As Boolean = True) As Boolean
        Try
            ' ChkSaveClk works as a one-shot gate. Callers set it just before calling, and it is
            ' cleared at once. A repeat call without setting it again returns True and writes
            ' nothing.
            If Not ChkSaveClk Then Return True
            ChkSaveClk = False
            btnHide.Select()
            ' Saving needs either Managers or cNewBillData. Without both, the user gets a message
            ' and the method returns False.
            If Not Fun.Managers AndAlso Not Fun.cNewBillData Then
                MsgInfo()
                Return False
            End If
            ' An InfoID of 0 marks an unsaved bill. The S_Info insert creates it, and its ID is
            ' read through GetAutoID straight after. If the insert affects no rows, the method
            ' returns False before any fields are written.
            Dim isNew As Boolean = (InfoID = 0)
            If isNew Then
                If ExecuteParams("Insert Into S_Info(FNoteID) Values (?)", ConnType.DATA, False, RelateNoteID) <= 0 Then Return False
                InfoID = GetAutoID()
            End If
            Dim money As Double = 0
            ' billDate starts as today. It is replaced by each Date field with a non-zero year, so
            ' the last one wins. In the same way, money takes the last Currency field's value.
            Dim billDate As String = Now.ToString("yyyy-MM-dd")
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                Dim ctl As Object = drawDesigner.Items(i).selectControls
                Dim t As String = drawDesigner.Items(i).Name
                Dim v As String = "", n As Double = 0, dType As Integer = 0, show As Integer = 0
                Select Case t
                    Case "Date"
                        If ctl.year <> 0 Then
                            ' Month and day are padded to two digits, so month 3 and day 5 give
                            ' "-03-05".
                            v = ctl.year & "-" & setZero(ctl.month) & "-" & setZero(ctl.day)
                            billDate = v
                        End If
                        ' DataType codes: 3 for dates, 1 for numeric values, 0 for everything
                        ' else. Only labels set FIsShow to 1.
                        dType = 3
                    Case "DropDown"
                        v = CType(ctl, myDropDown).txtContext.Text
                    Case "Edit"
                        v = CType(ctl, mEdits).rbMyTextBox.Text
                        ' Only Edit fields in money or num mode store a number. Val reads the
                        ' leading numeric part, so "12.5元" gives 12.5.
                        If ctl.showMode = mEdits.modes.money Or ctl.showMode = mEdits.modes.num Then dType = 1 : n = Val(v)
                    Case "Label", "PassWord"
                        v = ctl.LabText
                        show = 1
                    Case "Check"
                        v = IIf(CType(ctl, myCheck).signStyle, "1", "0")
                    Case "Currency", "Split"
                        v = ctl.CuyValue.ToString
                        n = ctl.gIntVal
                        dType = 1
                        If t = "Currency" Then money = n
                    Case "QRCode"
                        v = ctl.context
                    Case Else
                        ' Image fields and unknown types get no S_Data row.
                        Continue For
                End Select
                ' A new bill inserts one S_Data row per field. An existing bill updates only
                ' FContext and FIntContext, matched by InfoID, note and FGuid.
                If isNew Then
                    ExecuteParams("Insert Into S_Data(InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) Values (?,?,?,?,?,?,?,?,?)", ConnType.DATA, False,
                                       InfoID, RelateNoteID, Nes(ctl.GID), dType, Nes(ctl.FName), v, t, show, n)
                Else
                    ExecuteParams("Update S_Data Set FContext=?,FIntContext=? Where InfoID=? And FNoteID=? And FGuid=?", ConnType.DATA, False, v, n, InfoID, RelateNoteID, Nes(ctl.GID))
                End If
            Next
            If isNew Then
                ' A new bill gets BillState 0, with the current user as both FWho and FWhoNewBill.
                ' S_NoteName is deleted and then inserted, leaving one name row for this note.
                ExecuteParams("Insert Into S_BillManager(FNoteID,InfoID,FDate,BillState,FWho,FWhoNewBill,FRJE,FRDate) Values (?,?,?,0,?,?,?,?)", ConnType.DATA, False,
                                   RelateNoteID, InfoID, Now.ToString("yyyy-MM-dd"), mUserName, mUserName, money, billDate)
                ExecuteParams("Delete From S_NoteName Where FNoteID=?", ConnType.DATA, False, RelateNoteID)
                ExecuteParams("Insert Into S_NoteName(FNoteID,FNoteName) Values (?,?)", ConnType.DATA, False, RelateNoteID, NoteName)
            Else
                ' For an existing bill, only the amount and bill date are refreshed.
                ExecuteParams("Update S_BillManager Set FRJE=?,FRDate=? Where InfoID=? And FNoteID=?", ConnType.DATA, False, money, billDate, InfoID, RelateNoteID)
            End If
            If _sMsg Then MessageBox.Show("保存成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Fun.Save_Logs(Fun.LogMsgType.AddNote, Fun.eStatusType.Success)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45017", "保存数据出错。", "")
            Return False
        End Try
    End Function

    Private Function setZero(ByVal _num As Integer) As String
        ' The "00" format pads single digits, so 5 gives "05". Larger numbers keep all their
        ' digits.
        Return _num.ToString("00")
    End Function
#End Region

#Region "工具栏"
    Private Sub tsSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSave.Click
        ChkSaveClk = True
        saveClick(True)
    End Sub

    ''' <summary>清空本单，重新载入关联模板的空白字段（主单的值再次带入）。</summary>
    Private Sub tsNewBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNewBill.Click
        Try
            ' Resetting InfoID to 0 makes the next saveClick take the insert path. Items, controls
            ' and drop-down lists are cleared before LoadCommon runs, so nothing from the previous
            ' bill remains.
            InfoID = 0
            mcMonth.Visible = False
            drawDesigner.Items.Clear()
            drawDesigner.Controls.Clear()
            F7ListBoxs.Clear()
            LoadCommon()
            drawDesigner.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsPrintSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrintSet.Click
        Dim frm As New PrintSet(RelateNoteID)
        frm.ShowDialog(Me)
        frm.Dispose()
    End Sub

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If Fun.CheckPrinter() = False Then Exit Sub
            btnHide.Select()
            ' The preview uses the current InfoID, which is still 0 for a bill that has not been
            ' saved.
            frmView = New FrmPreView(InfoID, RelateNoteID, Nothing, Me)
            frmView.PrintDoc = mPrintDoc
            frmView.PreViewDoc = mPreViewDoc
            frmView.ShowDialog(Me)
            frmView.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45003", "打印预览出错。", "")
        End Try
    End Sub

    ''' <summary>保存后打印，打印成功的单据标为已打印。</summary>
    Private Function PrintBill() As Boolean
        If Fun.CheckPrinter() = False Then Return False
        ' Printing needs either Managers or cCanPrint.
        If Managers() = False AndAlso cCanPrint() = False Then
            MsgInfo()
            Return False
        End If
        ChkSaveClk = True
        ' The bill is saved silently first, so the printed bill is the saved one. If the save or
        ' setPrint fails, the state is left unchanged.
        If Not saveClick(False) Then Return False
        If Not setPrint(mPrintDoc, RelateNoteID, InfoID) Then Return False
        ' Only bills in state 0 move to 1. Bills already printed (1) or voided (2) keep their
        ' state.
        ExecuteParams("Update S_BillManager Set BillState=1 Where BillState=0 And InfoID=? And FNoteID=?", ConnType.DATA, False, InfoID, RelateNoteID)
        Return True
    End Function

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
            PrintBill()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45004", "打印出错。", "")
        End Try
    End Sub

    ''' <summary>连打：打印本单后开一张新的关联单，接着录入下一张。</summary>
    Private Sub tsContinsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsContinsPrint.Click
        Try
            ' A new bill opens only when PrintBill returns True.
            If PrintBill() Then tsNewBill_Click(sender, e)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45004", "打印出错。", "")
        End Try
    End Sub

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub
#End Region

#Region "打印页面"
    Private Sub mPrintDoc_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles mPrintDoc.PrintPage
        CreatePrintPage(ev, False)
    End Sub

    Private Sub mPreViewDoc_PrintPage(ByVal sender As Object, ByVal ev As PrintPageEventArgs) Handles mPreViewDoc.PrintPage
        CreatePrintPage(ev, True)
    End Sub

    ''' <summary>
    ''' 一页关联单据：背景、要打印的字段（按屏幕上的样子）、直线和方框、未授权字样。打印时按
    ''' 打印机的边距和偏移移动，预览不移动。
    ''' </summary>
    Private Sub CreatePrintPage(ByVal ev As PrintPageEventArgs, ByVal _PrintView As Boolean)
        Try
            Dim g As Graphics = ev.Graphics
            ' PrintSetingVH is called before _X and _Y are read for the print offsets.
            PrintSetingVH(ev, drawDesigner.Width, drawDesigner.Height, _PrintView, RelateNoteID)
            Dim xx As Integer = 0, yy As Integer = 0
            If Not _PrintView Then
                ' When printing, every element is shifted by the margin minus _X and _Y. For
                ' example, a left margin of 100 with _X 80 draws everything 20 pixels further
                ' left. Preview uses no shift.
                xx = ev.MarginBounds.Left - _X
                yy = ev.MarginBounds.Top - _Y
            End If
            ' Preview always draws the background. Printing draws it only when IsPrintBackImg is
            ' 0.
            If _PrintView Or drawDesigner.IsPrintBackImg = 0 Then
                If drawDesigner.BackgroundImage IsNot Nothing Then
                    g.DrawImage(drawDesigner.BackgroundImage, -xx, -yy, drawDesigner.Width, drawDesigner.Height)
                Else
                    g.FillRectangle(New SolidBrush(drawDesigner.BackColor), -xx, -yy, drawDesigner.Width, drawDesigner.Height)
                End If
            End If
            ' Items are walked from last to first. Controls with no size, or with IsPrint false,
            ' are left off the page.
            For i As Integer = drawDesigner.Items.Count - 1 To 0 Step -1
                Dim ctl As Control = drawDesigner.Items(i).selectControls
                If ctl Is Nothing OrElse ctl.Width <= 0 OrElse ctl.Height <= 0 Then Continue For
                If Not CBool(CObj(ctl).IsPrint) Then Continue For
                DrawField(g, ctl, ctl.Left - xx, ctl.Top - yy)
            Next
            ' Lines and boxes are drawn after the fields, so they sit on top of them.
            BillDraw.PaintShapes(g, _drawDt, xx, yy, True)
            ' When CheckSoftDog returns False, 55-point text is drawn centred over the template
            ' area.
            If CheckSoftDog() = False Then
                Dim sf As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
                g.DrawString("本软件未授权", New Font("宋体", 55), Brushes.Black, New Rectangle(-xx, -yy, backWidth, backHeight), sf)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45003", "生成打印/预览页面出错。", "")
        End Try
    End Sub
    ''' <summary>
    ''' 一个字段画在 (x, y)：金额格子按控件自己的画法，其余画出它显示的文字（各标签）和图片。
    ''' </summary>
    Private Sub DrawField(ByVal g As Graphics, ByVal c As Control, ByVal x As Integer, ByVal y As Integer)
        ' Currency and split grids are copied with DrawToBitmap. The control's back colour is made
        ' transparent so the page background shows through.
        If TypeOf c Is AcctCuy OrElse TypeOf c Is AcctSplit Then
            Using bmp As New Bitmap(c.Width, c.Height)
                c.DrawToBitmap(bmp, New Rectangle(0, 0, c.Width, c.Height))
                bmp.MakeTransparent(c.BackColor)
                g.DrawImage(bmp, x, y)
            End Using
            Exit Sub
        End If
        If c.BackgroundImage IsNot Nothing Then g.DrawImage(c.BackgroundImage, New Rectangle(x, y, c.Width, c.Height))
        If TypeOf c Is Label AndAlso c.Text <> "" Then
            Dim a As ContentAlignment = CType(c, Label).TextAlign
            Dim sf As New StringFormat With {.LineAlignment = StringAlignment.Center}
            ' Center and right alignments map to Center and Far, and left stays Near. Vertical
            ' alignment is always centred, whatever Top or Bottom setting the label has.
            If a = ContentAlignment.TopCenter Or a = ContentAlignment.MiddleCenter Or a = ContentAlignment.BottomCenter Then sf.Alignment = StringAlignment.Center
            If a = ContentAlignment.TopRight Or a = ContentAlignment.MiddleRight Or a = ContentAlignment.BottomRight Then sf.Alignment = StringAlignment.Far
            g.DrawString(c.Text, c.Font, New SolidBrush(c.ForeColor), New RectangleF(x, y, c.Width, c.Height), sf)
        End If
        ' Visible children are drawn recursively. Offsets add up, so each child lands at its
        ' parent's x, y plus its own Left and Top.
        For Each ch As Control In c.Controls
            If ch.Visible Then DrawField(g, ch, x + ch.Left, y + ch.Top)
        Next
    End Sub
#End Region

End Class
