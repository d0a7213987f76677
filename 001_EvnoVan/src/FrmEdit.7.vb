' Loads a cashier journal entry into the bill designer's controls and handles several toolbar
' commands of the bill editing form. getJournalData reads the journal row by ID and the
' field-to-control mapping for the current note and bill type. It pairs each journal value with
' the GID of a designer control, then walks drawDesigner.Items and pushes each value into the
' matching control and into the Fun.tAct* store keyed by that control's Tag.
' JournalGetReturnInfoID maps a journal ID to an S_BillManager InfoID, giving -1 when none is
' found. The other handlers open dialogs for the current note, and reuse one bill-query window
' (_frmShowBill), shown as an MDI child of _Main.
Imports CommonClass.ModCommon
Imports System.Math

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

#Region " 变量类型定义 "

    '处方类型(要判断)
    Private Enum pTypes
        Name = 0                'w
        Acct = 1                'w
        Bank = 2                'w
        LinkMan = 3
        Tel = 4
        Province = 5
        City = 6
        District = 7
        Address = 8             'w
        Dec = 9
    End Enum

    Private Enum eBType
        Use = 0     'LawStruct.Action = 30
        Summ = 1    'LawStruct.Action = 40
        BDef = 2    'LawStruct.Action = 50
    End Enum

#End Region

