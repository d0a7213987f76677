' Pushes values into the controls hosted on the form's drawDesigner and prepares the form's
' per-control state when the designer loads. setData finds controls by designer item kind and
' FName and writes a value in a kind-specific way. RelateDataBridge and _relate first map a field
' name through _databridge or mdtRelate rows, then call setData with the mapped name. On load,
' LoadCommon runs a fixed sequence: ActionExpr numbers each control within its kind through Tag
' and fills the tAct* arrays, and AutoLoadListBox then uses those Tag numbers to index
' tActDropDown while it copies dropdown values looked up from _frmEdit's designer. The list box
' handlers share F7ListBoxs, keyed by _ControlGid or a dropdown's GID, and DealExpression resolves
' a control name by following FExpression links.
Imports CommonClass.ModCommon
Imports System.ComponentModel
Imports EvnoVan.Fun
Imports EvnoVan.NControls

Partial Public Class FrmRelate
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 绑定数据
    ''' </summary>
    ''' <param name="_name"></param>
    ''' <param name="_value"></param>
    ''' <remarks></remarks>
    Private Sub setData(ByVal _name As String, ByVal _value As String)
        Dim i As Integer
        Dim ctl As Control
        Dim ctlDate As Dates
        Dim ctlStr() As String
        Dim ctlDrop As myDropDown
        Dim ctlEdit As mEdits
        Dim ctlCuy As AcctCuy
        Dim ctlSplit As AcctSplit
        ' The loop visits every designer item rather than stopping at the first match, so several
        ' controls sharing one FName all receive the value. The Try sits inside the loop, so a
        ' failing cast or property write on one item is logged and the remaining items are still
        ' processed.
        For i = 0 To drawDesigner.Items.Count - 1
            ctl = drawDesigner.Items(i).selectControls
            Try
                Select Case drawDesigner.Items(i).Name
                    Case "Date"
                        ctlDate = ctl
                        With ctlDate
                            If .FName = _name Then
                                ' The value is read as year-month-day separated by "-", so
                                ' "10-2-7" sets year 10, month 2, day 7. A value with fewer than
                                ' three parts leaves the date control unchanged.
                                ctlStr = _value.Split("-"c)
                                If ctlStr.Length > 2 Then
                                    .year = ctlStr(0)
                                    .month = ctlStr(1)
                                    .day = ctlStr(2)
                                    ' For the eight listed formats, dateformat is assigned back
                                    ' its own current value after year, month and day change. Any
                                    ' other format is not reassigned.
                                    Select Case .dateformat
                                        Case Dates.fmode.bigyyyymmdd
                                            .dateformat = Dates.fmode.bigyyyymmdd
                                        Case Dates.fmode.bigyyyymd
                                            .dateformat = Dates.fmode.bigyyyymd
                                        Case Dates.fmode.yyyymmdd
                                            .dateformat = Dates.fmode.yyyymmdd
                                        Case Dates.fmode.yyyymdd
                                            .dateformat = Dates.fmode.yyyymdd
                                        Case Dates.fmode.bigsimpleyyyymmdd
                                            .dateformat = Dates.fmode.bigsimpleyyyymmdd
                                        Case Dates.fmode.bigsimpleyyyymd
                                            .dateformat = Dates.fmode.bigsimpleyyyymd
                                        Case Dates.fmode.yymmdd
                                            .dateformat = Dates.fmode.yymmdd
                                        Case Dates.fmode.yymd
                                            .dateformat = Dates.fmode.yymd
                                    End Select
                                    ' "0-0-0" marks an empty date: the zero parts are still
                                    ' written, but the three display labels are blanked.
                                    If _value = "0-0-0" Then
                                        .lblShowYear.Text = ""
                                        .lblShowMonth.Text = ""
                                        .lblShowDay.Text = ""
                                    End If
                                End If
                            End If
                        End With
                    ' The editable text and the hidden label both receive the raw value, so they
                    ' match afterwards.
                    Case "DropDown"
                        ctlDrop = ctl
                        With ctlDrop
                            If .FName = _name Then
                                .txtContext.Text = _value
                                .lblHideShow.Text = _value
                            End If
                        End With
                    ' The formatting steps run only when the text box ends up non-blank. The
                    ' postfix is appended to the hidden label only when getPostfix is non-empty.
                    Case "Edit"
                        ctlEdit = ctl
                        With ctlEdit
                            If .FName = _name Then
                                .context = _value
                                If .rbMyTextBox.Text.Trim <> "" Then
                                    .gChanges()
                                    .choosePre()
                                    If .getPostfix <> "" Then .lblmyHideLabel.Text += .getPostfix
                                End If
                            End If
                            ' This call sits outside the FName test, so it runs on every Edit
                            ' control on each call to setData, not only on the matching one.
                            .getMyTextBoxEvents()
                        End With
                    ' Currency and Split controls take the value in the same two steps: first
                    ' CuyValue is set, then FormatString is applied to the same string.
                    Case "Currency"
                        ctlCuy = ctl
                        With ctlCuy
                            If .FName = _name Then
                                ctlCuy.CuyValue = _value
                                .FormatString(_value)
                            End If
                        End With
                    Case "Split"
                        ctlSplit = ctl
                        With ctlSplit
                            If .FName = _name Then
                                ctlSplit.CuyValue = _value
                                .FormatString(_value)
                            End If
                        End With
                End Select
            Catch ex As Exception
                ' Errors are logged only. The caller is not told that a control failed to take the
                ' value.
                WriteErrorLogs(ex.ToString)
            End Try
        Next
    End Sub
    ''' <summary>
    ''' 数据联动，表关系
    ''' </summary>
    ''' <param name="_name"></param>
    ''' <param name="_value"></param>
    ''' <remarks></remarks>
    Private Sub RelateDataBridge(ByVal _name As String, ByVal _value As String)
        Try
            If _databridge Is Nothing Then Exit Sub
            ' _name is placed in single quotes inside a DataTable filter expression. Each
            ' _databridge row whose FOuterFieldName equals _name sends the same value to its
            ' FInnerFieldName, so one outer field can drive several inner controls. If no row
            ' matches, nothing is set.
            Dim Rows() As DataRow = _databridge.Select("FOuterFieldName='" & _name & "'")
            Dim _Fieldname As String = ""
            Dim i As Integer
            For i = 0 To Rows.Length - 1
                _Fieldname = Nes(Rows(i)("FInnerFieldName"))
                setData(_Fieldname, _value)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 加载关联的数据
    ''' </summary>
    ''' <param name="_name"></param>
    ''' <param name="_value"></param>
    ''' <remarks></remarks>
    Private Sub _relate(ByVal _name As String, ByVal _value As String)
        Try

            If mdtRelate Is Nothing Then Exit Sub
            ' This is the reverse lookup of RelateDataBridge. mdtRelate is searched by
            ' FInnerFieldName, and only the first match's FOuterFieldName is used.
            Dim row() As DataRow = mdtRelate.Select("FInnerFieldName='" & _name & "'")
            Dim _fieldname As String = ""
            If row.Length > 0 Then _fieldname = Nes(row(0)("FOuterFieldName"))
            ' setData runs even when no row matched. In that case _fieldname is still "", so only
            ' controls whose FName is empty would be updated.
            setData(_fieldname, _value)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try

    End Sub
    Private Sub drawDesigner_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles drawDesigner.Load
        Try
            ' The wait cursor covers the whole load sequence. The cursor is reset to the default
            ' on both the success path and the error path.
            Me.Cursor = Cursors.WaitCursor
            ' F7ListBoxs is cleared before anything is loaded, so list boxes registered by an
            ' earlier load do not stay under their old keys.
            F7ListBoxs.Clear()
            LoadCommon()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            CommonClass.ModCommon.MsgShow(ex, "45011", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' The order matters. ActionExpr must run before AutoLoadListBox, because AutoLoadListBox
    ''' indexes tActDropDown with the Tag numbers that ActionExpr assigns and sizes.
    ''' </summary>
    Private Sub LoadCommon()
        LoadmfileDt()
        getMainKeyDt()
        LoadControls()
        ActionExpr()
        LoadRelateData()
        LoadDataBridge()
        AutoLoadListBox()
    End Sub

    ''' <summary>
    ''' 加载关联的下拉框数据，自动加载功能
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub AutoLoadListBox()
        Dim ds As DataSet
        Dim dt As DataTable
        Dim gID As Integer
        Dim tableBase As Integer
        Dim i As Integer
        Dim li, j As Integer
        Dim ctl As Control
        Dim keytext As String
        Dim ItemName As String
        Dim tableBases As String
        Dim FieldsBases As String
        Dim ctlDrop As myDropDown
        Dim loadClass As Integer
        Dim ctldopTrigger As myDropDown
        Try
            ' The source values come from the dropdowns on _frmEdit's designer. Without that form,
            ' no automatic loading happens.
            If _frmEdit Is Nothing Then Exit Sub
            keytext = ""
            tableBases = ""
            FieldsBases = ""
            ItemName = ""
            For li = 0 To _frmEdit.drawDesigner.Items.Count - 1
                ctl = _frmEdit.drawDesigner.Items(li).selectControls
                Select Case _frmEdit.drawDesigner.Items(li).Name
                    Case "DropDown"
                        ctlDrop = ctl
                        ' A source dropdown with blank text is skipped. Its txtContext.Tag,
                        ' converted by vNes, becomes gID, and a gID of 0 means the query below
                        ' does not filter on ID.
                        keytext = ctlDrop.txtContext.Text.Trim
                        gID = vNes(ctlDrop.txtContext.Tag)
                        If keytext = "" Then Continue For
                        ' For each DropDown on this form, getTables and getFileds turn its
                        ' FBaseClass and FBaseItem into a table name and key field. The dropdown
                        ' is skipped when the table is blank or the field comes back as "*".
                        For j = 0 To drawDesigner.Items.Count - 1
                            If drawDesigner.Items(j).Name = "DropDown" Then
                                ctldopTrigger = drawDesigner.Items(j).selectControls
                                loadClass = ctldopTrigger.FBaseClass
                                tableBase = ctldopTrigger.FBaseItem
                                ItemName = ""
                                tableBases = getTables(loadClass)
                                FieldsBases = getFileds(loadClass, tableBase, True)
                                If tableBases <> "" And FieldsBases <> "*" Then
                                    If gID = 0 Then
                                        ' This selects the base-table rows whose key field equals
                                        ' the source dropdown's text. The keytext passes through
                                        ' CheckSQL before it is concatenated into the statement.
                                        ds = SelectRecord("Select * From " & tableBases & " Where " & FieldsBases & "='" & CheckSQL(keytext) & "'", Nothing, True)
                                    Else
                                        ' When the source dropdown carries a nonzero gID, the row
                                        ' must also have that ID.
                                        ds = SelectRecord("Select * From " & tableBases & " Where ID=" & gID & " And  " & FieldsBases & "='" & CheckSQL(keytext) & "'", Nothing, True)
                                    End If
                                    ' A Nothing result ends only the inner j loop, so the next
                                    ' source dropdown on _frmEdit is still tried.
                                    If ds Is Nothing Then Exit For
                                    dt = ds.Tables(0)
                                    ' Every dropdown on this form with the same FBaseClass is
                                    ' filled from the first returned row. Each one reads the
                                    ' column named by its own FBaseItem. For example, two
                                    ' dropdowns of class 3 pointing at different fields are both
                                    ' filled from one query. If the query returns no rows, nothing
                                    ' changes.
                                    For i = 0 To drawDesigner.Items.Count - 1
                                        If drawDesigner.Items(i).Name = "DropDown" Then
                                            ctldopTrigger = drawDesigner.Items(i).selectControls
                                            If ctldopTrigger.FBaseClass = loadClass Then
                                                ItemName = getFileds(ctldopTrigger.FBaseClass, ctldopTrigger.FBaseItem, True)
                                                If dt.Rows.Count > 0 Then
                                                    With ctldopTrigger
                                                        .lblHideShow.Text = Nes(dt.Rows(0)(ItemName))
                                                        .txtContext.Text = .lblHideShow.Text
                                                        ' The tActDropDown slot is chosen by the dropdown's
                                                        ' Tag, which ActionExpr set to that control's
                                                        ' position among the DropDowns. This keeps the
                                                        ' expression table in step with the displayed text.
                                                        tActDropDown(.Tag).Value = .lblHideShow.Text.Trim
                                                    End With
                                                End If
                                            End If
                                        End If
                                    Next
                                End If
                            End If
                        Next
                End Select
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 表达式替换
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ActionExpr()
        Try
            ' With no designer items, the tAct* arrays keep whatever they held before.
            If drawDesigner.Items.Count <= 0 Then Exit Sub
            Dim i As Integer
            ' Each control kind has two counters that start at -1: _0, _1, _4, _6, _3 and _10
            ' count in the first pass, and _2, _5, _7, _8, _9 and _11 count in the second.
            ' Starting at -1 makes the first control of a kind index 0.
            Dim _0 As Integer = -1
            Dim _1 As Integer = -1
            Dim _2 As Integer = -1

            Dim _3 As Integer = -1
            Dim _4 As Integer = -1
            Dim _5 As Integer = -1
            Dim _6 As Integer = -1
            Dim _7 As Integer = -1
            Dim _8 As Integer = -1
            Dim _9 As Integer = -1
            Dim _10 As Integer = -1
            Dim _11 As Integer = -1
            ' First pass: each control's Tag becomes its zero-based position among items of the
            ' same kind. For example, items Edit, DropDown, Edit get Tags 0, 0, 1.
            For i = 0 To drawDesigner.Items.Count - 1
                Select Case drawDesigner.Items(i).Name
                    Case "DropDown"
                        If _0 = -1 Then
                            _0 = 0
                        Else
                            _0 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _0
                    Case "Edit"
                        If _1 = -1 Then
                            _1 = 0
                        Else
                            _1 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _1
                    Case "Currency"
                        If _4 = -1 Then
                            _4 = 0
                        Else
                            _4 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _4
                    Case "Split"
                        If _6 = -1 Then
                            _6 = 0
                        Else
                            _6 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _6

                    Case "QRCode"
                        If _3 = -1 Then
                            _3 = 0
                        Else
                            _3 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _3
                    Case "Date"
                        If _10 = -1 Then
                            _10 = 0
                        Else
                            _10 += 1
                        End If
                        drawDesigner.Items(i).selectControls.Tag = _10
                End Select
            Next
            ' Each array is re-dimensioned to its last index, and ReDim without Preserve drops
            ' earlier contents. A kind with no controls leaves its counter at -1, and ReDim to -1
            ' gives a zero-length array.
            ReDim tActDropDown(_0)
            ReDim tActEdit(_1)
            ReDim tActCurrency(_4)
            ReDim tActSplit(_6)
            ReDim tActQRCode(_3)
            ReDim tActDate(_10)

            ' Second pass: this loop walks the items in the same order with fresh counters, so
            ' slot k of each array belongs to the control whose Tag is k. Each slot stores the
            ' control's FName and its current value.
            For i = 0 To drawDesigner.Items.Count - 1
                Select Case drawDesigner.Items(i).Name
                    Case "DropDown"
                        Dim ctl As myDropDown
                        If _2 = -1 Then
                            _2 = 0
                        Else
                            _2 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        tActDropDown(_2).Name = ctl.FName
                        tActDropDown(_2).Value = ctl.lblHideShow.Text
                    Case "Edit"
                        Dim ctl As mEdits
                        If _5 = -1 Then
                            _5 = 0
                        Else
                            _5 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        tActEdit(_5).Name = ctl.FName
                        tActEdit(_5).Value = ctl.rbMyTextBox.Text
                    Case "Currency"
                        Dim ctl As AcctCuy
                        If _7 = -1 Then
                            _7 = 0
                        Else
                            _7 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        tActCurrency(_7).Name = ctl.FName
                        tActCurrency(_7).Value = ctl.CuyValue
                    Case "Split"
                        Dim ctl As AcctSplit
                        If _8 = -1 Then
                            _8 = 0
                        Else
                            _8 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        tActSplit(_8).Name = ctl.FName
                        tActSplit(_8).Value = ctl.CuyValue
                    Case "QRCode"
                        Dim ctl As QRCode
                        If _9 = -1 Then
                            _9 = 0
                        Else
                            _9 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        ' QRCode slots are keyed by FExpression instead of FName and start with an
                        ' empty value.
                        tActQRCode(_9).Name = ctl.FExpression
                        tActQRCode(_9).Value = ""
                    Case "Date"
                        Dim ctl As Dates
                        If _11 = -1 Then
                            _11 = 0
                        Else
                            _11 += 1
                        End If
                        ctl = drawDesigner.Items(i).selectControls
                        tActDate(_11).Name = ctl.FName
                        ' The date value is written as year-month-day, for example "10-2-7". This
                        ' is the same shape that setData splits apart.
                        tActDate(_11).Value = ctl.year & "-" & ctl.month & "-" & ctl.day
                End Select
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "45009", "", "")
        End Try
    End Sub
    Private Sub aMonCalVisible(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Any error in the lines below is ignored and execution continues, so the month calendar
        ' is hidden even if the list box lookup fails.
        On Error Resume Next
        drawDesigner.Items.UnSelectAll()
        mcMonth.Visible = False

        ' The list box hidden here is the one registered under _ControlGid, the control currently
        ' being edited.
        Dim QlistBox As UListBox = F7ListBoxs(_ControlGid)
        QlistBox.Visible = False
    End Sub
    Private Sub aShowListBoxs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim QlistBox As UListBox = F7ListBoxs(_ControlGid)
            ' An already visible list box is left as it is. A hidden one is sized to lstWidth wide
            ' and 60 high before it is shown.
            If QlistBox.Visible = False Then
                QlistBox.BorderStyle = BorderStyle.FixedSingle
                QlistBox.TabStop = False
                QlistBox.Width = lstWidth
                QlistBox.Height = 60
                ' The box opens below the control unless it would pass the designer's bottom edge,
                ' in which case it opens above. For example, with lstTop 200, lstHeight 20 and a
                ' designer 260 high, 200+20+60=280 > 260, so the box is placed at y 140.
                If lstTop + lstHeight + QlistBox.Height > drawDesigner.Height Then
                    QlistBox.Location = New Point(lstLeft, lstTop - QlistBox.Height)
                Else
                    QlistBox.Location = New Point(lstLeft, lstTop + lstHeight)
                End If
                QlistBox.Visible = True
                QlistBox.Focus()
                QlistBox.BringToFront()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Private Sub ListBoxChoose(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ' The first entry is selected and passed to listBoxClick, as if the user had clicked
            ' it.
            Dim QlistBox As UListBox = F7ListBoxs(_ControlGid)
            QlistBox.Select()
            QlistBox.Focus()
            QlistBox.SelectedIndex = 0
            listBoxClick(QlistBox)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub aShowLike(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs IsShowAll(False), which filters each dropdown's list by its current text.
        IsShowAll(False)
    End Sub
    Private Sub aShowAll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Runs IsShowAll(True), which shows every entry in each dropdown's list.
        IsShowAll(True)
    End Sub
    ''' <summary>
    ''' 全部显示 SHIFT+空格
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub IsShowAll(ByVal _all As Boolean)
        Try
            Dim ctls As Control
            Dim ctlDrop As myDropDown
            Dim i As Integer
            ' Each DropDown's list box is found in F7ListBoxs by the dropdown's GID. An empty
            ' filter lists all entries, while the non-all case filters by the trimmed text.
            For i = 0 To drawDesigner.Items.Count - 1
                ctls = drawDesigner.Items(i).selectControls
                Select Case drawDesigner.Items(i).Name
                    Case "DropDown"
                        ctlDrop = ctls
                        If _all Then
                            aLikeListBoxs(ctlDrop, F7ListBoxs(ctlDrop.GID), "", "", "")
                        Else
                            aLikeListBoxs(ctlDrop, F7ListBoxs(ctlDrop.GID), ctlDrop.txtContext.Text.Trim, "", "")
                        End If
                        ' Only dropdowns with an FExpression have their hidden label replaced by
                        ' the ReturnExpr result. The others keep their label.
                        If ctlDrop.FExpression = "" Then Continue For
                        ctlDrop.lblHideShow.Text = ReturnExpr(ctlDrop.FExpression, False)

                End Select
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "45010", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' 处理表达式
    ''' </summary>
    ''' <param name="_Exp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function DealExpression(ByVal _Exp As String) As String
        ' DealExpression resolves a name by finding the first Edit, DropDown, Split, Currency or
        ' QRCode control whose FName equals _Exp. If that control has no FExpression, the name
        ' itself is returned; otherwise the function recurses on the FExpression. For example, if
        ' Edit A has FExpression "B" and B has none, DealExpression("A") returns "B". Date
        ' controls are not consulted.
        Dim str As String
        Dim ctl As Control
        Dim gCtlBase As AcctCuy
        Dim gCtlDrop As myDropDown
        Dim gCtledit As mEdits
        Dim gQRCode As QRCode
        Dim gCtlSplit As AcctSplit
        Dim li As Integer
        Dim ItemName As String
        Try
            ItemName = ""
            For li = 0 To drawDesigner.Items.Count - 1
                ctl = drawDesigner.Items(li).selectControls
                Select Case drawDesigner.Items(li).Name
                    Case "Edit"
                        gCtledit = ctl
                        ItemName = gCtledit.FName
                        If _Exp = ItemName Then
                            If gCtledit.FExpression = "" Then
                                str = ItemName
                            Else
                                str = DealExpression(gCtledit.FExpression)

                            End If
                            Return str
                        End If
                    Case "DropDown"
                        gCtlDrop = ctl
                        ItemName = gCtlDrop.FName
                        If _Exp = ItemName Then

                            If gCtlDrop.FExpression = "" Then
                                str = ItemName
                            Else
                                str = DealExpression(gCtlDrop.FExpression)
                            End If
                            Return str
                        End If
                    Case "Split"
                        gCtlSplit = ctl
                        ItemName = gCtlSplit.FName
                        If _Exp = ItemName Then

                            If gCtlSplit.FExpression = "" Then
                                str = ItemName
                            Else
                                str = DealExpression(gCtlSplit.FExpression)
                            End If
                            Return str
                        End If
                    Case "Currency"
                        gCtlBase = ctl
                        ItemName = gCtlBase.FName
                        If _Exp = ItemName Then
                            If gCtlBase.FExpression = "" Then
                                str = ItemName
                            Else
                                str = DealExpression(gCtlBase.FExpression)
                            End If

                            Return str
                        End If
                    Case "QRCode"
                        gQRCode = ctl
                        ItemName = gQRCode.FName
                        If _Exp = ItemName Then
                            If gQRCode.FExpression = "" Then
                                str = ItemName
                            Else
                                str = DealExpression(gQRCode.FExpression)
                            End If
                            Return str
                        End If
                End Select
            Next
            ' A name that matches no control is returned unchanged. An exception returns an empty
            ' string instead.
            str = _Exp

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            str = ""
        End Try
        Return str
    End Function

End Class
