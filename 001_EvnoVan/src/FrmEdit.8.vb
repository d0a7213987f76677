Imports CommonClass
Imports CommonClass.ModCommon
Imports EvnoVan.NControls
Imports System.Drawing.Printing

''' <summary>
''' 单据编辑窗体：构造、属性、加载、单据导航读写、表达式与下拉列表、打印。
''' </summary>
Partial Public Class FrmEdit

#Region "构造与属性"
    ''' <param name="_InfoID">要打开的单据ID，0为新开单</param>
    ''' <param name="_BillID">模板ID，空时用当前模板</param>
    ''' <param name="_IsEdit">是否修改已有单据</param>
    ''' <param name="_BillName">模板名称</param>
    ''' <param name="_BillNumber">票据号码</param>
    ''' <param name="_fDemand">打开它的查询窗体</param>
    ''' <param name="_SelectID">查询窗体中选中的行</param>
    ''' <param name="_GetUser">领用人</param>
    ''' <param name="_Status">单据状态（已开单/已打印/已作废）</param>
    Public Sub New(ByVal _InfoID As Integer, ByVal _BillID As String, ByVal _IsEdit As Boolean, ByVal _BillName As String, ByVal _BillNumber As String,
                   ByVal _fDemand As frmDemand, ByVal _SelectID As Integer, ByVal _GetUser As String, ByVal _Status As String)
        InitializeComponent()
        ' InfoID and ifoID both start from the requested bill ID; the load path and the toolbar
        ' later reset them separately, so changes to one must be checked against the other.
        Me.Icon = GetIcon()
        InfoID = _InfoID
        ifoID = _InfoID
        BillID = _BillID
        _iEdit = _IsEdit
        _NoteName = _BillName
        _BillNum = _BillNumber
        _frmDemand = _fDemand
        bselectID = _SelectID
        _BillNumUser = _GetUser
        sStatus = _Status
        ' 与查询窗体的规则相同：未开单或已开单的单据可以保存后打印。
        mIsFrmEdit = (_Status = "" Or _Status = "已开单")
        ' The hidden text box holds the password field's real text, and LoadData fills it from the
        ' saved value; NewBillClick clears it for a blank bill.
        _txtpwdBox = New TextBox
        _Mainkey = New ArrayList
        ' One list box per drop-down field is kept here, keyed by the field's GID, so handlers can
        ' find the open list through _ControlGid.
        F7ListBoxs = New ControlArray(ControlTypeEnum.UListBox)
        ' Printing uses mPrintDoc in tsPrint_Click; the preview document is created alongside it.
        mPrintDoc = New PrintDocument
        mPreViewDoc = New PrintDocument
    End Sub

    Public Property FilePath() As String
        Get
            Return _FilePath
        End Get
        Set(ByVal value As String)
            _FilePath = value
        End Set
    End Property

    Public Property NoteName() As String
        Get
            Return _NoteName
        End Get
        Set(ByVal value As String)
            _NoteName = value
        End Set
    End Property

    ''' <summary>单据已作废</summary>
    Public Property BCancel() As Boolean
        Get
            Return _BCancel
        End Get
        Set(ByVal value As Boolean)
            _BCancel = value
        End Set
    End Property

    ''' <summary>打印前是否先保存单据</summary>
    Public Property FIsFrmEdit() As Boolean
        Get
            Return mIsFrmEdit
        End Get
        Set(ByVal value As Boolean)
            mIsFrmEdit = value
        End Set
    End Property

    ''' <summary>窗体大小按模板大小固定</summary>
    Public Property FBorderStyle() As Boolean
        Get
            Return _BorderStyle
        End Get
        Set(ByVal value As Boolean)
            _BorderStyle = value
        End Set
    End Property

    ''' <summary>修改已有单据</summary>
    Public Property iEdit() As Boolean
        Get
            Return _iEdit
        End Get
        Set(ByVal value As Boolean)
            _iEdit = value
        End Set
    End Property

    Public Property _lstLeft() As Integer
        Get
            Return lstLeft
        End Get
        Set(ByVal value As Integer)
            lstLeft = value
        End Set
    End Property
    Public Property _lstTop() As Integer
        Get
            Return lstTop
        End Get
        Set(ByVal value As Integer)
            lstTop = value
        End Set
    End Property
    Public Property _lstWidth() As Integer
        Get
            Return lstWidth
        End Get
        Set(ByVal value As Integer)
            lstWidth = value
        End Set
    End Property
    Public Property _lstHeight() As Integer
        Get
            Return lstHeight
        End Get
        Set(ByVal value As Integer)
            lstHeight = value
        End Set
    End Property
    ''' <summary>当前下拉控件的GID，也是它的列表框在F7ListBoxs中的名字</summary>
    Public Property _ControlGid() As String
        Get
            Return _Gid
        End Get
        Set(ByVal value As String)
            _Gid = value
        End Set
    End Property
#End Region

#Region "加载"
    Private Sub FrmEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Only the exact text "True" switches the option on; any other stored value, or a
            ' missing entry, leaves it off.
            IsUpdateToBase = (ReadIni("UpdateToBase", "False") = "True")
            tsBillToBase.Checked = IsUpdateToBase
            dpt = getDtPayPwd()
            ' Controls and expression arrays must exist before LoadData runs, because LoadData
            ' looks up each saved row by a control's GID and writes into the tAct arrays by Tag
            ' index.
            LoadCommon()
            ' A bill built from a journal entry is opened by ID if one was already produced for
            ' that entry; otherwise the journal's data is written into the blank template and
            ' InfoID stays as it was.
            If mIsJournalBuild Then
                ' 日记账已生成过单据时打开那张单据，否则按日记账数据填写新单据。
                Dim jInfo As Integer = JournalGetReturnInfoID(mJournalID)
                If jInfo > 0 Then
                    InfoID = jInfo
                    ifoID = jInfo
                Else
                    getJournalData(mJournalID, mJournalType, mJournalNoteGuid)
                End If
            End If
            ' An InfoID of zero means a blank bill, so nothing is read from the database.
            If InfoID > 0 Then LoadData(InfoID)
            If plShowManager.Visible Then
                ' 票据管理：未开出的号码可以改选号码和领用人，开出后只能修改内容。
                lblShowStatus.Text = sStatus
                cbxBillNum.Enabled = (sStatus = "")
                cbxGetUser.Enabled = cbxBillNum.Enabled
            End If
            ' The Relate button appears only when the query returns at least one related template;
            ' on a failed query _rdt is Nothing and the button stays hidden.
            getFNoteRelate()
            tsRelate.Visible = (_rdt IsNot Nothing AndAlso _rdt.Rows.Count > 0)
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "45011", "", "")
        End Try
    End Sub

    Private Sub LoadCommon()
        ' The order matters: LoadControls builds the field controls, ActionExpr then numbers them
        ' and sizes the name/value arrays, and sSum can only evaluate expressions once those
        ' arrays exist.
        LoadmfileDt()
        getMainKeyDt()
        LoadControls()
        ActionExpr()
        sSum()
    End Sub

    ''' <summary>
    ''' 按控件种类给每个控件编号（存入Tag），并按编号建立Fun中的名称/值数组。
    ''' </summary>
    Private Sub ActionExpr()
        Try
            ' Each control kind gets its own counter, so Tag is an index within that kind only;
            ' for example the third Edit and the third Date on the template both get Tag 2.
            Dim n As New Dictionary(Of String, Integer)
            For Each k As String In New String() {"DropDown", "Edit", "Currency", "Split", "QRCode", "Date"}
                n(k) = 0
            Next
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                Dim k As String = drawDesigner.Items(i).Name
                If n.ContainsKey(k) Then
                    drawDesigner.Items(i).selectControls.Tag = n(k)
                    n(k) += 1
                End If
            Next
            ' With no control of a kind the count is 0 and ReDim to -1 yields an empty array, so
            ' later loops over it simply do nothing.
            ReDim tActDropDown(n("DropDown") - 1)
            ReDim tActEdit(n("Edit") - 1)
            ReDim tActCurrency(n("Currency") - 1)
            ReDim tActSplit(n("Split") - 1)
            ReDim tActQRCode(n("QRCode") - 1)
            ReDim tActDate(n("Date") - 1)
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                ' Tag was set in the first pass, so it is the slot in the matching array for this
                ' control.
                Dim ctl As Control = drawDesigner.Items(i).selectControls
                Select Case drawDesigner.Items(i).Name
                    Case "DropDown"
                        tActDropDown(ctl.Tag).Name = CType(ctl, myDropDown).FName
                        tActDropDown(ctl.Tag).Value = CType(ctl, myDropDown).lblHideShow.Text
                    Case "Edit"
                        tActEdit(ctl.Tag).Name = CType(ctl, mEdits).FName
                        tActEdit(ctl.Tag).Value = CType(ctl, mEdits).rbMyTextBox.Text
                    Case "Currency"
                        tActCurrency(ctl.Tag).Name = CType(ctl, AcctCuy).FName
                        tActCurrency(ctl.Tag).Value = CType(ctl, AcctCuy).gIntVal
                    Case "Split"
                        tActSplit(ctl.Tag).Name = CType(ctl, AcctSplit).FName
                        tActSplit(ctl.Tag).Value = CType(ctl, AcctSplit).gIntVal
                    Case "QRCode"
                        ' A QR code stores its expression text in the Name slot and always starts
                        ' with an empty value.
                        tActQRCode(ctl.Tag).Name = CType(ctl, QRCode).FExpression
                        tActQRCode(ctl.Tag).Value = ""
                    Case "Date"
                        With CType(ctl, Dates)
                            tActDate(ctl.Tag).Name = .FName
                            ' Dates are kept as unpadded year-month-day text joined by hyphens,
                            ' the same form LoadData and SetDate write, so expressions see one
                            ' consistent format.
                            tActDate(ctl.Tag).Value = .year & "-" & .month & "-" & .day
                        End With
                End Select
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45009", "", "")
        End Try
    End Sub

    ''' <summary>读出一张已保存的单据，把各字段的值填入控件。</summary>
    Public Sub LoadData(ByVal _InfoID As Integer)
        Try
            ' One row per field is expected, matched to a control by the control's GID in FGuid.
            Dim dt As DataTable = SelectParams("Select FGuid,FContext,FIntContext,TypeName From S_Data Where FNoteID=? And InfoID=?", ConnType.DATA, False, NoteID, _InfoID)
            ' A failed query leaves InfoID unchanged and the controls untouched.
            If dt Is Nothing Then Exit Sub
            InfoID = _InfoID
            ifoID = _InfoID
            Dim value As String
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                Dim ctl As Object = drawDesigner.Items(i).selectControls
                ' Quotes in the GID are doubled so the DataTable filter text stays valid; a
                ' control with no saved row keeps its template value.
                Dim rows() As DataRow = dt.Select("FGuid='" & Replace(Nes(ctl.GID), "'", "''") & "'")
                If rows.Length = 0 Then Continue For
                value = Nes(rows(0)("FContext"))
                Select Case drawDesigner.Items(i).Name
                    Case "Date"
                        Dim d As Dates = ctl
                        ' Fewer than three hyphen-separated parts is treated as no date at all:
                        ' year, month and day become 0 and the labels are blanked.
                        Dim arr() As String = value.Split("-"c)
                        If arr.Length >= 3 Then
                            d.year = Val(arr(0)) : d.month = Val(arr(1)) : d.day = Val(arr(2))
                        Else
                            d.year = 0 : d.month = 0 : d.day = 0
                        End If
                        ' Assigning the format to itself re-runs its setter so the display is
                        ' rebuilt from the year, month and day just set.
                        d.dateformat = d.dateformat
                        If d.year = 0 Then
                            d.lblShowYear.Text = "" : d.lblShowMonth.Text = "" : d.lblShowDay.Text = ""
                        End If
                        tActDate(d.Tag).Value = d.year & "-" & d.month & "-" & d.day
                    Case "DropDown"
                        Dim dd As myDropDown = ctl
                        dd.txtContext.Text = value
                        dd.lblHideShow.Text = value
                        ' sLeave is called after setting the text so the drop-down finishes its
                        ' own handling, just as when the user leaves the field.
                        dd.sLeave()
                    Case "Edit"
                        Dim ed As mEdits = ctl
                        ed.context = value
                        ed.lblmyHideLabel.Text = value
                        ' Prefix and postfix formatting is only applied to non-blank text, so an
                        ' empty field stays empty instead of showing a lone postfix.
                        If value.Trim <> "" Then
                            ed.gChanges()
                            ed.choosePre()
                            If ed.getPostfix <> "" Then ed.lblmyHideLabel.Text &= ed.getPostfix
                        End If
                        ' The expression array gets the raw context without the postfix, so
                        ' expressions see the plain value.
                        tActEdit(ed.Tag).Value = ed.context
                    Case "Currency"
                        ' Currency fields are restored from the numeric column, not from FContext.
                        CType(ctl, AcctCuy).FormatString(Nes(rows(0)("FIntContext")))
                    Case "Split"
                        ' 金额存在 FIntContext；自定义格子的文字存在 FContext。
                        If vNes(rows(0)("FIntContext")) <> 0 Then value = Nes(rows(0)("FIntContext"))
                        CType(ctl, AcctSplit).FormatString(value)
                    Case "Check"
                        ' Only the exact text "0" clears the check; any other value, including an
                        ' empty one, shows it checked.
                        CType(ctl, myCheck).signStyle = (value <> "0")
                    Case "Label"
                        CType(ctl, mLabels).LabText = value
                    Case "PassWord"
                        CType(ctl, mLabels).LabText = value
                        _txtpwdBox.Text = value
                    Case "QRCode"
                        CType(ctl, QRCode).context = value
                        CType(ctl, QRCode).getQRCodeImage()
                End Select
            Next
            Dim bm As DataTable = SelectParams("Select * From S_BillManager Where FNoteID=? And InfoID=?", ConnType.DATA, False, NoteID, _InfoID)
            ' Without a bill-manager row the status keeps whatever the constructor set.
            If bm IsNot Nothing AndAlso bm.Rows.Count > 0 Then
                BuyBillTime = Nes(bm.Rows(0)("FDate"))
                ' State 0 means issued, 1 printed and 2 voided; any other value, including the
                ' negative values loadBillNum treats as unused, maps to an empty status.
                Select Case vNes(bm.Rows(0)("BillState"))
                    Case 0
                        sStatus = "已开单"
                    Case 1
                        sStatus = "已打印"
                    Case 2
                        sStatus = "已作废"
                    Case Else
                        sStatus = ""
                End Select
            End If
            ' Expressions are recomputed after all fields are loaded so derived fields reflect the
            ' saved inputs.
            sSum()
            drawDesigner.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45001", "读取数据出错。", "")
        End Try
    End Sub

    ''' <summary>清空当前单据，按模板重新建立空白字段。</summary>
    Public Sub NewBillClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Try
            Me.Cursor = Cursors.WaitCursor
            ' InfoID 0 makes the next save insert a new bill; ifoID is reset by the toolbar
            ' handler, not here.
            InfoID = 0
            sStatus = ""
            mcMonth.Visible = False
            ' Items, child controls and per-field lists are all cleared before LoadCommon rebuilds
            ' them, otherwise the new controls would be added on top of the old ones.
            drawDesigner.Items.Clear()
            drawDesigner.Controls.Clear()
            F7ListBoxs.Clear()
            _txtpwdBox.Text = ""
            LoadCommon()
            drawDesigner.Refresh()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "45021", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 当前模板已保存单据的最大ID：_IsInsert时取S_Info（新单据将得到的ID之前的一个），否则取S_BillManager。
    ''' </summary>
    Public Function getMaxInfoID(ByVal _IsInsert As Boolean) As Integer
        ' The table is chosen by the flag: S_Info when inserting, S_BillManager otherwise; both
        ' are filtered by the current template.
        Dim dt As DataTable = SelectParams("Select Max(InfoID) From " & IIf(_IsInsert, "S_Info", "S_BillManager") & " Where FNoteID=?", ConnType.DATA, False, NoteID)
        ' An empty result gives 0 so callers can always add to it.
        If dt Is Nothing OrElse dt.Rows.Count = 0 Then Return 0
        Return vNes(dt.Rows(0)(0))
    End Function

    ''' <summary>复制单据：下次保存时作为一张新单据写入。</summary>
    Private Sub setInfoID()
        ' Field values stay on screen; only the ID and status are cleared, so the copy is saved as
        ' a new bill with the same content.
        InfoID = 0
        sStatus = ""
    End Sub

    ''' <summary>金额位数不能超出金额栏的格数。</summary>
    Private Function CheckCuyLimit() As Boolean
        For i As Integer = 0 To drawDesigner.Items.Count - 1
            If drawDesigner.Items(i).Name = "Currency" Then
                Dim c As AcctCuy = drawDesigner.Items(i).selectControls
                ' The allowed digit count is the span of cells from SetTop to SetUp inclusive; for
                ' example SetTop 1 and SetUp 10 give 10 cells, so an 11-character value is
                ' rejected.
                If c.CuyValue.Length > c.SetUp - c.SetTop + 1 Then
                    MessageBox.Show("""" & c.FName & """金额超过最大限额！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    ' The check stops at the first field that is too long, so only one message is
                    ' shown.
                    Return False
                End If
            End If
        Next
        Return True
    End Function

    ''' <summary>日记账做入的单据保存后，把关联字段的值写回那条日记账。</summary>
    Private Sub SaveJournal(ByVal _noteID As String, ByVal _values As Collection, ByVal _InfoID As Integer)
        Try
            ' Only bills built from a journal entry with a positive ID write back.
            If Not mIsJournalBuild OrElse mJournalID <= 0 Then Exit Sub
            ' Only the first mapping row is used; each of its Guid columns names the bill field
            ' that feeds one journal column.
            Dim dt As DataTable = SelectParams("Select f.* From S_CNConnectSysBill b left join S_CNConnectSysField f on b.FID=f.FConnectID Where b.FNoteID=? And FType=?", ConnType.DATA, False, _noteID, mJournalType)
            If dt Is Nothing OrElse dt.Rows.Count = 0 Then Exit Sub
            ' cols and guids are parallel arrays: the journal column at index j is fed by the bill
            ' field whose GID is stored in guids(j).
            Dim cols() As String = {"AddDate", "Opposite", "Settlement", "Summary", "DepartMent", "BType", "CashierNum", "VoucherNum", "SettlementNum", "CheckProject", "Personnel", "DebitMoney", "CreditMoney"}
            Dim guids() As String = {"FDateGuid", "FOppositeGuid", "FSettlementGuid", "FSummaryGuid", "FDepartMentGuid", "FBTypeGuid", "FCashierNumGuid", "FVoucherNumGuid", "FSettlementNumGuid", "FCheckProjectGuid", "FPostUserGuid", "FDebitMoneyGuid", "FCreditMoneyGuid"}
            Dim sets As String = ""
            Dim vals As New ArrayList
            For Each item As String In _values
                ' 每项为 GID;值;数值;类型;辅助
                Dim p() As String = item.Split(";"c)
                ' Items with fewer than three parts or no GID cannot be matched and are skipped.
                If p.Length < 3 OrElse p(0) = "" Then Continue For
                For j As Integer = 0 To cols.Length - 1
                    If Nes(dt.Rows(0)(guids(j))) = p(0) Then
                        sets &= IIf(sets = "", "", ",") & cols(j) & "=?"
                        ' Indexes 11 and 12 are the debit and credit amounts and take the numeric
                        ' part; the rest take the text part with doubled quotes turned back into
                        ' single ones.
                        vals.Add(IIf(j >= 11, CObj(Val(p(2))), CObj(p(1).Replace("''", "'"))))
                    End If
                Next
            Next
            If sets = "" Then Exit Sub
            ' The journal ID is added last because its placeholder comes after all the SET
            ' placeholders, and the values must follow the placeholder order.
            vals.Add(mJournalID)
            ExecuteParams("Update S_CNJournal Set " & sets & " Where FID=?", ConnType.DATA, False, vals.ToArray())
        Catch ex As Exception
            ' Write-back failures are only logged, so the bill save itself is not rolled back.
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>当前模板关联的单据：_rdt为S_BillRelate中的行，没有时为空表。</summary>
    Private Sub getFNoteRelate()
        Try
            _rdt = SelectParams("Select r.FChildNoteID As FChildNoteID,n.FCaption As FCaption,n.FFileName As FFileName From S_BillRelate r left join S_NoteLink n on r.FChildNoteID=n.FGuid Where r.FNoteID=?", ConnType.DATA, False, Fun.NoteID)
            If _rdt Is Nothing OrElse _rdt.Rows.Count = 0 Then Exit Sub
            ' Only the first related template is stored in the _relate fields, even when more rows
            ' are returned.
            _relateNoteID = Nes(_rdt.Rows(0)("FChildNoteID"))
            _relateNoteName = Nes(_rdt.Rows(0)("FCaption"))
            _relatePath = Nes(_rdt.Rows(0)("FFileName"))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            _rdt = Nothing
        End Try
    End Sub

    ''' <summary>票据管理：列出当前模板未开出的票据号码。</summary>
    Private Sub loadBillNum()
        Try
            ' Unissued numbers are rows with no state or a negative state, sorted by number.
            Dim dt As DataTable = SelectParams("Select FNoteNum From S_BillManager Where FNoteID=? And (BillState Is Null Or BillState<0) Order By FNoteNum", ConnType.DATA, False, NoteID)
            cbxBillNum.Items.Clear()
            ' The number this bill was opened with is listed first even if it is already issued,
            ' so the current selection stays valid.
            If _BillNum <> "" Then cbxBillNum.Items.Add(_BillNum)
            If dt Is Nothing Then Exit Sub
            For Each r As DataRow In dt.Rows
                ' Blank numbers and duplicates of the number already listed are skipped.
                If Nes(r(0)) <> "" AndAlso Not cbxBillNum.Items.Contains(Nes(r(0))) Then cbxBillNum.Items.Add(Nes(r(0)))
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>票据管理：领用人列表（系统用户）。</summary>
    Private Sub loadGetUser()
        Try
            Dim ds As DataSet = SelectRecord("Select UserName From S_Users Order By UserName")
            cbxGetUser.Items.Clear()
            If ds Is Nothing Then Exit Sub
            ' Only the first table of the returned set is read.
            For Each r As DataRow In ds.Tables(0).Rows
                cbxGetUser.Items.Add(Nes(r(0)))
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "表达式"
    ''' <summary>按表达式重新计算所有带表达式的字段。</summary>
    Private Sub sSum()
        ' Every value change ends here, so all expression fields are refreshed together after any
        ' edit.
        BillExpr.ApplyExpressions(drawDesigner)
    End Sub

    Private Sub aEditValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        sSum()
    End Sub
