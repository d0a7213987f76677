' Lets the user set up a cashier bookkeeping scheme for one document, identified by mGuid, by
' pairing each of thirteen fixed bookkeeping parameters with a row of the S_PartProperty template
' table. On load, the form fills the account list, builds the parameter grid and attaches a
' floating combo box to the grid, then loadData copies any saved scheme into the second column.
' When a second-column cell becomes current, the combo box is rebound and placed over that cell. A
' choice writes the display name into the cell's Value and the chosen FGuid into its Tag. Saving
' reads the Tags by row position, deletes the document's old scheme rows and inserts one new row,
' so mGuid must be set before the form is shown.
Imports CommonClass

Public Class FrmCNAccountScheme
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' A single combo box shared by every editable cell; it is hosted inside dgvInfo and moved over
    ''' whichever cell is being edited, instead of using a grid combo column.
    ''' </summary>
    Dim cmb_Temp As New ComboBox
    Private _mGuid As String = "" '单据的GUI
    ''' <summary>
    ''' Key of the document whose scheme is edited; every query filters S_CNAccountScheme on
    ''' FNoteGuid with this value, and BindComboxData uses it to open the template connection.
    ''' </summary>
    Property mGuid() As String
        Get
            Return _mGuid
        End Get
        Set(ByVal value As String)
            _mGuid = value
        End Set
    End Property
    ''' <summary>
    ''' Grid position that combo selections are written back to; -1 until a second-column cell has
    ''' been made current.
    ''' </summary>
    Private ChooseRow As Integer = -1
    Private ChooseColumn As Integer = -1

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Close()
    End Sub
    Private Sub FrmCNAccountScheme_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            ' Accounts are bound first so loadData can select the saved account by name, and the
            ' grid rows must exist before loadData writes into them.
            loadAcct()
            loadInfo()
            cmb_Temp.Visible = False
            ' The handler is attached before the combo is bound, so every later rebind in
            ' BindComboxData also goes through cmb_Temp_SelectedIndexChanged.
            AddHandler cmb_Temp.SelectedIndexChanged, AddressOf cmb_Temp_SelectedIndexChanged
            dgvInfo.Controls.Add(cmb_Temp)
            loadData()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub loadInfo()
        Try
            Dim strSQL As String = ""
            Dim dt As New DataTable
            Dim dr As DataRow = Nothing

            ' Row order is fixed and matters: btnOK_Click and loadData address the parameters by
            ' row index 0 to 12 in exactly this order, so inserting or reordering a row here
            ' shifts every saved field.
            dt.Columns.Add("记账参数")

            dr = dt.NewRow
            dr("记账参数") = "日期"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("记账参数") = "出纳编号"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("记账参数") = "对方科目"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("记账参数") = "凭证号"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("记账参数") = "结算方式"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("记账参数") = "结算号"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("记账参数") = "借方金额"
            dt.Rows.Add(dr)

            dr = dt.NewRow
            dr("记账参数") = "贷方金额"
            dt.Rows.Add(dr)


            dr = dt.NewRow
            dr("记账参数") = "摘要"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("记账参数") = "部门"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("记账参数") = "核算项目"
            dt.Rows.Add(dr)
            dr = dt.NewRow
            dr("记账参数") = "往来单位"
            dt.Rows.Add(dr)


            dr = dt.NewRow
            dr("记账参数") = "报销/付款人"
            dt.Rows.Add(dr)


            dgvInfo.DataSource = dt
            ' An unbound second column is appended after binding, so its cells keep their Value
            ' and Tag across edits; column 0 holds the parameter names and is read-only.
            dgvInfo.Columns.Add("SecondColumn", "控件名称")
            dgvInfo.Columns(0).ReadOnly = True
            dgvInfo.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvInfo.Columns(0).Width = 150

            dgvInfo.Columns(1).Width = 150

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try


    End Sub
    Private Sub loadClickCombox()
        Try
            ' The target cell is recorded before rebinding, so any SelectedIndexChanged raised
            ' while the combo is rebound writes to this cell rather than the previously edited
            ' one.
            ChooseRow = dgvInfo.CurrentCell.RowIndex
            ChooseColumn = dgvInfo.CurrentCell.ColumnIndex
            ' The cell's current text is passed so the combo reselects the entry that is already
            ' shown in the cell.
            BindComboxData(mGuid, dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells(dgvInfo.CurrentCell.ColumnIndex).Value)
            ' The combo takes the cell's on-screen rectangle; the position stays valid only until
            ' the grid scrolls or a column is resized, which is why those events hide it.
            Dim rect As Rectangle = dgvInfo.GetCellDisplayRectangle(dgvInfo.CurrentCell.ColumnIndex, dgvInfo.CurrentCell.RowIndex, False)
            cmb_Temp.Left = rect.Left
            cmb_Temp.Top = rect.Top
            cmb_Temp.Width = rect.Width
            cmb_Temp.Height = rect.Height
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Rebuilds the combo list from TempDt as FGuid/Name pairs, with an empty first entry so a
    ''' parameter can be left unmapped; when OpenConnections fails the list is bound empty.
    ''' </summary>
    Private Sub BindComboxData(ByVal _FGuid As String, Optional ByVal _value As String = "")
        Dim dr As DataRow

        Dim dt As DataTable
        Try
            Dim tDT As New DataTable
            tDT.Columns.Add("FGuid")
            tDT.Columns.Add("Name")
            If OpenConnections(ReadLinkIni_NotePath(_FGuid), ModCommon.ConnType.Template) Then
                dt = TempDt()
                ' If the template query fails the method leaves the combo with its previous list
                ' and selection.
                If dt Is Nothing Then Exit Sub
                ' The inserted blank row becomes item 0; its FGuid is empty, so choosing it writes
                ' an empty Tag and text into the cell.
                dt.Rows.InsertAt(dt.NewRow, 0)
                For i As Integer = 0 To dt.Rows.Count - 1
                    dr = tDT.NewRow
                    dr(0) = dt.Rows(i).Item("FGuid")
                    dr(1) = dt.Rows(i).Item("FName")
                    tDT.Rows.Add(dr)
                Next
            End If
            cmb_Temp.ValueMember = "FGuid"
            cmb_Temp.DisplayMember = "Name"
            cmb_Temp.DataSource = tDT
            '禁止输入
            cmb_Temp.DropDownStyle = ComboBoxStyle.DropDownList
            If _value <> "" Then
                ' FindStringExact returns -1 when the text is not in the list, which clears the
                ' selection instead of raising an error.
                cmb_Temp.SelectedIndex = cmb_Temp.FindStringExact(_value)
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub dgvInfo_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles dgvInfo.Scroll
        cmb_Temp.Visible = False
    End Sub

    Private Sub dgvInfo_ColumnWidthChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles dgvInfo.ColumnWidthChanged
        cmb_Temp.Visible = False
    End Sub

    '单击combox选择后回填数据给dgiinfo
    Private Sub cmb_Temp_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        On Error Resume Next
        ' Text goes to Value for display and SelectedValue (the FGuid) goes to Tag; only the Tag
        ' is saved. On Error Resume Next absorbs the case where no cell has been chosen yet and
        ' ChooseRow is still -1.
        dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Value = CType(sender, ComboBox).Text
        dgvInfo.Rows(ChooseRow).Cells(ChooseColumn).Tag = CType(sender, ComboBox).SelectedValue
    End Sub
    Private Sub dgvInfo_CurrentCellChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInfo.CurrentCellChanged
        Try
            ' Only cells right of the name column get the combo; moving to column 0 hides it. If
            ' CurrentCell is Nothing, the exception is swallowed by the empty Catch.
            If dgvInfo.CurrentCell.RowIndex >= 0 Then
                If dgvInfo.CurrentCell.ColumnIndex > 0 Then
                    loadClickCombox()
                    cmb_Temp.Visible = True
                Else
                    cmb_Temp.Visible = False
                End If
            End If
        Catch
        End Try
    End Sub
    ''' <summary>
    ''' Returns the active (FIsDel=0) template rows with FGuid and FName from the Template
    ''' connection, or Nothing after logging when the query fails; loadData runs it once for each
    ''' parameter it fills.
    ''' </summary>
    Private Function TempDt() As DataTable
        Try
            Dim strSQL As String
            Dim dt As DataTable

            strSQL = "Select FName,FGuid from S_PartProperty where FIsDel=0"

            dt = SelectRecord(strSQL, ModCommon.ConnType.Template, True).Tables(0)
            Return dt

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    '清空所有
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        ClearAll()
    End Sub

    ''' <summary>
    ''' Clears only the grid; nothing is written to the database until OK is pressed, and then each
    ''' cleared Tag is saved as an empty string.
    ''' </summary>
    Private Sub ClearAll()

        Try
            cmb_Temp.Visible = False
            For j As Integer = 0 To dgvInfo.RowCount - 1
                dgvInfo.Rows(j).Cells(1).Value = ""
                dgvInfo.Rows(j).Cells(1).Tag = ""
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try

            Dim strSQL As String

            Dim Fdate As String
            Dim FCashierNum As String
            Dim FOpposite As String
            Dim FVoucherNum As String
            Dim FSettlementNum As String
            Dim FSettlement As String
            Dim FSummary As String
            Dim FCreditMoney As String
            Dim FDebitMoney As String
            Dim FPostUser As String
            Dim FBType As String
            Dim FDepartment As String
            Dim FCheckProject As String
            Dim AcctGuid As Integer


            ' Convert.ToInt32 returns 0 for a Nothing SelectedValue, so an empty account list or
            ' no selection hits the <=0 check below, for example SelectedValue Nothing gives 0 and
            ' the method exits.
            AcctGuid = Convert.ToInt32(cbAcct.SelectedValue)

            If AcctGuid <= 0 Then
                MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If


            strSQL = ""
            Fdate = ""
            FCashierNum = ""
            FOpposite = ""
            FVoucherNum = ""
            FSettlementNum = ""
            FSettlement = ""
            FSummary = ""
            FCreditMoney = ""
            FDebitMoney = ""
            FPostUser = ""
            FBType = ""
            FDepartment = ""
            FCheckProject = ""


            ' Row indexes match loadInfo: 4 is settlement method and 5 is settlement number, 6
            ' debit and 7 credit, 11 is the counterparty row, and it is stored in FBTypeGuid.
            Fdate = Nes(dgvInfo.Rows(0).Cells(1).Tag)
            FCashierNum = Nes(dgvInfo.Rows(1).Cells(1).Tag)
            FOpposite = Nes(dgvInfo.Rows(2).Cells(1).Tag)
            FVoucherNum = Nes(dgvInfo.Rows(3).Cells(1).Tag)
            FSettlement = Nes(dgvInfo.Rows(4).Cells(1).Tag)
            FSettlementNum = Nes(dgvInfo.Rows(5).Cells(1).Tag)
            FDebitMoney = Nes(dgvInfo.Rows(6).Cells(1).Tag)
            FCreditMoney = Nes(dgvInfo.Rows(7).Cells(1).Tag)
            FSummary = Nes(dgvInfo.Rows(8).Cells(1).Tag)
            FDepartment = Nes(dgvInfo.Rows(9).Cells(1).Tag)
            FCheckProject = Nes(dgvInfo.Rows(10).Cells(1).Tag)
            FBType = Nes(dgvInfo.Rows(11).Cells(1).Tag)
            FPostUser = Nes(dgvInfo.Rows(12).Cells(1).Tag)

            '---------------------------------------------------------------------
            '先删除该账户的所有设置
            strSQL = "Delete from S_CNAccountScheme where FNoteGuid='" & SqlText(mGuid) & "'"
            ' The scheme is replaced as a whole: old rows for the document are deleted first, so
            ' saving never adds a second row. If the delete succeeds but the insert does not, the
            ' document has no scheme and the failure message is shown.
            If ExecuteQuerys(strSQL, ModCommon.ConnType.DATA, True) = True Then

                ' FAcctID is concatenated without quotes because it is the numeric FID bound as
                ' the account combo's ValueMember.
                strSQL = "Insert into S_CNAccountScheme(FNoteGuid,FDateGuid,FCashierNumGuid,FVoucherNumGuid,FSettlementNumGuid,FSettlementGuid,FCreditMoneyGuid,FDebitMoneyGuid,FSummaryGuid,FDepartMentGuid,FCheckProjectGuid,FBTypeGuid,FPostUserGuid,FAcctID,FOpposite)" _
              & " values ('" & SqlText(mGuid) & "','" & SqlText(Fdate) & "','" & SqlText(FCashierNum) & "','" & SqlText(FVoucherNum) & "','" & SqlText(FSettlementNum) & "','" & SqlText(FSettlement) & "','" & SqlText(FCreditMoney) & "','" & SqlText(FDebitMoney) & "','" & SqlText(FSummary) & "','" & SqlText(FDepartment) & "','" & SqlText(FCheckProject) & "','" & SqlText(FBType) & "','" & SqlText(FPostUser) & "'," & cbAcct.SelectedValue & ",'" & SqlText(FOpposite) & "')"

                If ExecuteQuerys(strSQL, ModCommon.ConnType.DATA, True) = True Then
                    ' Only a fully successful delete and insert closes the form; every other path
                    ' falls through to the failure message.
                    Close()
                    Exit Sub
                End If
            End If

            MessageBox.Show("增加记账方案失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    '加载列表中的数据
    Private Sub loadData()

        Try

            Dim AcctName As String = ""
            Dim rowResult() As DataRow

            Dim strSQL As String = ""
            Dim x_DT As DataTable = Nothing
            ' Joins the scheme to S_CNAcct to get the account name; only the first returned row is
            ' used.
            strSQL = "Select * from S_CNAccountScheme s left join S_CNAcct a on s.FAcctID=a.FID where FNoteGuid='" & SqlText(mGuid) & "'"

            x_DT = SelectRecord(strSQL, ModCommon.ConnType.DATA, True).Tables(0)
            If Not x_DT Is Nothing AndAlso x_DT.Rows.Count > 0 Then

                AcctName = Nes(x_DT.Rows(0)("FAcctName"))
                '加载日期
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FDateGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(0).Cells(1).Value = Nes(rowResult(0)("FName"))
                    ' The Tag is restored from the saved FGuid as well as the display text, so
                    ' pressing OK without touching a cell keeps its mapping.
                    dgvInfo.Rows(0).Cells(1).Tag = Nes(x_DT.Rows(0)("FDateGuid"))
                End If
                '加载出纳编号
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FCashierNumGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(1).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(1).Cells(1).Tag = Nes(x_DT.Rows(0)("FCashierNumGuid"))
                End If
                '加载对方科目 
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FOpposite")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(2).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(2).Cells(1).Tag = Nes(x_DT.Rows(0)("FOpposite"))
                End If


                '加载凭证号 
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FVoucherNumGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(3).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(3).Cells(1).Tag = Nes(x_DT.Rows(0)("FVoucherNumGuid"))
                End If

                '加载结算方式
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FSettlementGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(4).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(4).Cells(1).Tag = Nes(x_DT.Rows(0)("FSettlementGuid"))
                End If

                '加载结算号
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FSettlementNumGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(5).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(5).Cells(1).Tag = Nes(x_DT.Rows(0)("FSettlementNumGuid"))
                End If

                '加载借方金额
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FDebitMoneyGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(6).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(6).Cells(1).Tag = Nes(x_DT.Rows(0)("FDebitMoneyGuid"))
                End If

                '加载贷方金额
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FCreditMoneyGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(7).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(7).Cells(1).Tag = Nes(x_DT.Rows(0)("FCreditMoneyGuid"))
                End If

                '加载摘要
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FSummaryGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(8).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(8).Cells(1).Tag = Nes(x_DT.Rows(0)("FSummaryGuid"))
                End If

                '加载部门编号
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FDepartMentGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(9).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(9).Cells(1).Tag = Nes(x_DT.Rows(0)("FDepartMentGuid"))
                End If

                '加载核算项目编号
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FCheckProjectGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(10).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(10).Cells(1).Tag = Nes(x_DT.Rows(0)("FCheckProjectGuid"))
                End If

                '加载往来单位
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FBTypeGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(11).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(11).Cells(1).Tag = Nes(x_DT.Rows(0)("FBTypeGuid"))
                End If

                '加载报销付款人
                rowResult = TempDt.Select("FGuid='" & Nes(x_DT.Rows(0)("FPostUserGuid")) & "'")
                If rowResult.Length > 0 Then
                    dgvInfo.Rows(12).Cells(1).Value = Nes(rowResult(0)("FName"))
                    dgvInfo.Rows(12).Cells(1).Tag = Nes(x_DT.Rows(0)("FPostUserGuid"))
                End If

            End If
            ' With no saved scheme AcctName stays empty; when the name is not found,
            ' FindStringExact gives -1 and the account combo has no selection.
            cbAcct.SelectedIndex = cbAcct.FindStringExact(AcctName)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub loadAcct()
        Try
            Dim strSQL As String = ""
            Dim x_DT As DataTable = Nothing
            ' Only accounts with FEnable=1 and FFreeze=1 are offered; a saved scheme whose account
            ' fails this filter loads with no account selected.
            strSQL = "Select * from S_CNAcct where FEnable=1 And FFreeze=1"

            x_DT = SelectRecord(strSQL, ModCommon.ConnType.DATA, True).Tables(0)

            ' DataSource is assigned before DisplayMember and ValueMember, so the member names are
            ' applied to the already bound table.
            Me.cbAcct.DataSource = x_DT
            Me.cbAcct.DisplayMember = "FAcctName"
            Me.cbAcct.ValueMember = "FID"

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub

    Private Sub btnClearAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClearAll.Click
        Try
            ' An account must be selected before deleting, although the delete itself is keyed
            ' only on mGuid and removes the scheme whatever account it names.
            If Convert.ToInt32(cbAcct.SelectedValue) <= 0 Then
                Exit Sub
            End If

            Dim strSQL As String = ""
            strSQL = "Delete from S_CNAccountScheme where FNoteGuid='" & SqlText(mGuid) & "'"

            If MessageBox.Show("是否删除该记账方案?", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                If ExecuteQuerys(strSQL, ModCommon.ConnType.DATA, True) = True Then
                    Close()
                End If
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    '转义SQL字符串中的单引号
    Private Function SqlText(ByVal value As String) As String
        ' Doubles each single quote so a value can sit inside a quoted SQL literal, for example
        ' a'b becomes a''b.
        Return Replace(value, "'", "''")
    End Function
End Class
