Imports System.Threading
Imports CommonClass

Public Class FrmFilter
    ''' <summary>
    ''' Holds the S_PartProperty rows loaded by the constructor, then the filtered S_Data rows once
    ''' AfterFilterData has run.
    ''' </summary>
    Dim ds As DataSet
    Dim dt As DataTable
    ''' <summary>
    ''' Bill note ID to query. When it is empty, every query falls back to NoteID; when it is set,
    ''' that bill type is used instead of NoteID.
    ''' </summary>
    Dim bill As String = ""
    ''' <summary>
    ''' Result form that receives the filtered table. It is either passed into the constructor or
    ''' created there from the part-property table.
    ''' </summary>
    Dim _frm As frmDemand
    Dim dv As DataView
    ''' <summary>
    ''' Worker thread started by HandleThread. threadLoad joins it straight away, so at most one
    ''' runs at a time, and the UI waits for it.
    ''' </summary>
    Dim _thLoad As Thread
    ''' <summary>
    ''' Returning No closes the form when it is shown as a dialog. Nothing is queried and the result
    ''' form is left untouched.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub
    ''' <summary>
    ''' The from/to pickers only take part in the query through the rbnCustom branch, so they are
    ''' enabled only while that option is checked.
    ''' </summary>
    Private Sub rbnCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnCustom.CheckedChanged
        If rbnCustom.Checked = True Then
            DateFrom.Enabled = True
            DateTo.Enabled = True
        Else
            DateFrom.Enabled = False
            DateTo.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Fills the three pairs of field combos from the S_Data field definitions of one bill type.
    ''' The type is billID when given, otherwise NoteID. Both pickers are reset to the current time
    ''' first.
    ''' </summary>
    Private Sub loadInfo(Optional ByVal billID As String = "")
        Try
            DateFrom.Value = Now()
            DateTo.Value = Now()
            ' DISTINCT on DataType and FName means each field name appears once per data type. The
            ' result is also checked for Nothing before any rows are read.
            Dim dt As DataTable = SelectRecord("select distinct DataType,FName from S_Data where FIsShow=0 And FNoteID='" & IIf(billID = "", NoteID, billID) & "'", ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            ' DataType 0 rows feed the text combos, 1 the money combos and 3 the date combos.
            ' Other DataType values get no combo. The same name goes into both combos of a pair,
            ' so two conditions can be set on the same field type.
            Dim drText() As DataRow = dt.Select("DataType=0")
            Dim sTemp As String = ""
            If drText.Length > 0 Then
                For i As Integer = 0 To drText.Length - 1
                    sTemp = Nes(drText(i).Item("FName"))
                    cbText1.Items.Add(sTemp)
                    cbText2.Items.Add(sTemp)
                Next
            End If
            Dim drMoney() As DataRow = dt.Select("DataType=1")
            If drMoney.Length > 0 Then
                For i As Integer = 0 To drMoney.Length - 1
                    sTemp = Nes(drMoney(i).Item("FName"))
                    cbMoney1.Items.Add(sTemp)
                    cbMoney2.Items.Add(sTemp)
                Next
            End If
            Dim drDate() As DataRow = dt.Select("DataType=3")
            If drDate.Length > 0 Then
                For i As Integer = 0 To drDate.Length - 1
                    sTemp = Nes(drDate(i).Item("FName"))
                    cbDate1.Items.Add(sTemp)
                    cbDate2.Items.Add(sTemp)
                Next
            End If
        Catch ex As Exception
            ' A failure is logged and shown, and the combos keep whatever items were added before
            ' it. The constructor carries on regardless.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "58001", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Index 0 counts as "no field". Going back to it disables the relation combo and resets it to
    ''' 0, which in turn fires the relation handler and disables the value box. This chain keeps a
    ''' stale value from being typed for an unselected field.
    ''' </summary>
    Private Sub cbText1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbText1.SelectedIndexChanged
        If cbText1.SelectedIndex <> 0 Then
            cbTextRelation1.Enabled = True
        Else
            cbTextRelation1.Enabled = False
            cbTextRelation1.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbText2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbText2.SelectedIndexChanged
        If cbText2.SelectedIndex <> 0 Then
            cbTextRelation2.Enabled = True
        Else
            cbTextRelation2.Enabled = False
            cbTextRelation2.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbMoney1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMoney1.SelectedIndexChanged
        If cbMoney1.SelectedIndex <> 0 Then
            cbMoneyRelation1.Enabled = True
        Else
            cbMoneyRelation1.Enabled = False
            cbMoneyRelation1.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbMoney2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMoney2.SelectedIndexChanged
        If cbMoney2.SelectedIndex <> 0 Then
            cbMoneyRelation2.Enabled = True
        Else
            cbMoneyRelation2.Enabled = False
            cbMoneyRelation2.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbDate1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDate1.SelectedIndexChanged
        If cbDate1.SelectedIndex <> 0 Then
            cbDateRelation1.Enabled = True
        Else
            cbDateRelation1.Enabled = False
            cbDateRelation1.SelectedIndex = 0
        End If
    End Sub

    Private Sub cbDate2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDate2.SelectedIndexChanged
        If cbDate2.SelectedIndex <> 0 Then
            cbDateRelation2.Enabled = True
        Else
            cbDateRelation2.Enabled = False
            cbDateRelation2.SelectedIndex = 0
        End If
    End Sub

    ''' <summary>
    ''' For text fields, relation indexes 1 to 4 (equals, not equals, contains, not contains) each
    ''' need one value. Index 0 means no condition, so the box is disabled.
    ''' </summary>
    Private Sub cbTextRelation1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTextRelation1.SelectedIndexChanged
        If cbTextRelation1.SelectedIndex = 0 Then
            txtText1Value1.Enabled = False
        Else
            txtText1Value1.Enabled = True
        End If
    End Sub

    Private Sub cbTextRelation2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbTextRelation2.SelectedIndexChanged
        If cbTextRelation2.SelectedIndex = 0 Then
            txtText2Value1.Enabled = False
        Else
            txtText2Value1.Enabled = True
        End If
    End Sub

    ''' <summary>
    ''' Relation 7 is the range case and is the only one that uses the second value box, as the
    ''' lower and upper bounds. Indexes 1 to 6 use only the first box, and 0 uses neither. getInfoId
    ''' relies on the same index numbering.
    ''' </summary>
    Private Sub cbMoneyRelation1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMoneyRelation1.SelectedIndexChanged
        If cbMoneyRelation1.SelectedIndex = 0 Then
            txtMoney1Value1.Enabled = False
            txtMoney1Value2.Enabled = False
        ElseIf cbMoneyRelation1.SelectedIndex = 7 Then
            txtMoney1Value1.Enabled = True
            txtMoney1Value2.Enabled = True
        Else
            txtMoney1Value1.Enabled = True
            txtMoney1Value2.Enabled = False
        End If
    End Sub

    Private Sub cbMoneyRelation2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbMoneyRelation2.SelectedIndexChanged
        If cbMoneyRelation2.SelectedIndex = 0 Then
            txtMoney2Value1.Enabled = False
            txtMoney2Value2.Enabled = False
        ElseIf cbMoneyRelation2.SelectedIndex = 7 Then
            txtMoney2Value1.Enabled = True
            txtMoney2Value2.Enabled = True
        Else
            txtMoney2Value1.Enabled = True
            txtMoney2Value2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same index scheme as the money relations: 7 turns on both pickers for an inclusive range.
    ''' </summary>
    Private Sub cbDateRelation1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDateRelation1.SelectedIndexChanged
        If cbDateRelation1.SelectedIndex = 0 Then
            txtDate1Value1.Enabled = False
            txtDate1Value2.Enabled = False
        ElseIf cbDateRelation1.SelectedIndex = 7 Then
            txtDate1Value1.Enabled = True
            txtDate1Value2.Enabled = True
        Else
            txtDate1Value1.Enabled = True
            txtDate1Value2.Enabled = False
        End If
    End Sub

    Private Sub cbDateRelation2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbDateRelation2.SelectedIndexChanged
        If cbDateRelation2.SelectedIndex = 0 Then
            txtDate2Value1.Enabled = False
            txtDate2Value2.Enabled = False
        ElseIf cbDateRelation2.SelectedIndex = 7 Then
            txtDate2Value1.Enabled = True
            txtDate2Value2.Enabled = True
        Else
            txtDate2Value1.Enabled = True
            txtDate2Value2.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' OK runs the whole filter synchronously through threadLoad, which closes the dialog itself
    ''' when it succeeds.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        threadLoad()
    End Sub
    ''' <summary>
    ''' The thread is a background thread, so it cannot keep the process alive on exit. If creating
    ''' or starting it throws, the error is only logged and _thLoad keeps its earlier value.
    ''' </summary>
    Private Sub HandleThread()
        Try
            _thLoad = New Thread(AddressOf AfterFilterData)
            _thLoad.IsBackground = True
            _thLoad.Start()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 字段条件：票据中名为 fieldName 的字段满足 expr（每个条件单独成子查询，多个条件可同时成立）。
    ''' </summary>
    Private Function FieldCond(ByVal fieldName As String, ByVal expr As String) As String
        ' Each condition is its own IN subquery on InfoID, because every field of a bill is a
        ' separate S_Data row. For example, "Amount > 100" plus "Customer contains x" keeps bill 7
        ' only if one row of bill 7 satisfies the first test and another row satisfies the second.
        ' Putting both tests on the same row would never match.
        Return " and d.InfoID in (select InfoID from S_Data where FIsShow=0 and FName='" & CheckSQL(fieldName) & "' and " & expr & ")"
    End Function

    ''' <summary>
    ''' Returns the comma-separated InfoIDs of the bills that pass the period, state, field,
    ''' bill-number, user and bill-type conditions. For example, matching rows 3, 5 and 9 give
    ''' "3,5,9". It returns "" when nothing matches or on any error.
    ''' </summary>
    Private Function getInfoId() As String
        Try
            Dim sQuery As String
            ' The joins bring in BillState and FNoteNum, from S_BillManager and S_NoteName, so
            ' those columns can be filtered alongside the S_Data columns.
            sQuery = "select distinct d.InfoID from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID) left join S_NoteName n on d.FNoteID=n.FNoteID " & _
                "where FIsShow=0 "
            ' Only the first checked period option applies. Year and month are compared as text
            ' against the current values, and the remaining options use #yyyy-MM-dd# date
            ' literals.
            If rbnAll.Checked = True Then   '全部
                'NULL
            ElseIf rbnYear.Checked = True Then
                sQuery += " And year(FDate)='" & Now.Year.ToString & "' "
            ElseIf rbnMonth.Checked = True Then
                sQuery += " And year(FDate)='" & Now.Year.ToString & "' And month(FDate)='" & Now.Month.ToString & "' "
            ElseIf rbnWeek.Checked = True Then
                ' The week starts on the most recent Monday, and the end date lands on the
                ' following Monday. On a Wednesday, for example, the range is 2 days back to 5
                ' days ahead, and both bounds are inclusive.
                Dim dtBeg, dtEnd As Date
                Select Case Now.DayOfWeek
                    Case DayOfWeek.Monday
                        dtBeg = Now.Date
                        dtEnd = Now.AddDays(7).Date
                    Case DayOfWeek.Tuesday
                        dtBeg = Now.AddDays(-1).Date
                        dtEnd = Now.AddDays(6).Date
                    Case DayOfWeek.Wednesday
                        dtBeg = Now.AddDays(-2).Date
                        dtEnd = Now.AddDays(5).Date
                    Case DayOfWeek.Thursday
                        dtBeg = Now.AddDays(-3).Date
                        dtEnd = Now.AddDays(4).Date
                    Case DayOfWeek.Friday
                        dtBeg = Now.AddDays(-4).Date
                        dtEnd = Now.AddDays(3).Date
                    Case DayOfWeek.Saturday
                        dtBeg = Now.AddDays(-5).Date
                        dtEnd = Now.AddDays(2).Date
                    Case DayOfWeek.Sunday
                        dtBeg = Now.AddDays(-6).Date
                        dtEnd = Now.AddDays(1).Date
                End Select
                ' .Date drops the time, so each bound is a whole day in the yyyy-MM-dd literal.
                sQuery = sQuery & " And FDate>=#" & dtBeg.ToString("yyyy-MM-dd") & "# and FDate<=#" & dtEnd.ToString("yyyy-MM-dd") & "#"  '本周
            ElseIf rbnDay.Checked = True Then
                sQuery += " And FDate=#" & Now.ToString("yyyy-MM-dd") & "#"
            ElseIf rbnCustom.Checked = True Then
                sQuery = sQuery & " And FDate >=#" & DateFrom.Value.ToString("yyyy-MM-dd") & "# and FDate<=#" & DateTo.Value.ToString("yyyy-MM-dd") & "# "
            End If
            ' BillState 0, 1 and 2 correspond to the new, printed and voided options. The
            ' all-states option adds nothing.
            If rbnAllState.Checked = True Then  '全部

            ElseIf rbnNewBill.Checked = True Then   '已开单
                sQuery += " And BillState=0"
            ElseIf rbnPrint.Checked = True Then '已打印
                sQuery += " And BillState=1"
            ElseIf rbnCancel.Checked = True Then    '已作废
                sQuery += " And BillState=2"
            End If
            '文本
            Dim sText1, sText2, sText1Value1, sText2Value1 As String
            sText1 = cbText1.Text.Trim
            sText2 = cbText2.Text.Trim
            sText1Value1 = txtText1Value1.Text.Trim
            sText2Value1 = txtText2Value1.Text.Trim
            ' A text condition is added only when a field name is chosen and the relation is 1 to
            ' 4. Relation 0 adds nothing, even if a value was typed.
            If sText1 <> "" Then
                If cbTextRelation1.SelectedIndex = 1 Then   '等于
                    sQuery &= FieldCond(sText1, "FConText='" & CheckSQL(sText1Value1) & "'")
                ElseIf cbTextRelation1.SelectedIndex = 2 Then '不等于
                    sQuery &= FieldCond(sText1, "FConText<>'" & CheckSQL(sText1Value1) & "'")
                ElseIf cbTextRelation1.SelectedIndex = 3 Then   '包含
                    ' Contains and not-contains wrap the value in % wildcards after
                    ' EscapeLikeValue. Equals and not-equals pass it through CheckSQL instead.
                    sQuery &= FieldCond(sText1, "FConText Like '%" & EscapeLikeValue(sText1Value1) & "%'")
                ElseIf cbTextRelation1.SelectedIndex = 4 Then '不包含
                    sQuery &= FieldCond(sText1, "FConText not Like '%" & EscapeLikeValue(sText1Value1) & "%'")
                End If
            End If
            If sText2 <> "" Then
                If cbTextRelation2.SelectedIndex = 1 Then   '等于
                    sQuery &= FieldCond(sText2, "FConText='" & CheckSQL(sText2Value1) & "'")
                ElseIf cbTextRelation2.SelectedIndex = 2 Then '不等于
                    sQuery &= FieldCond(sText2, "FConText<>'" & CheckSQL(sText2Value1) & "'")
                ElseIf cbTextRelation2.SelectedIndex = 3 Then   '包含
                    sQuery &= FieldCond(sText2, "FConText Like '%" & EscapeLikeValue(sText2Value1) & "%'")
                ElseIf cbTextRelation2.SelectedIndex = 4 Then '不包含
                    sQuery &= FieldCond(sText2, "FConText not Like '%" & EscapeLikeValue(sText2Value1) & "%'")
                End If
            End If
            '金额
            Dim sMoney1, sMoney2 As String
            Dim dbMoney1Value1, dbMoney1Value2, dbMoney2Value1, dbMoney2Value2 As Double
            sMoney1 = cbMoney1.Text.Trim
            sMoney2 = cbMoney2.Text.Trim
            If txtMoney1Value1.Text.Trim <> "" Then
                dbMoney1Value1 = CDbl(Format(Convert.ToDouble(txtMoney1Value1.Text.Trim), idsCurFmt))
            End If
            If txtMoney1Value2.Text.Trim <> "" Then
                dbMoney1Value2 = CDbl(Format(Convert.ToDouble(txtMoney1Value2.Text.Trim), idsCurFmt))
            End If
            If txtMoney2Value1.Text.Trim <> "" Then
                dbMoney2Value1 = CDbl(Format(Convert.ToDouble(txtMoney2Value1.Text.Trim), idsCurFmt))
            End If
            If txtMoney2Value2.Text.Trim <> "" Then
                dbMoney2Value2 = CDbl(Format(Convert.ToDouble(txtMoney2Value2.Text.Trim), idsCurFmt))
            End If
            ' Money conditions test FIntContext numerically. Relations 1 to 6 are =, <>, >, >=, <
            ' and <= against the first value.
            If sMoney1 <> "" Then
                If cbMoneyRelation1.SelectedIndex = 1 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext=" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 2 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext<>" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 3 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext>" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 4 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext>=" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 5 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext<" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 6 Then
                    sQuery &= FieldCond(sMoney1, "FIntContext<=" & dbMoney1Value1)
                ElseIf cbMoneyRelation1.SelectedIndex = 7 Then
                    ' The range is inclusive on both ends. If the second box is empty its value is
                    ' 0, so the upper bound becomes 0.
                    sQuery &= FieldCond(sMoney1, "FIntContext>=" & dbMoney1Value1 & " And FIntContext<=" & dbMoney1Value2 & "")
                End If
            End If
            If sMoney2 <> "" Then
                If cbMoneyRelation2.SelectedIndex = 1 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext=" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 2 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext<>" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 3 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext>" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 4 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext>=" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 5 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext<" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 6 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext<=" & dbMoney2Value1)
                ElseIf cbMoneyRelation2.SelectedIndex = 7 Then
                    sQuery &= FieldCond(sMoney2, "FIntContext>=" & dbMoney2Value1 & " And FIntContext<=" & dbMoney2Value2 & "")
                End If
            End If
            Dim sDate1, sDate2, sDate1Value1, sDate1Value2, sDate2Value1, sDate2Value2 As String
            sDate1 = cbDate1.Text.Trim
            sDate2 = cbDate2.Text.Trim
            sDate1Value1 = txtDate1Value1.Value.ToString("yyyy-MM-dd")
            sDate1Value2 = txtDate1Value2.Value.ToString("yyyy-MM-dd")
            sDate2Value1 = txtDate2Value1.Value.ToString("yyyy-MM-dd")
            sDate2Value2 = txtDate2Value2.Value.ToString("yyyy-MM-dd")
            ' Date fields are compared as text in FConText. The values are written as yyyy-MM-dd,
            ' whose zero-padded order makes string order match date order. The pickers always hold
            ' a value, so no empty check is needed.
            If sDate1 <> "" Then
                If cbDateRelation1.SelectedIndex = 1 Then
                    sQuery &= FieldCond(sDate1, "FConText='" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 2 Then
                    sQuery &= FieldCond(sDate1, "FConText<>'" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 3 Then
                    sQuery &= FieldCond(sDate1, "FConText> '" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 4 Then
                    sQuery &= FieldCond(sDate1, "FConText>= '" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 5 Then
                    sQuery &= FieldCond(sDate1, "FConText< '" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 6 Then
                    sQuery &= FieldCond(sDate1, "FConText<= '" & sDate1Value1 & "'")
                ElseIf cbDateRelation1.SelectedIndex = 7 Then
                    sQuery &= FieldCond(sDate1, "FConText>= '" & sDate1Value1 & "' and FConText <= '" & sDate1Value2 & "'")
                End If
            End If
            If sDate2 <> "" Then
                If cbDateRelation2.SelectedIndex = 1 Then
                    sQuery &= FieldCond(sDate2, "FConText= '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 2 Then
                    sQuery &= FieldCond(sDate2, "FConText<> '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 3 Then
                    sQuery &= FieldCond(sDate2, "FConText> '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 4 Then
                    sQuery &= FieldCond(sDate2, "FConText>= '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 5 Then
                    sQuery &= FieldCond(sDate2, "FConText< '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 6 Then
                    sQuery &= FieldCond(sDate2, "FConText<= '" & sDate2Value1 & "'")
                ElseIf cbDateRelation2.SelectedIndex = 7 Then
                    sQuery &= FieldCond(sDate2, "FConText>= '" & sDate2Value1 & "' and FConText <= '" & sDate2Value2 & "'")
                End If
            End If
            ' The bill number is a substring match on FNoteNum, applied only when the box is not
            ' blank.
            If txtBillNum.Text.Trim <> "" Then
                sQuery += " And FNoteNum Like '%" & CheckSQL(txtBillNum.Text.Trim) & "%'"
            End If
            ' Users who are neither managers nor allowed to see other users' bills are restricted
            ' to rows whose FWho is their own user name.
            If Managers() = False AndAlso cShowOwnBill() = False Then   '不为管理员也没有可看其他开单员数据权限
                sQuery += " And FWho='" & mUserName & "' "
            End If

            ' The query is always limited to one bill type: the constructor's BillID when one was
            ' given, otherwise NoteID.
            If bill = "" Then
                sQuery += " And d.FNoteID='" & NoteID & "'"
            Else
                sQuery += " And d.FNoteID='" & bill & "'"
            End If
            sQuery += " order by d.InfoID"
            ' Nothing and zero rows both give "", which AfterFilterData treats as "no match".
            Dim _ds As DataSet = SelectRecord(sQuery, ConnType.DATA, True)
            If _ds Is Nothing Then Return ""
            If _ds.Tables(0).Rows.Count = 0 Then
                Return ""
            Else
                Dim infoids As String = ""
                ' DISTINCT in the query means each InfoID is listed once, and the trailing comma
                ' is removed afterwards.
                For i As Integer = 0 To _ds.Tables(0).Rows.Count - 1
                    infoids = infoids & Fun.vNes(_ds.Tables(0).Rows(i).Item("InfoID")) & ","
                Next
                If infoids <> "" Then infoids = infoids.Remove(infoids.Length - 1)
                Return infoids
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "58004", "", "")
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Runs on the worker thread. It rebuilds the period and state conditions, then keeps only the
    ''' bills returned by getInfoId. It does this in two passes because the IN list returns every
    ''' field row of each matching bill, while the field conditions alone would keep only the
    ''' matching rows. The table is handed to _frm through ProcedureData.
    ''' </summary>
    Sub AfterFilterData()
        Try
            Dim sQuery As String
            sQuery = "select d.InfoID,d.FNoteID,FGuid,DataType,FName,FConText,FIntContext,FIsShow,FWho,FDate,BillState,FWhoNewBill,FNoteNum " & _
                "from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID) left join S_NoteName n on d.FNoteID=n.FNoteID " & _
                "where FIsShow=0 "
            If rbnAll.Checked = True Then   '全部
                'NULL
            ElseIf rbnYear.Checked = True Then
                sQuery += " And year(FDate)='" & Now.Year.ToString & "' "
            ElseIf rbnMonth.Checked = True Then
                sQuery += " And year(FDate)='" & Now.Year.ToString & "' And month(FDate)='" & Now.Month.ToString & "' "
            ElseIf rbnWeek.Checked = True Then
                Dim dtBeg, dtEnd As Date
                Select Case Now.DayOfWeek
                    Case DayOfWeek.Monday
                        dtBeg = Now.Date
                        dtEnd = Now.AddDays(7).Date
                    Case DayOfWeek.Tuesday
                        dtBeg = Now.AddDays(-1).Date
                        dtEnd = Now.AddDays(6).Date
                    Case DayOfWeek.Wednesday
                        dtBeg = Now.AddDays(-2).Date
                        dtEnd = Now.AddDays(5).Date
                    Case DayOfWeek.Thursday
                        dtBeg = Now.AddDays(-3).Date
                        dtEnd = Now.AddDays(4).Date
                    Case DayOfWeek.Friday
                        dtBeg = Now.AddDays(-4).Date
                        dtEnd = Now.AddDays(3).Date
                    Case DayOfWeek.Saturday
                        dtBeg = Now.AddDays(-5).Date
                        dtEnd = Now.AddDays(2).Date
                    Case DayOfWeek.Sunday
                        dtBeg = Now.AddDays(-6).Date
                        dtEnd = Now.AddDays(1).Date
                End Select
                sQuery = sQuery & " And FDate>=#" & dtBeg.ToString("yyyy-MM-dd") & "# and FDate<=#" & dtEnd.ToString("yyyy-MM-dd") & "#"  '本周
            ElseIf rbnDay.Checked = True Then
                sQuery += " And FDate=#" & Now.ToString("yyyy-MM-dd") & "#"
            ElseIf rbnCustom.Checked = True Then
                sQuery = sQuery & " And FDate >=#" & DateFrom.Value.ToString("yyyy-MM-dd") & "# and FDate<=#" & DateTo.Value.ToString("yyyy-MM-dd") & "# "
            End If
            If rbnAllState.Checked = True Then  '全部

            ElseIf rbnNewBill.Checked = True Then   '已开单
                sQuery += " And BillState=0"
            ElseIf rbnPrint.Checked = True Then '已打印
                sQuery += " And BillState=1"
            ElseIf rbnCancel.Checked = True Then    '已作废
                sQuery += " And BillState=2"
            End If
            ' An empty list means no bill met the conditions; InfoID 0 is never issued, so the
            ' grid comes back empty instead of listing every bill.
            Dim sInfoIDs As String = getInfoId()
            If sInfoIDs = "" Then sInfoIDs = "0"
            ' getInfoId already applied the period, state, number, user and type filters, so
            ' repeating them here narrows nothing further. It keeps the outer row set the same as
            ' the one the IDs came from.
            sQuery = sQuery & " And d.InfoID in (" & sInfoIDs & ")"
            If txtBillNum.Text.Trim <> "" Then
                sQuery += " And FNoteNum Like '%" & CheckSQL(txtBillNum.Text.Trim) & "%'"
            End If
            If Managers() = False AndAlso cShowOwnBill() = False Then   '不为管理员也没有可看其他开单员数据权限
                sQuery += " And FWho='" & mUserName & "' "
            End If
            If bill = "" Then
                sQuery += " And d.FNoteID='" & NoteID & "'"
            Else
                sQuery += " And d.FNoteID='" & bill & "'"
            End If
            sQuery += " order by d.InfoID"
            ' If SelectRecord returns Nothing, reading Tables(0) throws and the error is only
            ' logged. _frm.dataT then keeps its earlier value.
            ds = SelectRecord(sQuery, ConnType.DATA, True)
            dt = ds.Tables(0)
            ' BillID, dataT and BillName are set together, so the result form describes the same
            ' bill type as the rows it holds.
            If dt Is Nothing = False AndAlso _frm Is Nothing = False Then
                _frm.BillID = bill
                _frm.dataT = _frm.ProcedureData(dt)
                _frm.BillName = nNoteName
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 按当前条件重新取数（AfterFilterData 在后台线程中运行），装入并显示查询列表。
    ''' </summary>
    Public Sub threadLoad()
        ' Switches to the wait cursor, runs AfterFilterData and waits for it, then pushes the
        ' result into _frm. It shows _frm as an MDI child of _Main the first time, and activates
        ' it on every run.
        Try
            Me.Cursor = Cursors.WaitCursor
            HandleThread()
            ' Join blocks until the query thread finishes. Without it, getFilter could read dataT
            ' before AfterFilterData had set it.
            If _thLoad IsNot Nothing Then _thLoad.Join()
            Me.Cursor = Cursors.Default
            ' With no result form or no data there is nothing to show. The form stays open and the
            ' dialog result is not set.
            If _frm Is Nothing OrElse _frm.dataT Is Nothing Then Exit Sub
            getFilter(_frm.dataT)
            ' The form is attached to _Main and shown only when it is not already visible. A
            ' repeated filter just reloads and activates it.
            If Not _frm.Visible Then
                _frm.MdiParent = _Main
                _frm.IsOpen = True
                _frm.Show()
            End If
            _frm.Activate()
            ' Setting OK closes the filter form only when it was opened with ShowDialog. A form
            ' shown modelessly stays open.
            If Me.Modal Then Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "58003", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Applies a view filter to the loaded table, passes that filter string to _frm and asks _frm
    ''' to redraw. Success or failure of the step is written to the log as a FilterNote entry.
    ''' </summary>
    Private Sub getFilter(ByVal dt As DataTable)
        Try
            dv = dt.DefaultView
            ' " 1=1 " matches every row, so the view keeps all rows, and _frm.Filter receives that
            ' same string.
            dt.DefaultView.RowFilter = " 1=1 "
            _frm.Filter = dv.RowFilter
            ' When IsNew is False, dataT is rebuilt through getDrReturnDt from the rows that pass
            ' the view filter. When IsNew is True, the processed table is kept as it is.
            If Not IsNew Then
                Dim drTmp() As DataRow = dt.Select(dv.RowFilter)
                _frm.dataT = getDrReturnDt(drTmp, dt)
            End If
            ' loadData is called with -1 after dataT is final, so the form draws the filtered
            ' rows.
            _frm.loadData(-1)
            Save_Logs(LogMsgType.FilterNote, eStatusType.Success)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "58002", "", "")
            Save_Logs(LogMsgType.FilterNote, eStatusType.Failure)
        End Try
    End Sub
    ''' <summary>
    ''' Stores the result form, the IsNew flag and the note name, then loads part properties for
    ''' BillID, or for NoteID when BillID is empty. Because of On Error Resume Next, a failing
    ''' statement is skipped instead of stopping the constructor.
    ''' </summary>
    Sub New(ByVal fdemand As frmDemand, Optional ByVal BillID As String = "", Optional ByVal _mIsNew As Boolean = False, Optional ByVal _mNoteName As String = "")
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        On Error Resume Next
        _frm = fdemand
        IsNew = _mIsNew
        nNoteName = _mNoteName
        ' The part-property query uses the Template connection. The filter queries use the DATA
        ' connection.
        If BillID = "" Then
            ds = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & NoteID & "'", ConnType.Template, True)
        Else
            ds = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID ='" & BillID & "'", ConnType.Template, True)
        End If
        ' With no part properties, the form keeps _frm as passed (possibly Nothing) and fills no
        ' field combos. threadLoad then exits early if _frm is Nothing.
        If ds Is Nothing Then Exit Sub
        ' nNoteName is assigned above, so it is already set when a new frmDemand is created from
        ' the part-property table.
        If _frm Is Nothing Then _frm = New frmDemand(ds.Tables(0), nNoteName)
        ' Storing BillID in bill makes every later query target that bill type instead of NoteID.
        If BillID <> "" Then
            bill = BillID '查询其它票据
            loadInfo(BillID)
        Else
            loadInfo()
        End If
    End Sub
    ''' <summary>
    ''' Backing field for IsNew. It is read by getFilter to decide whether dataT is rebuilt from the
    ''' filtered rows.
    ''' </summary>
    Private _IsNew As Boolean = False
    Public Property IsNew() As Boolean
        Get
            Return _IsNew
        End Get
        Set(ByVal Value As Boolean)
            _IsNew = Value
        End Set
    End Property
    ''' <summary>
    ''' Backing field for nNoteName. It is passed to the frmDemand constructor and copied to
    ''' _frm.BillName after each filter run.
    ''' </summary>
    Private _nNoteName As String = ""
    Public Property nNoteName() As String
        Get
            Return _nNoteName
        End Get
        Set(ByVal Value As String)
            _nNoteName = Value
        End Set
    End Property

    ''' <summary>
    ''' All four money boxes pass their key presses through limitMoney, together with the box they
    ''' belong to.
    ''' </summary>
    Private Sub txtMoney1Value1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoney1Value1.KeyPress
        limitMoney(e, txtMoney1Value1)
    End Sub

    Private Sub txtMoney1Value2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoney1Value2.KeyPress
        limitMoney(e, txtMoney1Value2)
    End Sub

    Private Sub txtMoney2Value1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoney2Value1.KeyPress
        limitMoney(e, txtMoney2Value1)
    End Sub

    Private Sub txtMoney2Value2_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtMoney2Value2.KeyPress
        limitMoney(e, txtMoney2Value2)
    End Sub

    ''' <summary>
    ''' Restores the defaults: today and all states. The other controls are reset below.
    ''' </summary>
    Private Sub btnReSet_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReSet.Click
        Me.rbnDay.Checked = True
        Me.rbnAllState.Checked = True
        ' Setting each combo to index 0 fires its SelectedIndexChanged handler. That handler
        ' disables and resets the matching relation combo, which in turn disables the value boxes,
        ' so the order of these lines does not matter.
        cbText1.SelectedIndex = 0
        cbText2.SelectedIndex = 0
        cbTextRelation1.SelectedIndex = 0
        cbTextRelation2.SelectedIndex = 0
        cbDate1.SelectedIndex = 0
        cbDate2.SelectedIndex = 0
        cbMoney1.SelectedIndex = 0
        cbMoney2.SelectedIndex = 0
        cbMoneyRelation1.SelectedIndex = 0
        cbMoneyRelation2.SelectedIndex = 0
        cbDateRelation1.SelectedIndex = 0
        cbDateRelation2.SelectedIndex = 0
        ' The date pickers are reset to now because they cannot be blank. The text boxes below are
        ' simply cleared.
        txtDate1Value1.Value = Now()
        txtDate1Value2.Value = Now()
        txtDate2Value1.Value = Now()
        txtDate2Value2.Value = Now()
        txtBillNum.Text = ""
        txtMoney1Value1.Text = ""
        txtMoney1Value2.Text = ""
        txtText1Value1.Text = ""
        txtText2Value1.Text = ""
        txtMoney2Value1.Text = ""
        txtMoney2Value2.Text = ""
    End Sub

End Class