#Region " 日记部分 "

    ''' <summary> 设置 日记数据 </summary>
    ''' <param name="_JournalID"></param>
    Public Sub getJournalData(ByVal _JournalID As Integer, ByVal _JournalType As Integer, ByVal _noteID As String)
        ' Any exception during the load, including a failed query or a malformed date, is logged
        ' and reported with code CN00120. Controls already filled before the failure keep their
        ' new values.
        Try
            Dim strSelect As String = ""

            Dim dbConn As DataTable = Nothing
            Dim dbConn1 As DataTable = Nothing

            Dim sDate As String = ""                '1.日期日期
            Dim sOpposite As String = ""            '2.科目方向
            Dim sSettlement As String = ""          '3.结算
            Dim sDebitMoney As String = ""          '4.借方
            Dim sSummary As String = ""             '5.摘要
            Dim sDepartMent As String = ""          '6.部门
            Dim sBType As String = ""               '7.业务类型
            Dim sCashierNum As String = ""          '8.票据号
            Dim sVoucherNum As String = ""          '9.凭证号
            Dim sSettlementNum As String = ""       '10.结算号
            Dim sCreditMoney As String = ""         '11.贷方
            Dim sCheckProject As String = ""        '12.核算项目
            Dim sPersonnel As String = ""           '13.制单员

            Dim strSumMoney As String = ""  '金额

            '原
            strSelect = "Select * from S_CNJournal where FID=" & _JournalID & ""
            ' Only the first matching row is read; when no journal row matches, every field stays
            ' an empty string.
            dbConn = SelectRecord(strSelect).Tables(0)
            If (Not dbConn Is Nothing) AndAlso dbConn.Rows.Count > 0 Then
                sDate = Nes(dbConn.Rows(0).Item("AddDate"))                '1.日期日期
                sOpposite = Nes(dbConn.Rows(0).Item("Opposite"))           '2.科目方向
                sSettlement = Nes(dbConn.Rows(0).Item("Settlement"))       '3.结算
                sDebitMoney = Nes(dbConn.Rows(0).Item("DebitMoney"))       '4.借方
                sSummary = Nes(dbConn.Rows(0).Item("Summary"))             '5.摘要
                sDepartMent = Nes(dbConn.Rows(0).Item("DepartMent"))       '6.部门
                sBType = Nes(dbConn.Rows(0).Item("BType"))                 '7.业务类型
                sCashierNum = Nes(dbConn.Rows(0).Item("CashierNum"))       '8.票据号
                sVoucherNum = Nes(dbConn.Rows(0).Item("VoucherNum"))       '9.凭证号
                sSettlementNum = Nes(dbConn.Rows(0).Item("SettlementNum")) '10.结算号
                sCreditMoney = Nes(dbConn.Rows(0).Item("CreditMoney"))     '11.贷方
                sCheckProject = Nes(dbConn.Rows(0).Item("CheckProject"))   '12.核算项目
                sPersonnel = Nes(dbConn.Rows(0).Item("Personnel"))         '13.制单员
            End If

            '新
            '2016.10.21修改
            '此处在执行查询的时候需要加上当前单据的单据id
            strSelect = "Select * from S_CNConnectSysBill b" & _
                        " left join S_CNConnectSysField f on b.FID=f.FConnectID" & _
                        " where b.FNoteID='" & Replace(_noteID, "'", "''") & "' And FType=" & _JournalType & ""  '单据ID
            ' The mapping row is looked up by note ID and bill type. Each of its F...Guid columns
            ' holds the GID of the designer control that should show the matching journal field.
            dbConn1 = SelectRecord(strSelect).Tables(0)
            ' When no mapping row exists, no GID is appended, so the values reach the loop below
            ' without a comma.
            If (Not dbConn1 Is Nothing) AndAlso dbConn1.Rows.Count > 0 Then
                ' Each value becomes "value,GID". The GID goes last so the loop can split at the
                ' last comma and keep any comma inside the value.
                sDate &= "," & Nes(dbConn1.Rows(0).Item("FDateGuid"))             '1.日期日期
                sOpposite &= "," & Nes(dbConn1.Rows(0).Item("FOppositeGuid"))     '2.科目方向
                sSettlement &= "," & Nes(dbConn1.Rows(0).Item("FSettlementGuid")) '3.结算
                '借方 贷方处理 是否有金额
                ' strSumMoney 记录当前数值为 借方还是贷方数值
                If Convert.ToDouble(vNes(sDebitMoney)) <> 0 Then

                    ' Only one amount is passed on. It is the debit with the debit GID when the
                    ' debit converts to nonzero, otherwise the credit with the credit GID: debit
                    ' "0" and credit "250" give "250,<credit GID>".
                    strSumMoney = sDebitMoney & "," & Nes(dbConn1.Rows(0).Item("FDebitMoneyGuid"))    '4.借方
                Else
                    strSumMoney = sCreditMoney & "," & Nes(dbConn1.Rows(0).Item("FCreditMoneyGuid"))  '11.贷方
                End If

                sSummary &= "," & Nes(dbConn1.Rows(0).Item("FSummaryGuid"))               '5.摘要
                sDepartMent &= "," & Nes(dbConn1.Rows(0).Item("FDepartMentGuid"))         '6.部门
                sBType &= "," & Nes(dbConn1.Rows(0).Item("FBTypeGuid"))                   '7.业务类型
                sCashierNum &= "," & Nes(dbConn1.Rows(0).Item("FCashierNumGuid"))         '8.票据号
                sVoucherNum &= "," & Nes(dbConn1.Rows(0).Item("FVoucherNumGuid"))         '9.凭证号
                sSettlementNum &= "," & Nes(dbConn1.Rows(0).Item("FSettlementNumGuid"))   '10.结算号
                sCheckProject &= "," & Nes(dbConn1.Rows(0).Item("FCheckProjectGuid"))     '12.核算项目
                sPersonnel &= "," & Nes(dbConn1.Rows(0).Item("FPostUserGuid"))            '13.制单员
            End If

            '添加到集合中 (数据以逗号分隔 guid,值)
            Dim mCol As New Collection         '将单据中的所有字段控件添加到集合中，从集合中提取
            ' Twelve entries are added: eleven text fields plus the single amount, while the
            ' separate debit and credit strings are not added. The order does not decide where a
            ' value goes, because matching is by GID.
            mCol.Add(sDate)                 '1
            mCol.Add(sOpposite)
            mCol.Add(sSettlement)
            mCol.Add(sSummary)
            mCol.Add(sDepartMent)
            mCol.Add(sBType)
            mCol.Add(sCashierNum)
            mCol.Add(sVoucherNum)
            mCol.Add(sSettlementNum)
            mCol.Add(sCheckProject)
            mCol.Add(sPersonnel)                 '13
            mCol.Add(strSumMoney)


            Dim _dCode As String = ""
            Dim _value As String = ""

            Dim dValue As Double = 0

            Dim colValue As String = ""
            Dim aryValue() As String = Nothing

            For i As Integer = 1 To mCol.Count
                colValue = mCol.Item(i)

                ' Splitting at the last comma turns "12.5,<GID>" into value "12.5" and code
                ' "<GID>", and a summary "a,b,<GID>" keeps "a,b" as its value.
                Dim iComma As Integer = colValue.LastIndexOf(",")
                If iComma >= 0 Then
                    aryValue = New String() {colValue.Substring(0, iComma), colValue.Substring(iComma + 1)}
                Else
                    aryValue = New String() {colValue}
                End If

                ' _dCode and _value are reassigned only when a comma was found. dValue is the
                ' numeric form used by the amount controls and is 0 for non-numeric text.
                If aryValue.Length >= 2 Then
                    _dCode = aryValue(1)  'guid 
                    _value = aryValue(0)  '值
                    If IsNumeric(_value) Then
                        dValue = Convert.ToDouble(_value)
                    Else
                        dValue = 0
                    End If

                End If

                '2017.2.28添加修复主单日期 类型为时间的时候 只有年 月00
                For ii As Integer = 0 To drawDesigner.Items.Count - 1
                    ' Every designer item is compared with the current code, so a value reaches
                    ' each control whose GID equals it. The item Name decides which control class
                    ' selCtrl is cast to.
                    Dim selCtrl As Control = drawDesigner.Items.Item(ii).selectControls
                    Select Case drawDesigner.Items.Item(ii).Name '(只要有控件改变 弹出保存)
                        Case "Date" 'Date '控件加载完毕之后 添加日期控件 name
                            Dim _Date As Dates = selCtrl

                            If _dCode = _Date.GID Then
                                Dim _value_d As String = _value

                                With _Date

                                    ' An empty date resets year, month and day to 0, and further
                                    ' down it also blanks the three display labels.
                                    If _value_d = "" Then
                                        .year = 0
                                        .month = 0
                                        .day = 0
                                    Else
                                        ' A non-empty value needs at least three "-"-separated
                                        ' parts, assigned as year, month and day. Fewer parts
                                        ' raise an exception that is caught at the end of the
                                        ' method.
                                        Dim Arr() As String = _value_d.Split("-")
                                        .year = Arr(0)
                                        .month = Arr(1)
                                        .day = Arr(2)
                                    End If

                                    ' Once year, month and day are set, each listed format is
                                    ' written back to the property unchanged. A format not listed
                                    ' here is not reassigned.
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
                                    If _value_d = "" Then
                                        .lblShowYear.Text = ""
                                        .lblShowMonth.Text = ""
                                        .lblShowDay.Text = ""
                                    End If

                                    ' The stored date is rebuilt from the control's parts, so an
                                    ' empty date is stored as "0-0-0".
                                    With Fun.tActDate(.Tag)

                                        .Value = _Date.year & "-" & _Date.month & "-" & _Date.day
                                    End With

                                End With

                            End If
                        Case "DropDown" 'DropDown

                            Dim _dropDown As myDropDown = selCtrl

                            If _dCode = _dropDown.GID Then
                                ' The value goes into both the text box and the hidden label
                                ' before sLeave runs. The stored value is then read back from the
                                ' text box and trimmed.
                                _dropDown.txtContext.Text = _value
                                _dropDown.lblHideShow.Text = _value
                                _dropDown.sLeave()
                                Fun.tActDropDown(_dropDown.Tag).Value = _dropDown.txtContext.Text.Trim
                            End If

                        Case "Edit" 'Edit
                            Dim _myEdit As mEdits = selCtrl

                            If _dCode = _myEdit.GID Then
                                _myEdit.context = _value
                                ' The change handling and postfix run only for non-empty text. The
                                ' stored value is the control's context either way.
                                If _myEdit.rbMyTextBox.Text.Trim <> "" Then  '不为空 保存
                                    _myEdit.gChanges()
                                    _myEdit.choosePre()
                                    If _myEdit.getPostfix <> "" Then
                                        _myEdit.lblmyHideLabel.Text &= _myEdit.getPostfix
                                    End If
                                End If

                                Fun.tActEdit(_myEdit.Tag).Value = _myEdit.context

                            End If

                        Case "Currency" 'Currency
                            Dim _AcctCuy As AcctCuy = selCtrl

                            If _dCode = _AcctCuy.GID Then
                                ' The currency control is formatted from the numeric value, so
                                ' non-numeric text shows as 0. The stored value comes from
                                ' gIntVal, not from dValue.
                                _AcctCuy.FormatString(dValue)

                                Fun.tActCurrency(_AcctCuy.Tag).Value = _AcctCuy.gIntVal

                            End If

                        Case "Split" 'Split
                            Dim _split As AcctSplit = selCtrl

                            If _dCode = _split.GID Then

                                ' A nonzero numeric value is formatted and stored as a number.
                                ' Zero or non-numeric text is passed on as the original string.
                                If dValue <> 0 Then
                                    _split.FormatString(dValue)

                                    Fun.tActSplit(_split.Tag).Value = dValue

                                Else
                                    _split.FormatString(_value)

                                    Fun.tActSplit(_split.Tag).Value = _value
                                End If
                            End If

                        Case "Check" 'Check
                            Dim _chk As myCheck = selCtrl
                            If _dCode = _chk.GID Then
                                ' Only the exact text "0" clears the check; any other value,
                                ' including an empty string, sets it.
                                If _value = "0" Then
                                    _chk.signStyle = False
                                Else : _chk.signStyle = True
                                End If
                            End If

                        Case "Label" 'Label
                            Dim _label As mLabels = selCtrl
                            If _dCode = _label.GID Then

                                _label.LabText = _value

                            End If

                        Case "PassWord" 'Password
                            Dim _pass As mLabels = selCtrl
                            If _dCode = _pass.GID Then

                                _pass.LabText = _value
                                ' A password value also fills the form's _txtpwdBox besides the
                                ' label control.
                                _txtpwdBox.Text = _value

                            End If
                        Case "QRCode" 'ucQRCode
                            Dim _qr As QRCode = selCtrl

                            If _dCode = _qr.GID Then

                                ' The image is regenerated from the new context right after it is
                                ' set.
                                _qr.context = _value
                                _qr.getQRCodeImage()

                            End If

                    End Select
                Next
                ' sSum runs once per collection entry, after that entry has been applied to every
                ' control.
                sSum()
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")  '数据错误：单据通过类型获取日记数据 
        End Try
    End Sub

    ''' <summary> 通过日记ID获取对应的信息ID </summary>
    Private Function JournalGetReturnInfoID(ByVal _jID As Integer) As Integer
        ' Returns the InfoID of the first S_BillManager row linked to the journal. It gives -1
        ' when there is no such row or the query throws.
        Try

            Dim _dtInfoUp As DataTable = Nothing

            Dim _iInfoID As Integer = -1
            Dim _sSql As String = ""
            _sSql = "Select * from S_BillManager where FJournalID=" & _jID & ""

            _dtInfoUp = SelectRecord(_sSql).Tables(0)
            If (Not _dtInfoUp Is Nothing) AndAlso _dtInfoUp.Rows.Count > 0 Then
                _iInfoID = _dtInfoUp.Rows(0).Item("InfoID")  'infoID

            End If

            Return _iInfoID ' 返回 infoID

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return -1
        End Try

    End Function

#End Region

    Private Sub tsRepeatBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsRepeatBill.Click
        ' Any failing statement is skipped silently and execution goes on with the next one.
        On Error Resume Next
        '重复制单
        Dim dom As New FrmRepeatBill
        ' The repeat dialog works on the note currently held in Fun. It is shown modally and
        ' disposed once it closes.
        dom.tNoteID = Fun.NoteID
        dom.ShowDialog()
        dom.Dispose()
    End Sub

    Private Sub tsmWLDBD_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsmWLDBD.Click

        Try


        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try

    End Sub

    Private Sub tsDataBridge_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsDataBridge.Click
        Try
            ' A new bridge dialog is created per click with the current note name, shown modally
            ' and disposed when closed.
            Dim dBridge As New DataBridge1
            dBridge.NoteName = _NoteName
            dBridge.ShowDialog()
            dBridge.Dispose()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub


    Private Sub tsBillDemand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsBillDemand.Click
        Dim _FrmBillDemand As FrmBillDemand     '单据选择返回
        Try
            '传值的话 定义一个FrmBillDemand变量 
            _FrmBillDemand = Nothing

            ' One query window is kept in _frmShowBill across clicks. It is rebuilt only when it
            ' was never created or has been disposed.
            If _frmShowBill Is Nothing OrElse _frmShowBill.IsDisposed Then
                _FrmBillDemand = New FrmBillDemand

                _frmShowBill = New FrmShowBillDemand(_FrmBillDemand)

            End If

            ' A hidden window gets a fresh filter dialog each time, and the old one is disposed
            ' first so its earlier choices are not reused.
            If _frmShowBill.Visible = False Then

                _frmShowBill.BillFltTemp.Dispose()  '释放窗体
                _frmShowBill.BillFltTemp = Nothing  '分配内存
                _FrmBillDemand = New FrmBillDemand
                _frmShowBill.BillFltTemp = _FrmBillDemand

            End If

            ' When the window is already showing, it is brought to the front and no new query is
            ' asked for.
            If _frmShowBill.Visible Then
                _frmShowBill.Activate()
                Exit Sub
            End If

            '判断用户是否选择
            If _frmShowBill.BillFltTemp.ShowDialog() <> System.Windows.Forms.DialogResult.OK Then
                '没有选择就返回
                Exit Sub
            End If

            ' _FrmBillDemand holds the dialog created in this call. Nothing is loaded without it,
            ' or without _Main to host the window.
            If _FrmBillDemand Is Nothing Then Exit Sub

            If _Main Is Nothing Then Exit Sub

            ' The filter dialog gets a reference back to the window it fills.
            _FrmBillDemand.FShowBillDemand = _frmShowBill

            With _frmShowBill
                If Not .IsDisposed Then
                    Me.Cursor = Cursors.WaitCursor

                    '加载菜单
                    .dgvInfo.DataSource = Nothing   '必须先将值清空 避免单据添加完毕之后记录取消

                    ' The filter grid becomes DataInfo, and loadData builds Billdt from it.
                    ' loadInfo and loadCount run only after the solution name and ID are set.
                    .DataInfo = _FrmBillDemand.dgvInfo       ' 传值
                    .Billdt = .loadData(.DataInfo)             '加载日记数据
                    .SoluctionName = _FrmBillDemand.cbChooseSolution.Text       '传值单据名称，方案名称
                    .SoluctionID = _FrmBillDemand.cbChooseSolution.SelectedValue    '传值方案索引号

                    .loadInfo(True)

                    .loadCount()        '日记数量统计

                    .SoluctionBillName = ""  '单据加载时 加载方案名称包含的单据名称
                    ' Bill names start at grid row 1, so row 0 is left out, and each name is
                    ' followed by "+": rows 1 and 2 holding X and Y give "X+Y+".
                    For i As Integer = 1 To _FrmBillDemand.dgvInfo.Rows.Count - 1
                        .SoluctionBillName += _FrmBillDemand.dgvInfo.Rows(i).Cells(0).Value & "+"
                    Next

                    ' The wait cursor is set and reset only inside the not-disposed branch. The
                    ' catch below also resets it if loading throws.
                    Me.Cursor = Cursors.Default
                End If

                ' Shown modeless as an MDI child of _Main.
                .MdiParent = _Main
                .Show()
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Me.Cursor = Cursors.Default
            MsgShow(ex, "61007", "", "")

        End Try
    End Sub

End Class