#End Region

#Region "下拉列表"
    Private Sub aMonCalVisible(ByVal sender As System.Object, ByVal e As System.EventArgs)
        ' Errors are ignored here so the calendar is still hidden even when no list exists for the
        ' current GID.
        On Error Resume Next
        drawDesigner.Items.UnSelectAll()
        mcMonth.Visible = False
        Dim QlistBox As UListBox = F7ListBoxs(_ControlGid)
        QlistBox.Visible = False
    End Sub

    Private Sub aShowListBoxs(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            ShowListBox(sender, e)
            ' Focus moves to the list so the Enter and Escape keys reach F7ListBoxs_KeyDown.
            F7ListBoxs(_ControlGid).Focus()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub ListBoxChoose(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim QlistBox As UListBox = F7ListBoxs(_ControlGid)
            ' With an empty list nothing is chosen and the field keeps its text.
            If QlistBox.Items.Count = 0 Then Exit Sub
            ' The first item is taken as the choice, then written through the same path as a
            ' click.
            QlistBox.SelectedIndex = 0
            listBoxClick(QlistBox)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub aShowLike(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsShowAll(False)
    End Sub
    Private Sub aShowAll(ByVal sender As System.Object, ByVal e As System.EventArgs)
        IsShowAll(True)
    End Sub

    ''' <summary>当前下拉控件的列表：全部或按已输入的文字过滤。</summary>
    Private Sub IsShowAll(ByVal _all As Boolean)
        Try
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                If drawDesigner.Items(i).Name <> "DropDown" Then Continue For
                Dim dd As myDropDown = drawDesigner.Items(i).selectControls
                ' Only the drop-down that owns the open list is refilled.
                If dd.GID <> _ControlGid Then Continue For
                ' True shows the whole list; False filters by the trimmed text already typed into
                ' the field.
                aLikeListBoxs(dd, F7ListBoxs(dd.GID), IIf(_all, "", dd.txtContext.Text.Trim))
                ShowListBox(dd, EventArgs.Empty)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45010", "", "")
        End Try
    End Sub

    ''' <summary>按文字V重新填充下拉控件的列表：自定字典取S_Data中的值，基础资料取对应的表。</summary>
    Private Sub aLikeListBoxs(ByVal dd As myDropDown, ByVal lst As UListBox, ByVal V As String)
        If lst Is Nothing Then Exit Sub
        ' FBaseClass 0 means a custom dictionary, filled from List_ds; any other value reads base
        ' data through AddListBoxs.
        If dd.FBaseClass = 0 Then
            BillDraw.FillList(lst, dd, V, List_ds)
        Else
            AddListBoxs(lst, dd.FBaseClass, dd.FBaseItem, V)
        End If
    End Sub

    Private Sub listBoxClick(ByVal lst As UListBox)
        ' Expressions are only recomputed when a value was actually written into a drop-down.
        If BillDraw.ChooseListItem(drawDesigner, lst) Then sSum()
    End Sub

    Private Sub F7ListBoxs_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles F7ListBoxs.Click, F7ListBoxs.DoubleClick
        listBoxClick(TryCast(sender, UListBox))
    End Sub

    Private Sub F7ListBoxs_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles F7ListBoxs.KeyDown
        ' Enter chooses the selected item; Escape hides the list without changing the field.
        If e.KeyCode = Keys.Enter Then
            listBoxClick(TryCast(sender, UListBox))
        ElseIf e.KeyCode = Keys.Escape Then
            CType(sender, UListBox).Visible = False
        End If
    End Sub
#End Region

#Region "字段录入"
    ''' <summary>
    ''' 模板上的字段控件不接收鼠标，点击落在设计面上：按点中的位置启用并打开那个字段的输入。
    ''' </summary>
    Private Sub drawDesigner_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles drawDesigner.MouseUp
        ' Only the left button opens a field; the password box is passed so a click on the
        ' password field can focus it.
        If e.Button = Windows.Forms.MouseButtons.Left Then BillDraw.ActivateField(drawDesigner, e.Location, mcMonth, _txtpwdBox)
    End Sub

    ''' <summary>模板上的直线和方框不是控件，画在设计面上。</summary>
    Private Sub drawDesigner_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles drawDesigner.Paint
        ' Offsets are 0 because screen positions on the designer match the template's stored
        ' coordinates.
        BillDraw.PaintShapes(e.Graphics, _drawDt, 0, 0)
    End Sub

    Private Sub mcMonth_DateSelected(ByVal sender As Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mcMonth.DateSelected
        Try
            ' SetDate returns Nothing when the calendar was not opened for a date field, and then
            ' no recompute is done.
            If BillDraw.SetDate(mcMonth, e.Start) IsNot Nothing Then sSum()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "工具栏"
    Private Sub tsNewBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNewBill.Click
        ' All three flags are reset before the blank bill is built, so a saved, voided or copied
        ' state does not carry over.
        ifoID = 0
        BCancel = False
        CheckIsSaveClick = True
        NewBillClick(sender, e)
    End Sub

    Private Sub tsPrintSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrintSet.Click
        Try
            Dim frm As New PrintSet(Fun.NoteID)
            frm.ShowDialog(Me)
            frm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>打印当前单据：先保存，打印成功后把单据标为已打印。</summary>
    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        Try
            If Fun.CheckPrinter() = False Then Exit Sub
            ' Printing needs either manager rights or the print permission; without both, a
            ' message is shown and nothing happens.
            If Managers() = False AndAlso cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
            If CheckCuyLimit() = False Then Exit Sub
            ' Focus is moved away from any field being edited before saving, so the typed value is
            ' in place when the bill is read.
            btnHide.Select()
            If FIsFrmEdit Then
                CheckIsSaveClick = True
                ' A failed or cancelled save stops printing, so an unsaved bill is never printed
                ' or marked.
                If saveClick(False) = False Then Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If setPrint(mPrintDoc, Fun.NoteID, InfoID) Then
                ' Only issued bills (state 0) move to printed (state 1); voided or already printed
                ' rows are left as they are.
                ExecuteParams("Update S_BillManager Set BillState=1 Where BillState=0 And InfoID=? And FNoteID=?", ConnType.DATA, False, InfoID, Fun.NoteID)
                sStatus = "已打印"
                If plShowManager.Visible Then lblShowStatus.Text = "已打印"
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "45004", "打印出错。", "")
        End Try
    End Sub

    Private Sub tsSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSearch.Click
        Try
            Dim fltBill As New FrmNumberFilter
            ' The search window opens only when the filter dialog returns OK; the filter is
            ' disposed either way.
            If fltBill.ShowDialog = Windows.Forms.DialogResult.OK Then
                _frmSearch = New FrmSearchBill(fltBill)
                _frmSearch.ShowDialog()
                _frmSearch.Dispose()
            End If
            fltBill.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsDesign_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDesign.Click
        Try
            Dim frm As New FrmDesign()
            frm.Text = "票据设计 - " & _NoteName
            ' The designer opens as a sibling child of the same MDI parent, for the template file
            ' this bill uses.
            frm.MdiParent = Me.MdiParent
            frm.FFilePath = _FilePath
            frm.FName = _NoteName
            frm.Show()
            frm.BringToFront()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

End Class

''' <summary>
''' 字段表达式求值（单据编辑和关联单据共用）：表达式中的字段名换成该字段的当前值（Fun 中各类
''' 控件的名称/值数组），要求数值时再按四则运算算出结果，保留两位小数。
''' </summary>
Friend Module BillExpr
    Friend Function ReturnExpr(ByVal _Exp As String, ByVal _IsNum As Boolean) As String
        Try
            ' A blank expression gives an empty result without touching the value arrays.
            If _Exp Is Nothing OrElse _Exp.Trim = "" Then Return ""
            Dim vals As New Dictionary(Of String, String)
            ' Names are gathered from the Edit, Currency, Split, DropDown and Date arrays in that
            ' order; QR codes are not included, and when two fields share a name the first one
            ' found wins.
            For Each arr As Array In New Array() {tActEdit, tActCurrency, tActSplit, tActDropDown, tActDate}
                If arr Is Nothing Then Continue For
                For Each a As Object In arr
                    Dim n As String = Nes(a.Name)
                    If n <> "" AndAlso Not vals.ContainsKey(n) Then vals(n) = Nes(a.Value)
                Next
            Next
            Dim expr As String = _Exp
            If vals.Count > 0 Then
                Dim names As New List(Of String)(vals.Keys)
                ' Longer names come first so the regex alternation prefers them; with fields "Amt"
                ' and "Amt2", the text "Amt2" is replaced as one name instead of as "Amt" followed
                ' by "2".
                names.Sort(Function(x, y) y.Length.CompareTo(x.Length))
                Dim pat As String = String.Join("|", names.ConvertAll(Function(x) Text.RegularExpressions.Regex.Escape(x)).ToArray())
                Dim ev As Text.RegularExpressions.MatchEvaluator =
                    Function(m As Text.RegularExpressions.Match) As String
                        If Not _IsNum Then Return vals(m.Value)
                        ' In numeric mode commas are removed, the text is read with Val
                        ' (non-numeric text gives 0) and wrapped in brackets; for example A =
                        ' "1,200.50" and B = "-3" turn "A*B" into "(1200.5)*(-3)", which keeps the
                        ' minus sign bound to its value.
                        Return "(" & Val(Fun.StringCleaner(vals(m.Value), ",")).ToString(Globalization.CultureInfo.InvariantCulture) & ")"
                    End Function
                expr = Text.RegularExpressions.Regex.Replace(expr, pat, ev)
            End If
            ' Text mode returns the expression with names replaced by their values, without
            ' evaluating anything.
            If Not _IsNum Then Return expr
            ' DataTable.Compute evaluates the arithmetic; continuing the example, "(1200.5)*(-3)"
            ' gives -3601.5.
            Dim r As Double = Convert.ToDouble(New DataTable().Compute(expr, ""), Globalization.CultureInfo.InvariantCulture)
            ' Math.Round with two digits uses the default to-even rule at exact midpoints, and the
            ' result is written with invariant culture so the decimal point is always ".".
            Return Math.Round(r, 2).ToString(Globalization.CultureInfo.InvariantCulture)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Any failure, such as an unknown name left in a numeric expression, yields an empty
            ' string.
            Return ""
        End Try
    End Function

    ''' <summary>按表达式重新计算设计面上所有带表达式的字段。</summary>
    Friend Sub ApplyExpressions(ByVal drawDesigner As NControls.Designer)
        Try
            ' The fields are computed in one pass in designer order, and each result is written to
            ' its tAct slot at once; an expression that reads a field computed later in the pass
            ' sees that field's previous value.
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                Dim ctl As Control = drawDesigner.Items(i).selectControls
                Select Case drawDesigner.Items(i).Name
                    Case "Edit"
                        Dim ed As mEdits = ctl
                        If ed.FExpression = "" Then Continue For
                        ' An Edit field is computed numerically unless its show mode is none, in
                        ' which case the expression is treated as text.
                        ed.context = ReturnExpr(ed.FExpression, ed.showMode <> mEdits.modes.none)
                        ed.lblmyHideLabel.Text = ed.context
                        If ed.context.Trim <> "" Then
                            ed.gChanges()
                            ed.choosePre()
                            If ed.getPostfix <> "" Then ed.lblmyHideLabel.Text &= ed.getPostfix
                        End If
                        ' The slot gets the context without the postfix, matching what LoadData
                        ' stores.
                        tActEdit(ed.Tag).Value = ed.context
                    Case "DropDown"
                        Dim dd As myDropDown = ctl
                        If dd.FExpression = "" Then Continue For
                        dd.txtContext.Text = ReturnExpr(dd.FExpression, False)
                        dd.lblHideShow.Text = dd.txtContext.Text
                        tActDropDown(dd.Tag).Value = dd.txtContext.Text
                    Case "Currency"
                        Dim c As AcctCuy = ctl
                        If c.FExpression = "" Then Continue For
                        ' Currency and Split expressions are always numeric, and the slot takes
                        ' the control's integer value after formatting.
                        c.FormatString(ReturnExpr(c.FExpression, True))
                        tActCurrency(c.Tag).Value = c.gIntVal
                    Case "Split"
                        Dim s As AcctSplit = ctl
                        If s.FExpression = "" Then Continue For
                        s.FormatString(ReturnExpr(s.FExpression, True))
                        tActSplit(s.Tag).Value = s.gIntVal
                    Case "QRCode"
                        Dim q As QRCode = ctl
                        If q.FExpression = "" Then Continue For
                        q.context = ReturnExpr(q.FExpression, False)
                        q.getQRCodeImage()
                End Select
                ' Refresh runs for every field kind except those skipped for lacking an
                ' expression, so fields of other kinds are also redrawn.
                ctl.Refresh()
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Module

''' <summary>单据编辑和关联单据共用的录入与绘制。</summary>
Friend Module BillDraw
    ''' <summary>
    ''' 模板上的字段控件不接收鼠标，点击落在设计面上：按点中的位置启用并打开那个字段的输入。
    ''' </summary>
    Friend Sub ActivateField(ByVal designer As NControls.Designer, ByVal p As Point, ByVal mcMonth As MonthCalendar, ByVal pwdBox As TextBox)
        Try
            For i As Integer = 0 To designer.Items.Count - 1
                Dim ctl As Control = designer.Items(i).selectControls
                ' Child controls are in designer coordinates, so the click point from the designer
                ' can be tested against their bounds directly.
                If ctl Is Nothing OrElse Not ctl.Bounds.Contains(p) Then Continue For
                Select Case designer.Items(i).Name
                    Case "Date"
                        ' The calendar's Tag records which date field it serves; SetDate reads it
                        ' back when a day is chosen.
                        mcMonth.Tag = ctl
                        ' Adding the designer's own position puts the calendar directly under the
                        ' date field, in the coordinates of the designer's container.
                        mcMonth.Location = New Point(designer.Left + ctl.Left, designer.Top + ctl.Bottom)
                        mcMonth.Visible = True
                        mcMonth.BringToFront()
                    Case "Edit"
                        API.SetControlEnabled(ctl, True)
                        CType(ctl, mEdits).hideClick()
                    Case "DropDown"
                        API.SetControlEnabled(ctl, True)
                        CType(ctl, myDropDown).sClick()
                    Case "Currency"
                        API.SetControlEnabled(ctl, True)
                        CType(ctl, AcctCuy).sClick()
                    Case "Split"
                        API.SetControlEnabled(ctl, True)
                        CType(ctl, AcctSplit).sClick()
                    Case "Check"
                        ' A check field toggles directly on click; no editor is opened.
                        CType(ctl, myCheck).signStyle = Not CType(ctl, myCheck).signStyle
                    Case "QRCode"
                        API.SetControlEnabled(ctl, True)
                        CType(ctl, QRCode).hideClick()
                    Case "PassWord"
                        ' The password field does nothing unless the hidden password box is
                        ' visible.
                        If pwdBox IsNot Nothing AndAlso pwdBox.Visible Then pwdBox.Focus()
                    Case Else
                        ' Other kinds such as labels do not stop the search, so an input field
                        ' under them at the same point can still be found.
                        Continue For
                End Select
                ' Only the first input field containing the point is opened.
                Exit For
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>日历选定的日期写入它所属的日期控件（按它原来的格式重新显示），返回该控件。</summary>
    Friend Function SetDate(ByVal mcMonth As MonthCalendar, ByVal d As Date) As Dates
        Dim c As Dates = TryCast(mcMonth.Tag, Dates)
        ' The calendar is hidden before the target check, so it closes even when no date field
        ' owns it.
        mcMonth.Visible = False
        If c Is Nothing Then Return Nothing
        c.year = d.Year
        c.month = d.Month
        c.day = d.Day
        ' Reassigning the format redraws the date with the new day in the field's own format.
        c.dateformat = c.dateformat
        ' The value stored for expressions uses the same unpadded year-month-day form as
        ' ActionExpr and LoadData.
        tActDate(c.Tag).Value = c.year & "-" & c.month & "-" & c.day
        c.Refresh()
        Return c
    End Function

    ''' <summary>画模板中的直线（FWidth、FHeight 为终点）和方框，位置减去 dx、dy。</summary>
    Friend Sub PaintShapes(ByVal g As Graphics, ByVal dt As DataTable, ByVal dx As Integer, ByVal dy As Integer, Optional ByVal onlyPrint As Boolean = False)
        If dt Is Nothing Then Exit Sub
        For Each r As DataRow In dt.Rows
            Dim t As String = Nes(r("FType"))
            ' The rectangle type is matched by its stored spelling "Retangle"; all other row types
            ' are skipped.
            If t <> "Line" And t <> "Retangle" Then Continue For
            ' When drawing for print, shapes flagged not to print (FIsPrint 0) are left out.
            If onlyPrint AndAlso vNes(r("FIsPrint")) = 0 Then Continue For
            ' The stored colour integer is read as a packed ARGB value, and the Using block
            ' disposes the pen after each shape.
            Using pen As New Pen(Color.FromArgb(CInt(vNes(r("FLineColor")))), CSng(vNes(r("FLineWidth"))))
                ' Line type 0 or any value beyond 4 keeps the pen's default solid style.
                Select Case vNes(r("FLineType"))
                    Case 1 : pen.DashStyle = Drawing2D.DashStyle.Dash
                    Case 2 : pen.DashStyle = Drawing2D.DashStyle.Dot
                    Case 3 : pen.DashStyle = Drawing2D.DashStyle.DashDot
                    Case 4 : pen.DashStyle = Drawing2D.DashStyle.DashDotDot
                End Select
                If t = "Line" Then
                    ' For lines FWidth and FHeight are the end point, so both ends are shifted by
                    ' the offsets.
                    g.DrawLine(pen, CInt(vNes(r("FLeft"))) - dx, CInt(vNes(r("FTop"))) - dy, CInt(vNes(r("FWidth"))) - dx, CInt(vNes(r("FHeight"))) - dy)
                Else
                    ' For rectangles FWidth and FHeight are the size, so only the top-left corner
                    ' is shifted.
                    g.DrawRectangle(pen, CInt(vNes(r("FLeft"))) - dx, CInt(vNes(r("FTop"))) - dy, CInt(vNes(r("FWidth"))), CInt(vNes(r("FHeight"))))
                End If
            End Using
        Next
    End Sub
    ''' <summary>
    ''' 填充下拉控件的列表：自定字典（FBaseClass 为 0）取 S_Data 中同名字段的值，基础资料取
    ''' 对应的表和列；V 不空时只留包含 V 的项。
    ''' </summary>
    Friend Sub FillList(ByVal lst As UListBox, ByVal dd As myDropDown, ByVal V As String, ByVal dict As DataSet)
        Try
            If lst Is Nothing Then Exit Sub
            ' The data source is cleared before the items, because items cannot be cleared while a
            ' list is bound.
            lst.DataSource = Nothing
            lst.Items.Clear()
            If dd.FBaseClass = 0 Then
                If dict Is Nothing Then Exit Sub
                For Each r As DataRow In dict.Tables(0).Select("FName='" & Replace(dd.FName, "'", "''") & "'")
                    ' The filter uses String.Contains, which is case-sensitive; an empty V keeps
                    ' every entry for the field's name.
                    If V = "" OrElse Nes(r("FContext")).Contains(V) Then lst.Items.Add(Nes(r("FContext")))
                Next
            Else
                Dim t As String = FrmEdit.getTables(dd.FBaseClass)
                Dim f As String = FrmEdit.getFileds(dd.FBaseClass, dd.FBaseItem)
                ' Without a table or a concrete column (empty or "*") the list is left empty.
                If t = "" Or f = "" Or f = "*" Then Exit Sub
                ' V is escaped for LIKE and wrapped in wildcards; an empty V gives "%%", which
                ' matches every non-null value, and Distinct drops repeats.
                Dim dt As DataTable = SelectParams("Select Distinct " & f & " As FFileds From " & t & " Where " & f & " Like ?", ConnType.DATA, False, "%" & EscapeLikeValue(V) & "%")
                If dt Is Nothing Then Exit Sub
                For Each r As DataRow In dt.Rows
                    ' Blank values are not listed.
                    If Nes(r(0)) <> "" Then lst.Items.Add(Nes(r(0)))
                Next
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>把列表中选中的项写入它所属（GID 与列表名相同）的下拉控件；写入了返回 True。</summary>
    Friend Function ChooseListItem(ByVal designer As NControls.Designer, ByVal lst As UListBox) As Boolean
        Try
            ' No selection means nothing is written and the caller skips the recompute.
            If lst Is Nothing OrElse lst.SelectedIndex < 0 Then Return False
            Dim txt As String = lst.GetItemText(lst.SelectedItem)
            ' The list is hidden before the value is written, whether or not a matching field is
            ' found.
            lst.Visible = False
            For i As Integer = 0 To designer.Items.Count - 1
                If designer.Items(i).Name <> "DropDown" Then Continue For
                Dim dd As myDropDown = designer.Items(i).selectControls
                ' A list is tied to its drop-down by name: the list's Name equals the field's GID.
                If dd.GID = lst.Name Then
                    dd.txtContext.Text = txt
                    ' sLeave runs the drop-down's own leave handling after the new text is set, as
                    ' when typing and leaving the field.
                    dd.sLeave()
                    Return True
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
        Return False
    End Function
End Module
