Imports CommonClass

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Its Visible state switches sData between two modes. When visible, each field is written
    ''' against the S_BillManager record picked by bill number, and that record's getter and dates
    ''' are updated. When hidden, the form's own InfoID decides whether S_Data rows are inserted or
    ''' updated.
    ''' </summary>
    Public WithEvents plShowManager As System.Windows.Forms.Panel
    Public WithEvents lblShowStatus As System.Windows.Forms.Label
    ''' <summary>
    ''' sData reads its Items in index order and uses each item's Name to decide how the control in
    ''' selectControls is read and stored.
    ''' </summary>
    Public WithEvents drawDesigner As EvnoVan.NControls.Designer

    ''' <summary>
    ''' Saves the designer's current field values and returns True only if every checked statement
    ''' succeeds. It adds an S_Info row, then writes one S_Data row per value-bearing item. If
    ''' IsUpdateToBase is set, it also copies drop-down values into their base tables. It then
    ''' inserts or updates the S_BillManager row and replaces the S_NoteName row. Any exception is
    ''' logged and gives False.
    ''' </summary>
    Private Function sData() As Boolean
        Try
            '把绑定的属性值保存
            Dim vsql As String
            Dim vcruData As Double
            Dim vDate As Date
            Dim titles As String
            Dim vDriData As Integer
            Dim valVal As Double
            Dim vrs As DataTable
            Dim vright As DataRow()
            Dim vright1 As String
            Dim vtables As String
            Dim strField As String
            Dim arrTable As ArrayList = Nothing
            Dim DT As DataTable = Nothing
            Dim vnum As Integer
            Dim selectControls As Windows.Forms.Control
            Dim vFZ As String
            Dim vContext As String
            Dim vedit As mEdits
            Dim vFieldLab As mLabels
            Dim Newcol As Collection
            Dim mFID As String
            Dim strId As String
            Dim vInfoID As Integer
            Dim vDates As Dates
            Dim vdrop As myDropDown
            Dim drvs As DataRow

            Dim mainText As String
            Dim checkc As myCheck
            Dim vstr As String
            Dim vlabel As mLabels
            Dim acunComp As AcctCuy
            Dim splitComp As AcctSplit
            Dim qrComp As QRCode

            Dim dsMac As DataSet

            Dim downTable As String
            Dim update As String

            Dim j As Integer

            Dim k As Integer

            Dim setTime As Date

            Dim QueryTime As Date

            Dim CurrentTime As Date
            Dim Compare As Integer
            Dim BuyBillTime1 As String


            ' DT and arrTable exist only in base-update mode. DT collects one row per drop-down,
            ' holding its value, target column and target table. arrTable lists each target table
            ' once, in first-seen order.
            If Me.IsUpdateToBase Then
                downTable = ""
                vtables = ""
                arrTable = New ArrayList
                DT = New DataTable
                DT.Columns.Add("Contexts")
                DT.Columns.Add("Fileds")
                DT.Columns.Add("Tables")
            End If
            vFZ = ""
            Newcol = New Collection

            update = ""
            vContext = ""
            mFID = ""
            vnum = 0

            vInfoID = 0

            strField = ""
            vcruData = 0

            ' A failed currency limit check ends the save before anything is written.
            If Not CheckCuyLimit() Then Return False

            ' Focus moves to btnHide before any designer control is read.
            Me.btnHide.Select()

            vsql = "Insert into S_Info(FNoteID) values ('" & NoteID & "') "

            ' The new S_Info row's identity, read by GetAutoID, becomes vInfoID. It is the default
            ' InfoID for new data and the key removed if the password prompt is cancelled.
            If Not ExecuteQuerys(vsql, ConnType.DATA, True) Then Return False

            vInfoID = GetAutoID()

            For k = 0 To drawDesigner.Items.Count - 1
                ' vnum and valVal are reset for every item; other per-item variables are assigned
                ' inside the cases.
                vnum = 0
                valVal = 0
                strField = drawDesigner.Items(k).Name
                selectControls = drawDesigner.Items(k).selectControls
                Select Case strField
                    Case "Date"
                        vDates = selectControls
                        ' An all-zero date stores an empty FContext but still sets vDate to
                        ' midnight today, and vDate later fills FRDate on a new S_BillManager row.
                        If vDates.year = 0 And vDates.month = 0 And vDates.day = 0 Then
                            update = ""
                            vDate = Now.ToString("yyyy-MM-dd")
                        Else
                            update = vDates.year & "-" & setZero(vDates.month) & "-" & setZero(vDates.day)
                            vDate = CDate(update)
                            vDate = vDate.ToString("yyyy-MM-dd")
                        End If
                        vContext = vDates.GID
                        mFID = vDates.FName
                        If mFID = "辅助日期" Then
                            vFZ = "fuzhudate"
                        End If


                        ' DataType 3 marks date values in S_Data.
                        vDriData = 3
                    Case "DropDown"
                        vdrop = selectControls
                        With vdrop
                            update = vdrop.txtContext.Text
                            vContext = vdrop.GID
                            mFID = vdrop.FName
                            vDriData = 0
                            ' vFZ tags the journal entry when the field is one of the 辅助资料1 or
                            ' 辅助资料2 fields; otherwise it is cleared.
                            If mFID = "辅助资料1" Then
                                vFZ = "fz1"
                            ElseIf mFID = "辅助资料2" Then
                                vFZ = "fz2"
                            Else
                                vFZ = ""
                            End If

                            If update <> "" Then
                                ' Only a single trailing line feed is removed from the drop-down
                                ' text.
                                If update.EndsWith(vbLf) Then update = update.Remove(update.Length - 1)
                            End If

                            If Me.IsUpdateToBase Then
                                ' getFileds and getTables map the control's FBaseClass and
                                ' FBaseItem to a column and table. Both must be non-empty for the
                                ' value to join the base-table update.
                                downTable = getFileds(.FBaseClass, .FBaseItem, True)
                                vtables = getTables(.FBaseClass)
                                If downTable <> "" And vtables <> "" Then
                                    If DT IsNot Nothing Then
                                        drvs = DT.NewRow
                                        drvs.Item("Contexts") = update
                                        drvs.Item("Fileds") = downTable
                                        drvs.Item("Tables") = vtables
                                        DT.Rows.Add(drvs)
                                    End If
                                    If arrTable IsNot Nothing Then
                                        If Not arrTable.Contains(vtables) Then arrTable.Add(vtables)
                                    End If

                                End If
                            End If
                        End With


                    Case "Edit"
                        vedit = selectControls
                        With vedit
                            update = vedit.rbMyTextBox.Text
                            mainText = vedit.lblmyHideLabel.Text
                            vContext = vedit.GID
                            mFID = vedit.FName
                            If mFID = "辅助资料1" Then
                                vFZ = "fz1"
                            ElseIf mFID = "辅助资料2" Then
                                vFZ = "fz2"
                            Else
                                vFZ = ""
                            End If

                            If update <> "" Then
                                If update.EndsWith(vbLf) Then update = update.Remove(update.Length - 1)
                            End If

                            ' Money and number modes store DataType 1 and parse the text with
                            ' vNes. vcruData keeps the last such number, which becomes FRJE when a
                            ' new S_BillManager row is inserted.
                            If vedit.showMode = mEdits.modes.money Or vedit.showMode = mEdits.modes.num Then
                                vDriData = 1
                                valVal = vNes(update.Trim)
                                vcruData = valVal
                            Else
                                vDriData = 0
                            End If
                            ' Auto-numbered edits also record their value through InsertAutoID
                            ' under this note and the control's GID.
                            If vedit.FAutoID = True Then
                                InsertAutoID(NoteID, vedit.GID, update)
                            End If
                        End With

                    Case "Label"

                        vFieldLab = selectControls
                        With vFieldLab
                            vContext = vFieldLab.GID
                            mFID = vFieldLab.FName
                            If mFID = "辅助资料1" Then
                                vFZ = "fz1"
                            ElseIf mFID = "辅助资料2" Then
                                vFZ = "fz2"
                            Else
                                vFZ = ""
                            End If

                            update = vFieldLab.LabText.Trim
                            vDriData = 0
                            ' Label is the only case that sets vnum to 1, so only labels are
                            ' stored with FIsShow = 1.
                            vnum = 1
                        End With
                    Case "Check"
                        checkc = selectControls
                        With checkc
                            vContext = checkc.GID
                            mFID = checkc.FName
                            ' The checked state is read from lblmylabel: any text stores "1",
                            ' empty text stores "0".
                            If checkc.lblmylabel.Text = "" Then
                                update = "0"
                            Else
                                update = "1"
                            End If
                            ' CheckState.Unchecked is 0, so checkbox rows get DataType 0.
                            vDriData = CheckState.Unchecked
                            vnum = 0
                        End With

                    Case "PassWord"
                        vlabel = selectControls
                        ' The prompt result decides the stored value: "-1" aborts the whole save,
                        ' an empty string falls back to _txtpwdBox, and anything else is used as
                        ' given.
                        vstr = PayPasswordValue()
                        If vstr = "-1" Then
                            ' A cancelled prompt takes back the rows this save has added so far.
                            ExecuteParams("Delete from S_Data where InfoID=? And FNoteID=?", ConnType.DATA, True, vInfoID, NoteID)
                            ExecuteParams("Delete from S_Info where InfoID=?", ConnType.DATA, True, vInfoID)
                            Return False
                        End If

                        With vlabel
                            vContext = vlabel.GID
                            mFID = vlabel.FName
                            If vstr = "" Then
                                .LabText = _txtpwdBox.Text
                                update = _txtpwdBox.Text
                            Else
                                update = vstr
                                .LabText = update
                            End If
                            ' The label, the stored value and _txtpwdBox end up holding the same
                            ' text.
                            _txtpwdBox.Text = .LabText
                            vDriData = 0
                            vnum = 0
                        End With

                    Case "Currency"
                        acunComp = selectControls
                        With acunComp
                            vContext = acunComp.GID
                            mFID = acunComp.FName
                            update = acunComp.CuyValue.ToString
                            ' Currency and Split store the text form in FContext and gIntVal in
                            ' FIntContext, both with DataType 1.
                            valVal = acunComp.gIntVal
                            vDriData = 1
                            vnum = 0
                        End With

                    Case "Split"
                        splitComp = selectControls
                        With splitComp
                            vContext = splitComp.GID
                            mFID = splitComp.FName
                            update = splitComp.CuyValue.ToString
                            valVal = splitComp.gIntVal
                            vDriData = 1
                            vnum = 0
                        End With

                    Case "QRCode"
                        qrComp = selectControls
                        With qrComp
                            vContext = qrComp.GID
                            mFID = qrComp.FName
                            ' QRCode sets neither vDriData nor vFZ, so both keep the values left
                            ' by the previous item in the loop.
                            update = qrComp.context
                            vnum = 0

                        End With

                End Select
                ' Line, Retangle and Image items produce no S_Data row and no journal entry.
                If strField <> "Line" And strField <> "Retangle" And strField <> "Image" Then
                    update = CheckSQL(update)

                    If plShowManager.Visible = True Then
                        ' The bill number in cbxBillNum selects the S_BillManager row whose InfoID
                        ' all fields are saved under. If no row matches, Rows(0) throws and the
                        ' Catch returns False.
                        dsMac = SelectRecord("select InfoID from S_BillManager where FNoteNum='" & CheckSQL(cbxBillNum.Text.Trim) & "' and FNoteID='" & NoteID & "'", ConnType.DATA, True)
                        InfoID = vNes(dsMac.Tables(0).Rows(0)!InfoID)
                        ' An enabled bill-number box inserts fresh S_Data rows; a disabled one
                        ' updates the existing rows matched by InfoID, note and FGuid.
                        If cbxBillNum.Enabled = True Then
                            vsql = "insert into S_Data (InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values ('" & InfoID & "','" & NoteID & "','" & CheckSQL(vContext) & "'," & vDriData & ",'" & CheckSQL(mFID) & "','" & update & "','" & strField & "'," & vnum & "," & valVal & ")"
                        Else
                            vsql = "update S_Data Set FContext='" & update & "',FIntContext=" & valVal & "  where InfoID=" & InfoID & " and FNoteID='" & NoteID & "' and FGuid='" & CheckSQL(vContext) & "' "
                        End If
                    Else
                        ' Trace with vInfoID = 10. If InfoID is 0, it becomes 10 and the row is
                        ' inserted. Every later item then sees InfoID 10 > 9 and inserts under 10.
                        ' A loaded InfoID of 7 is ≤ 9, so its rows are updated instead.
                        If InfoID = 0 Then
                            InfoID = vInfoID
                            vsql = "insert into S_Data (InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values ('" & InfoID & "','" & NoteID & "','" & CheckSQL(vContext) & "'," & vDriData & ",'" & CheckSQL(mFID) & "','" & update & "','" & strField & "'," & vnum & "," & valVal & ")"
                        Else
                            If InfoID <= vInfoID - 1 Then
                                vsql = "update S_Data Set FContext='" & update & "',FIntContext=" & valVal & "  where InfoID=" & InfoID & " and FNoteID='" & NoteID & "' and FGuid='" & CheckSQL(vContext) & "' "
                            ElseIf InfoID > vInfoID - 1 Then
                                vsql = "insert into S_Data (InfoID,FNoteID,FGuid,DataType,FName,FContext,TypeName,FIsShow,FIntContext) values ('" & vInfoID & "','" & NoteID & "','" & CheckSQL(vContext) & "'," & vDriData & ",'" & CheckSQL(mFID) & "','" & update & "','" & strField & "'," & vnum & "," & valVal & ")"

                            End If
                        End If

                    End If


                    If Not ExecuteQuerys(vsql, ConnType.DATA, True) Then Return False

                    ' Each journal entry packs GID;value;number;DataType;vFZ into one
                    ' semicolon-separated string for SaveJournal.
                    Newcol.Add(vContext & ";" & update & ";" & valVal & ";" & vDriData & ";" & vFZ, , Nothing, Nothing)

                End If

            Next

            If Me.IsUpdateToBase Then
                titles = ""
                strField = ""
                strId = ""
                update = ""
                vContext = ""
                ' Each base table gets one row written. Drop-downs sharing that table are combined
                ' into a single WHERE clause, column list, value list and SET list.
                For j = 0 To arrTable.Count - 1
                    vContext = ""
                    strField = ""
                    strId = ""
                    update = ""
                    vright = DT.Select("Tables = '" & arrTable(j) & "'")
                    If Not vright Is Nothing Then
                        vright1 = ""
                        For i As Integer = 0 To vright.Length - 1
                            vright1 = CheckSQL(Fun.Nes(vright(i).Item("Contexts")))
                            If vright1 <> "" Then
                                ' Every non-empty value joins the match condition, including a
                                ' second value for a column already listed.
                                vContext = vContext & Fun.Nes(vright(i).Item("Fileds")) & " = '" & vright1 & "' and "

                            End If
                            titles = Fun.Nes(vright(i).Item("Fileds")) & ","
                            ' Only the first non-empty value for each column goes into the insert
                            ' and SET lists.
                            If Not strField.Contains(titles) Then
                                If vright1 <> "" Then
                                    strField = strField & titles
                                    strId = strId & "'" & vright1 & "',"
                                    update = update & vright(i).Item("Fileds") & " = '" & vright1 & "',"
                                End If

                            End If
                        Next

                    End If
                    If strField <> "" Then
                        strField = strField.Remove(strField.Length - 1)
                    End If
                    If strId <> "" Then
                        strId = strId.Remove(strId.Length - 1)

                    End If
                    If update <> "" Then
                        update = update.Remove(update.Length - 1)
                    End If
                    If vContext <> "" Then
                        ' The 4 characters removed are the trailing "and ". For example, "A = 'x'
                        ' and B = 'y' and " becomes "A = 'x' and B = 'y' ". With no values the
                        ' condition is " 1=1 ".
                        vContext = vContext.Remove(vContext.Length - 4)
                    Else
                        vContext = " 1=1 "
                    End If
                    ' And binds tighter than Or here. Because the three lists are filled together,
                    ' the table is written whenever at least one drop-down for it had a value.
                    If strField.Trim = "" = False And strId.Trim = "" = False Or update.Trim = "" = False Then
                        ' A base row matching all the values is updated; otherwise a new row is
                        ' inserted with the collected columns. The results of these two statements
                        ' are not checked.
                        vrs = SelectRecord("Select * from " & arrTable(j) & " where " & vContext & "", ConnType.DATA, True).Tables(0)
                        If vrs.Rows.Count > 0 Then
                            ExecuteQuerys("Update " & arrTable(j) & " set " & update.Trim & " where " & vContext, ConnType.DATA, True)
                        Else
                            ExecuteQuerys("Insert into " & arrTable(j) & "(" & strField & ") values (" & strId.Trim & ")", ConnType.DATA, True)
                        End If


                    End If

                Next
            End If

            Dim dtManager As DataTable = SelectRecord("Select * From S_BillManager Where FNoteID='" & NoteID & "' And InfoID=" & InfoID, ConnType.DATA, True).Tables(0)
            If dtManager Is Nothing Then Return False
            ' A missing manager row is created as state 0 and dated today, with the current user
            ' as both FWho and FWhoNewBill.
            If dtManager.Rows.Count = 0 Then
                vsql = "Insert Into S_BillManager(FNoteID,InfoID,FDate,BillState,FWho,FWhoNewBill,FJournalID,FRJE,FRDate) Values ('" & NoteID & "'," & InfoID & ",'" & Now.ToString("yyyy-MM-dd") & "',0,'" & mUserName & "','" & mUserName & "'," & mJournalID & "," & vcruData & ",'" & vDate & "')"
            Else
                If plShowManager.Visible = True Then

                    ' FGetDate takes the later of today and BuyBillTime: a BuyBillTime after today
                    ' is kept, and an earlier or equal one gives today.
                    If BuyBillTime <> "" Then

                        BuyBillTime1 = Now.ToString("yyyy-MM-dd")
                        CurrentTime = DateTime.Parse(BuyBillTime1)
                        QueryTime = DateTime.Parse(BuyBillTime)
                        Compare = DateTime.Compare(CurrentTime, QueryTime)
                        If Compare < 0 Then
                            setTime = QueryTime
                        Else
                            setTime = CurrentTime
                        End If
                    Else
                        setTime = Now
                    End If

                    ' Only a blank status label also resets BillState to 0; both branches set
                    ' FState to 1 and record cbxGetUser as FWho.
                    If lblShowStatus.Text.Trim = "" Then
                        vsql = "Update S_BillManager Set FJournalID=" & mJournalID & ",BillState=0,FWho='" & CheckSQL(cbxGetUser.Text) & "',FGetDate='" & setTime.ToString("yyyy-MM-dd") & "',FState=1 Where FNoteID='" & NoteID & "' And InfoID=" & InfoID

                    Else
                        vsql = "Update S_BillManager Set FJournalID=" & mJournalID & ",FWho='" & CheckSQL(cbxGetUser.Text) & "',FGetDate='" & setTime.ToString("yyyy-MM-dd") & "',FState=1 Where FNoteID='" & NoteID & "' And InfoID=" & InfoID
                    End If

                End If
            End If

            If Not ExecuteQuerys(vsql, ConnType.DATA, True) Then Return False

            ' The note name is replaced by deleting any existing S_NoteName row and then inserting
            ' the current NoteName.
            vsql = "Delete from S_NoteName where FNoteID='" & NoteID & "'"
            If ExecuteQuerys(vsql, ConnType.DATA, True) Then vsql = "Insert Into S_NoteName (FNoteID,FNoteName) Values ('" & NoteID & "','" & CheckSQL(NoteName) & "')"
            If Not ExecuteQuerys(vsql, ConnType.DATA, True) Then Return False

            ' The journal gets the collected entries only when at least one field was stored, and
            ' it is keyed by Me.InfoID as set during the loop.
            If Newcol.Count > 0 Then SaveJournal(Fun.NoteID, Newcol, Me.InfoID)

            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try

    End Function
    Private Function getDtPayPwd() As DataTable
        ' Returns the S_PayPassword table, or Nothing when the query returns nothing, the table is
        ' empty or an error occurs, so callers must test for Nothing.
        Try
            Dim dt As DataTable
            Dim ds As DataSet
            ds = SelectRecord("select * from S_PayPassword ", ConnType.DATA, True)

            If ds Is Nothing Then
                Return Nothing
            End If
            dt = ds.Tables(0)
            If dt.Rows.Count <= 0 Then
                Return Nothing
            End If
            Return dt
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    '获取机器名称
    Private Function getMachineName() As String
        ' Returns CobMachineName from the first S_CobMachine row, or "" when there is no row or
        ' the query fails.
        Try
            Dim dt As DataTable
            Dim ds As DataSet
            ds = SelectRecord("select * from S_CobMachine", ConnType.DATA, True)

            If ds Is Nothing Then
                Return ""
            End If
            dt = ds.Tables(0)
            If dt.Rows.Count <= 0 Then
                Return ""
            End If
            Return Nes(dt.Rows(0).Item("CobMachineName"))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function


End Class
