' Drives the bill editing form's pop-up suggestion lists, its save path and its closing. Base
' classes 16 to 19 map to fixed tables and columns in getTables and getFileds, and every other
' class is passed on to Fun. AddListBoxs uses both to query distinct values for a list box and
' narrows them with key values that getMainKeyAndValue gathers from the designer's drop-downs.
' getMainKeyAndValue reads the metadata that getMainKeyDt loads, and AddListBoxs reads _mdr from
' LoadmfileDt. Saving runs tsSave_Click, then saveClick, then SaveNoteData, whose integer result
' picks the message and log entry. Closing, by button or by the window's close command, goes
' through closeEdit so a linked search form can refresh first.
Imports EvnoVan.NControls
Imports CommonClass
Imports Microsoft.VisualBasic.Compatibility
Imports System.ComponentModel


Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Search form that closeEdit refreshes before this form closes, and only when the management
    ''' panel is showing.
    ''' </summary>
    Public WithEvents getFrmSearch As FrmSearchBill
    ''' <summary>
    ''' Opens the list box registered under _ControlGid next to the field described by lstLeft,
    ''' lstTop, lstWidth and lstHeight. Size and position are set only when the box is hidden, but
    ''' it is brought to front on every call.
    ''' </summary>
    Private Sub ShowListBox(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim _ctl As UListBox
        _ctl = F7ListBoxs(_ControlGid)
        Dim _p As Point
        If _ctl.Visible = False Then '进行显示
            _ctl.BorderStyle = BorderStyle.FixedSingle
            _ctl.TabStop = False
            _ctl.Width = lstWidth
            _ctl.Height = 60
            ' The 60-pixel box goes below the field unless it would run past the designer's bottom
            ' edge. Example: lstTop 300, lstHeight 20 and designer height 350 give 380 > 350, so
            ' the box is placed at y = 240, above the field.
            If lstTop + lstHeight + _ctl.Height > drawDesigner.Height Then
                _p = New Point(lstLeft, lstTop - _ctl.Height)
                _ctl.Location = _p
            Else
                _p = New Point(lstLeft, lstTop + lstHeight)
                _ctl.Location = _p
            End If

            _ctl.Visible = True
        End If
        _ctl.BringToFront()
    End Sub
    ''' <summary>
    ''' The class code arrives as a String but is matched against numeric cases, so VB converts it
    ''' before comparing. Only 16 to 19 have fixed tables here.
    ''' </summary>
    Friend Shared Function getTables(ByVal _BaseClass As String) As String
        getTables = ""
        Select Case _BaseClass
            Case 18
                getTables = "S_BillUse"
            Case 19
                getTables = "S_Summary"
            Case 16
                getTables = "S_Payee"
            Case 17
                getTables = "S_BillDrawer"
            Case Else
                getTables = Fun.gFTables(_BaseClass, True)
        End Select
    End Function
    ''' <summary>
    ''' For payee and drawer classes (16, 17), the item index 0 to 9 picks a column. An index
    ''' outside that range keeps the default "*". _bool is used only when the lookup is passed to
    ''' Fun.gFFileds.
    ''' </summary>
    Friend Shared Function getFileds(ByVal _BaseClass As String, ByVal _BaseItem As String, Optional ByVal _bool As Boolean = True) As String
        getFileds = "*"
        Select Case _BaseClass
            Case 18, 19
                getFileds = "Context"
            Case 16, 17
                Select Case _BaseItem
                    Case 0
                        getFileds = "UserName"
                    Case 1
                        getFileds = "UserAccount"
                    Case 2
                        getFileds = "UserBank"
                    Case 3
                        getFileds = "LinkMan"
                    Case 4
                        getFileds = "FTel"
                    Case 5
                        getFileds = "Province"
                    Case 6
                        getFileds = "City"
                    Case 7
                        getFileds = "District"
                    Case 8
                        getFileds = "UserAddress"
                    Case 9
                        getFileds = "FDec"
                End Select
            Case Else
                getFileds = Fun.gFFileds(_BaseClass, _BaseItem, _bool)
        End Select
    End Function
    ''' <summary>
    ''' Loads the field metadata with a non-empty FieldShowName. getMainKeyAndValue depends on this
    ''' table and returns at once when it is Nothing.
    ''' </summary>
    Private Sub getMainKeyDt()
        _MainKeyDt = SelectRecord("Select b.ClassID,FieldID,TableName,IsKey,FieldName from S_LevelClass l left join S_BaseFiled b on l.ClassID=b.ClassID Where iif(isnull(FieldShowName),'',FieldShowName)<>''").Tables(0)
    End Sub
    ''' <summary>
    ''' Rebuilds _Mainkey as "field,value,table" strings, one for each designer drop-down whose own
    ''' class and item match a key field (IsKey=1, other than FItem0) of that drop-down's table. The
    ''' value is the drop-down's trimmed text.
    ''' </summary>
    Private Sub getMainKeyAndValue()
        Try
            Dim TmpmainKeyDt As DataTable = Nothing
            Dim tmbGetValue As DataTable = Nothing
            Dim slect As DataRow()
            Dim _BaseClass, _BaseItem, i, j As Integer
            TmpmainKeyDt = _MainKeyDt
            If TmpmainKeyDt Is Nothing Then Exit Sub
            _Mainkey.Clear()
            For j = 0 To drawDesigner.Items.Count - 1
                If drawDesigner.Items(j).Name = "DropDown" Then
                    Dim i_dropDown As myDropDown
                    i_dropDown = drawDesigner.Items(j).selectControls
                    _BaseClass = i_dropDown.FBaseClass
                    _BaseItem = i_dropDown.FBaseItem
                    ' The key rows are narrowed to the drop-down's table, so a drop-down adds an
                    ' entry only when it is itself one of that table's key fields.
                    slect = TmpmainKeyDt.Select("TableName='" & getTables(_BaseClass) & "' and IsKey=1 And FieldName<>'FItem0'")
                    tmbGetValue = Fun.getDrReturnDt(slect, TmpmainKeyDt)
                    ' With no key rows for this table, control jumps to the err label, which moves
                    ' on to the next designer item rather than ending the loop.
                    If tmbGetValue Is Nothing Then GoTo err
                    For i = 0 To tmbGetValue.Rows.Count - 1
                        If _BaseClass = Fun.vNes(tmbGetValue.Rows(i)("ClassID")) And _BaseItem = Fun.vNes(tmbGetValue.Rows(i)("FieldID")) Then
                            ' getFileds is called with False here, so for classes outside 16 to 19
                            ' the column name may differ from the one AddListBoxs gets with the
                            ' default True.
                            _Mainkey.Add(getFileds(_BaseClass, _BaseItem, False) & "," & i_dropDown.txtContext.Text.Trim & "," & getTables(_BaseClass))
                        End If

                    Next
                End If
err:
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "091029", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Loads the Fieldname and TableName pairs that AddListBoxs checks _Mainkey entries against. If
    ''' this has not run, _mdr.Select throws and AddListBoxs logs the error.
    ''' </summary>
    Private Sub LoadmfileDt()
        _mdr = SelectRecord("Select Fieldname,TableName from S_LevelClass l left join S_BaseFiled b on l.ClassID=b.ClassID where iif(isnull(FieldShowName),'',FieldShowName)<>''").Tables(0)
    End Sub
    ''' <summary>
    ''' Fills mListBox with distinct non-empty values of the class's column that contain V. For
    ''' classes 16 to 19 it also filters by the key values currently entered in the other drop-downs
    ''' of the same table. For other classes _Mainkey is not rebuilt here.
    ''' </summary>
    Private Sub AddListBoxs(ByVal mListBox As UListBox, ByVal _BaseClass As Integer, ByVal _BaseItem As Integer, Optional ByVal V As String = "")
        Try
            If mListBox Is Nothing Then Exit Sub
            Dim i As Integer
            Dim strSQL, key As String
            Dim tmadt As DataTable
            Dim tmb As DataTable
            Dim tmpStr As String
            Dim strSave As String()
            Dim _Fileds As String = getFileds(_BaseClass, _BaseItem)
            Dim _Tables As String = getTables(_BaseClass)
            ' An unknown payee item index yields "*", which is not empty, so only an empty table
            ' or an empty column ends the method here.
            If _Fileds = "" Or _Tables = "" Then Exit Sub
            key = ""
            Select Case _BaseClass
                Case 16, 17 '付款单位及出票单位主关键字
                    key = "FNumber"
                    getMainKeyAndValue()
                Case 18, 19  '用途，摘要主关键字
                    key = ""
                    getMainKeyAndValue()
                Case Else
                    key = "FItem0"
            End Select
            strSQL = ""
            ' Use and summary tables (18, 19) have no separate key column, so only the value
            ' column is matched. Other classes also match their key column (FNumber or FItem0).
            If key = "" Then
                ' For example, with _Fileds = Context, _Tables = S_BillUse and V = "ab", the query
                ' is: Select Distinct Context as FFileds From S_BillUse Where
                ' iif(isnull(Context),'',Context)<> '' And ( Context Like '%ab%').
                strSQL = "Select Distinct " & _Fileds & " as FFileds From " & _Tables & " Where iif(isnull(" & _Fileds & "),''," & _Fileds & ")<> '' And ( " & _Fileds & " Like '%" & EscapeLikeValue(V.Trim) & "%')"
            Else
                strSQL = "Select Distinct " & _Fileds & " as FFileds From " & _Tables & " Where iif(isnull(" & _Fileds & "),''," & _Fileds & ")<> '' And (" & key & " Like '%" & EscapeLikeValue(V.Trim) & "%' Or " & _Fileds & " Like '%" & EscapeLikeValue(V.Trim) & "%')"
            End If
            tmadt = Fun.getDrReturnDt(_mdr.Select("TableName='" & _Tables & "'"), _mdr)
            If tmadt Is Nothing Then Exit Sub
            For i = 0 To _Mainkey.Count - 1
                strSave = _Mainkey(i).ToString.Split(",")
                ' Values may themselves contain commas, so the middle parts are joined back
                ' together. Example: "UserName,A,B Co,S_Payee" splits into four parts and becomes
                ' {UserName, "A,B Co", S_Payee}.
                If strSave.Length > 3 Then strSave = New String() {strSave(0), String.Join(",", strSave, 1, strSave.Length - 2), strSave(strSave.Length - 1)}
                If strSave.Length >= 3 Then
                    If tmadt.Select("Fieldname='" & strSave(0) & "' And TableName='" & strSave(2) & "'").Length > 0 Then
                        ' A key entry narrows the query only when it has a value, belongs to the
                        ' queried table and is not the column being listed. Example: listing
                        ' UserBank with UserName = A adds " And UserName='A'".
                        If Not strSave(1) = "" And Not (_Fileds = strSave(0)) And _Tables = strSave(2) Then
                            strSQL = strSQL & " And " & strSave(0) & "='" & Replace(strSave(1), "'", "''") & "'"
                        End If
                    End If
                End If
            Next
            tmb = SelectRecord(strSQL).Tables(0)
            If tmb Is Nothing Then Exit Sub
            ' An empty result leaves the list box's previous data source in place, and _Mainkey is
            ' not cleared on this path.
            If tmb.Rows.Count <= 0 Then Exit Sub
            mListBox.DataSource = tmb
            mListBox.DisplayMember = "FFileds"
            mListBox.SelectedIndex = -1
            _Mainkey.Clear()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45015", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Builds the select expression aliased as FFileds. For classes 16 and 17 the expression joins
    ''' the name, account, bank and address columns with spaces. Any other class gets "*".
    ''' </summary>
    Private Function getByNameFileds(ByVal _BaseClass As String) As String
        getByNameFileds = "*"
        Select Case _BaseClass
            Case 18, 19
                getByNameFileds = "Context As FFileds"
            Case 16, 17
                getByNameFileds = "(UserName+' '+UserAccount+' '+UserBank+' '+Province+' '+City+' '+District+' '+UserAddress) As FFileds"
        End Select
    End Function
    ''' <summary>
    ''' For each of the three mode properties, a recognised enum value is written back to the same
    ''' property. A value that matches no case is left unassigned.
    ''' </summary>
    Private Sub dateAllSet(ByVal mdates As Dates)
        Select Case mdates.dateformat
            Case Dates.fmode.bigyyyymmdd
                mdates.dateformat = Dates.fmode.bigyyyymmdd
            Case Dates.fmode.bigyyyymd
                mdates.dateformat = Dates.fmode.bigyyyymd
            Case Dates.fmode.yyyymmdd
                mdates.dateformat = Dates.fmode.yyyymmdd
            Case Dates.fmode.yyyymdd
                mdates.dateformat = Dates.fmode.yyyymdd
            Case Dates.fmode.bigsimpleyyyymmdd
                mdates.dateformat = Dates.fmode.bigsimpleyyyymmdd
            Case Dates.fmode.bigsimpleyyyymd
                mdates.dateformat = Dates.fmode.bigsimpleyyyymd
            Case Dates.fmode.yymmdd
                mdates.dateformat = Dates.fmode.yymmdd
            Case Dates.fmode.yymd
                mdates.dateformat = Dates.fmode.yymd
        End Select
        Select Case mdates.datemode
            Case Dates.dmode.yyyymmdd
                mdates.datemode = Dates.dmode.yyyymmdd
            Case Dates.dmode.ddmm
                mdates.datemode = Dates.dmode.ddmm
            Case Dates.dmode.ddmmyyyy
                mdates.datemode = Dates.dmode.ddmmyyyy
            Case Dates.dmode.mmdd
                mdates.datemode = Dates.dmode.mmdd
            Case Dates.dmode.mmyyyy
                mdates.datemode = Dates.dmode.mmyyyy
            Case Dates.dmode.yy
                mdates.datemode = Dates.dmode.yy
            Case Dates.dmode.yymm
                mdates.datemode = Dates.dmode.yymm
            Case Dates.dmode.yyyyddmm
                mdates.datemode = Dates.dmode.yyyyddmm
        End Select

        Select Case mdates.tagmode
            Case Dates.tmode.yyyymmdd
                mdates.tagmode = Dates.tmode.yyyymmdd
            Case Dates.tmode.xiegang
                mdates.tagmode = Dates.tmode.xiegang
            Case Dates.tmode.lianzifu
                mdates.tagmode = Dates.tmode.lianzifu
        End Select
    End Sub
    '系统退出
    Protected Overrides Sub WndProc(ByRef msg As System.Windows.Forms.Message)
        ' Masking with &HFFF0 clears the low four bits that Windows uses internally in the command
        ' value, so every form of the close command is matched.
        If msg.Msg = 274 AndAlso (CType(msg.WParam, Integer) And &HFFF0) = 61536 Then 'WM_SYSCOMMAND, SC_CLOSE
            ' Returning without calling MyBase.WndProc stops the default close. closeEdit then
            ' closes through Me.Close, which does not post this command again, so there is no
            ' loop.
            closeEdit()
            Exit Sub
        End If
        MyBase.WndProc(msg)
    End Sub
    Private Sub closeEdit()
        ' Refreshes the search form's list with bselectID only in management mode and only when a
        ' search form is linked.
        If plShowManager.Visible And Not getFrmSearch Is Nothing Then
            getFrmSearch.loadInfo(Nothing, bselectID)
        End If
        Me.Close()
    End Sub
    Private Sub tsClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsClose.Click
        ' Any error during close is ignored, so a failure while refreshing the search form cannot
        ' keep this form open.
        On Error Resume Next
        closeEdit()
    End Sub

    Private Sub drawDesigner_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles drawDesigner.Click
        On Error Resume Next
        ' Selection is kept while the month calendar is open. Focus moves to btnHide so that no
        ' edit control keeps it.
        If mcMonth.Visible = False Then
            drawDesigner.Items.UnSelectAll()
        End If
        btnHide.Select()
    End Sub

    Private Sub tsSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsSave.Click
        ' saveClick calls SaveNoteData only while this flag is True. If the flag is False, ss
        ' keeps its default 0 and the success branch runs without saving.
        CheckIsSaveClick = True
        saveClick(True)
    End Sub
    ''' <summary>
    ''' Checks rights, asks about a duplicate bill, then saves. It returns True only when
    ''' SaveNoteData returns 0. _sMsg = False suppresses the message boxes, but log entries are
    ''' still written.
    ''' </summary>
    Public Function saveClick(Optional ByVal _sMsg As Boolean = True) As Boolean
        Try
            Dim ss As Integer
            btnHide.Select()
            ' Editing is allowed with update or new-bill rights, and a new bill needs new-bill
            ' rights. Managers skip both checks.
            If iEdit Then
                If Not Fun.Managers Then
                    If Not Fun.cUpdateBill And Not Fun.cNewBillData Then
                        MsgInfo()
                        Return False
                    End If
                End If
            Else
                If Not Fun.Managers Then
                    If Not Fun.cNewBillData Then
                        MsgInfo()
                        Return False
                    End If
                End If
            End If
            Dim _RsDate As String = "" '返回重复的时间
            Dim _RsMoney As String = ""
            ' RepeatBill fills _RsDate and _RsMoney with the earlier bill's date and amount for
            ' the confirmation dialog.
            If Fun.RepeatBill(_RsDate, _RsMoney, Me.drawDesigner, Fun.NoteID) Then
                Dim mfrm As New FrmComfirm '重复开单提示
                With mfrm
                    .lab1.Text = "您已开过金额为："
                    .labvalue.Text = Format(Val(_RsMoney), idsCurFmt)
                    .lab2.Text = "的单据，是否继续保存？"
                    .tFNoteID = Fun.NoteID
                    .tFDate = _RsDate
                    .tMoney = _RsMoney
                End With
                Dim _tm As DialogResult
                ' The dialog is owned by the preview window when one exists, so it appears above
                ' that window rather than this form.
                If Not frmView Is Nothing Then
                    mfrm.mFrmPreview = frmView
                    _tm = mfrm.ShowDialog(frmView)
                Else
                    _tm = mfrm.ShowDialog(Me)
                End If
                If _tm = Windows.Forms.DialogResult.Cancel Then Return False
            End If
            Me.Cursor = Cursors.WaitCursor
            If Me.CheckIsSaveClick = True Then
                ss = SaveNoteData()
            End If
            If ss = 0 Then
                ' The saved bill (a new one or a copy gets its id in sData) is the one 删单 deletes.
                ifoID = InfoID
                If _sMsg = True Then
                    MessageBox.Show("保存成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
                If iEdit Then
                    Fun.Save_Logs(Fun.LogMsgType.ModNote, Fun.eStatusType.Success)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.AddNote, Fun.eStatusType.Success)
                End If
                Me.CheckIsSaveClick = False
                Me.Cursor = System.Windows.Forms.Cursors.Default
                Return True
            ElseIf ss = -1 Then
                If _sMsg = True Then
                    MessageBox.Show("保存失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
                If iEdit Then
                    Fun.Save_Logs(Fun.LogMsgType.ModNote, Fun.eStatusType.Failure)
                Else
                    Fun.Save_Logs(Fun.LogMsgType.AddNote, Fun.eStatusType.Failure)
                End If
            ElseIf ss = 1 Then
                If _sMsg = True Then
                    MessageBox.Show("此票据已作废，无法保存！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            Else
                If _sMsg = True Then
                    MessageBox.Show("此票据已打印，无法保存！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
            ' The flag and cursor are reset on every non-success path, so the next save starts
            ' clean.
            Me.CheckIsSaveClick = False
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45017", "保存数据出错。", "")
            Me.Cursor = System.Windows.Forms.Cursors.Default
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Returns 0 when saved, -1 when saving failed or threw, 1 when voided ("已作废") and 2 when
    ''' printed ("已打印"). In management mode the status comes from lblShowStatus; otherwise it comes
    ''' from sStatus.
    ''' </summary>
    Private Function SaveNoteData() As Integer
        Try
            If plShowManager.Visible Then '票据管理情况下 如已打印或作废
                If lblShowStatus.Text = "已作废" Then Return 1
                If lblShowStatus.Text = "已打印" Then Return 2
                If sData() Then
                    Dim dsBillDs As DataSet
                    ' After a successful save the bill's state is read again. When BillState is 0,
                    ' the status label becomes "已开单" and the bill-number and user boxes are
                    ' locked.
                    dsBillDs = SelectRecord("select BillState from S_BillManager where FNoteID='" & Replace(NoteID, "'", "''") & "' and InfoID=" & InfoID & "")
                    If dsBillDs.Tables(0).Rows.Count > 0 Then
                        If CInt(vNes(dsBillDs.Tables(0).Rows(0).Item("BillState"))) = 0 Then
                            lblShowStatus.Text = "已开单"
                            cbxBillNum.Enabled = False
                            cbxGetUser.Enabled = False
                        End If
                    End If
                    Return 0
                Else
                    Return -1
                End If
            Else '新开单
                If sStatus = "已作废" Then Return 1
                If sStatus = "已打印" Then Return 2
                If sData() Then
                    Return 0
                Else
                    Return -1
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45002", "保存数据出错。", "")
            Return -1
        End Try
    End Function
    ''' <summary>
    ''' Pads a one-digit number with a leading zero. Example: 7 gives "07", 12 gives "12" and -3
    ''' gives "-3". A string of length 1 is always a digit, so the ASCII check always passes.
    ''' </summary>
    Private Function setZero(ByVal _num As Integer) As String
        Dim _tmp, _ReturnStr As String
        Dim _ASC As Integer = 0
        _tmp = _num.ToString
        _ReturnStr = ""
        If _tmp.Length = 1 Then
            _ASC = Asc(_tmp)
            If _ASC >= 48 AndAlso _ASC <= 57 Then
                _ReturnStr = _ReturnStr & "0" & _tmp
            End If
        Else
            _ReturnStr = _tmp
            Return _ReturnStr
        End If
        Return _ReturnStr
    End Function

End Class
