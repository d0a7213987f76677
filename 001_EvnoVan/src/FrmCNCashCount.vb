' Runs a cash-count dialog: a fixed grid of currency denominations in which the user enters counts
' in three columns, weighted 100, 20 and 1 units, for each denomination. Each edit recomputes
' every row's amount and a grand total in the last row. On OK the counts are saved as comma-joined
' strings, together with the counted total, the account's book balance and their difference, by
' inserting a new record or updating the one given by mFID. LoadCashInfo must run first, because
' every other method addresses rows by fixed position: index 0 is 100元, index 12 is 1分 and index
' 13 is the total.
Imports CommonClass

Public Class FrmCNCashCount
    ''' <summary>
    ''' Chooses the save path in btnOK_Click: True updates the record mFID and also makes Load
    ''' restore that record; False inserts a new one.
    ''' </summary>
    Private _FEdit As Boolean = False
    ''' <summary>
    ''' Semicolon-separated text whose first part is parsed as the account ID in btnOK_Click; when
    ''' empty, the account ID stays -1.
    ''' </summary>
    Private _mFilter As String = ""
    ''' <summary>
    ''' Record ID in S_CNCashCount that is read and updated in edit mode; Load restores it only when
    ''' it is above zero.
    ''' </summary>
    Private _mFID As Integer = 0
    ''' <summary>
    ''' The grid's current text editor, captured in EditingControlShowing so the key-press handler
    ''' can set its MaxLength.
    ''' </summary>
    Private celledit As DataGridViewTextBoxEditingControl
    ''' <summary>
    ''' 新增、修改状态
    ''' </summary>
    ''' <value>新增，True;修改,False</value>
    ''' <returns>新增，True;修改,False</returns>
    ''' <remarks></remarks>
    Public Property FEdit() As Boolean
        Get
            Return Me._FEdit
        End Get
        Set(ByVal value As Boolean)
            Me._FEdit = value
        End Set
    End Property
    ''' <summary>
    ''' 账户ID
    ''' </summary>
    ''' <value>账户ID</value>
    ''' <returns>账户ID</returns>
    ''' <remarks></remarks>
    Public Property mFilter() As String
        Get
            Return Me._mFilter
        End Get
        Set(ByVal value As String)
            Me._mFilter = value
        End Set
    End Property
    ''' <summary>
    ''' 修改的ID
    ''' </summary>
    ''' <value>修改的ID</value>
    ''' <returns>修改的ID</returns>
    ''' <remarks></remarks>
    Public Property mFID() As Integer
        Get
            Return Me._mFID
        End Get
        Set(ByVal value As Integer)
            Me._mFID = value
        End Set
    End Property

    ''' <summary>
    ''' Order matters: the rows must exist before sReadOnlys can colour the total row and before
    ''' loadEditMoney writes into them. loadSum then fills the Sum column from the restored counts.
    ''' The value returned by the final getSum call is not used.
    ''' </summary>
    Private Sub FrmCashCount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            LoadCashInfo()
            StopSort()
            sReadOnlys()
            If FEdit = True And mFID > 0 Then
                loadEditMoney()
                loadSum()
                getSum()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    ''' <summary>
    ''' 设置只读
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub sReadOnlys()
        ' Only colours the total row; its read-only flags are set in LoadCashInfo. Any exception
        ' here is swallowed without logging.
        Try
            Dim i As Integer = 0
            For i = 0 To dgvInfo.Rows.Count - 1
                If dgvInfo.Rows(i).Cells("clName").Value = "合计金额" Then
                    dgvInfo.Rows(i).DefaultCellStyle.BackColor = Color.FromArgb(233, 226, 184)
                End If
            Next
        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' 加载现金盘点表信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadCashInfo()
        ' Adds exactly 14 rows in descending face value, with the total row last. loadSum
        ' hard-codes each face value by row index, so reordering or inserting rows here changes
        ' the arithmetic.
        Try
            Dim rs As DataTable = Nothing
            Dim index As Integer = -1
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "100元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "50元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "20元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "10元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "5元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "2元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "1元" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "5角" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "2角" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "1角" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "5分" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "2分" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "1分" '名称
            index = dgvInfo.Rows.Add()
            dgvInfo.Rows(index).Cells("clName").Value = "合计金额" '名称
            ' The count cells of the total row are locked so that only the denomination rows take
            ' input.
            dgvInfo.Rows(index).Cells("BundleHundred").ReadOnly = True
            dgvInfo.Rows(index).Cells("Card").ReadOnly = True
            dgvInfo.Rows(index).Cells("One").ReadOnly = True
            dgvInfo.Columns("clName").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            dgvInfo.Columns("BundleHundred").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("Card").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("One").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            ' "n2" shows amounts with two decimals and group separators, which also rounds the
            ' Double results of the fractional denominations for display.
            dgvInfo.Columns("Sum").DefaultCellStyle.Format = "n2"
            dgvInfo.Columns("Sum").DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            dgvInfo.Columns("Sum").DefaultCellStyle.BackColor = Color.FromArgb(233, 226, 184)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Every committed cell edit recomputes all row amounts and the total.
    ''' </summary>
    Private Sub dgvInfo_CellEndEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellEndEdit
        loadSum()
    End Sub
    ''' <summary>
    ''' 加载合计金额
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loadSum()
        Try
            Dim T_sumAcct As Double = 0.0
            Dim j As Integer = 0
            ' Clears rows 0 to 13 first, so a row whose amount works out to zero shows blank
            ' instead of keeping its previous value.
            For j = 0 To 13
                dgvInfo.Rows(j).Cells("Sum").Value = ""
            Next

            ' Row amount = face value × (100 × BundleHundred + 20 × Card + One). For example, on
            ' row 0 (100元) with 1, 2 and 3 entered, this gives 100 × (100 + 40 + 3) = 14300.
            T_sumAcct = 100 * ((100 * vNes(dgvInfo.Rows(0).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(0).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(0).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(0).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 50 * ((100 * vNes(dgvInfo.Rows(1).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(1).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(1).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(1).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 20 * ((100 * vNes(dgvInfo.Rows(2).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(2).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(2).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(2).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 10 * ((100 * vNes(dgvInfo.Rows(3).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(3).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(3).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(3).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 5 * ((100 * vNes(dgvInfo.Rows(4).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(4).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(4).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(4).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 2 * ((100 * vNes(dgvInfo.Rows(5).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(5).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(5).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(5).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 1 * ((100 * vNes(dgvInfo.Rows(6).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(6).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(6).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(6).Cells("Sum").Value = T_sumAcct
            End If
            ' Fractional face values use the same formula; on row 7 (5角), 1 in Card gives 0.5 × 20
            ' = 10.
            T_sumAcct = 0.5 * ((100 * vNes(dgvInfo.Rows(7).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(7).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(7).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(7).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 0.2 * ((100 * vNes(dgvInfo.Rows(8).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(8).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(8).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(8).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 0.1 * ((100 * vNes(dgvInfo.Rows(9).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(9).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(9).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(9).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 0.05 * ((100 * vNes(dgvInfo.Rows(10).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(10).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(10).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(10).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 0.02 * ((100 * vNes(dgvInfo.Rows(11).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(11).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(11).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(11).Cells("Sum").Value = T_sumAcct
            End If
            T_sumAcct = 0.01 * ((100 * vNes(dgvInfo.Rows(12).Cells("BundleHundred").Value)) + (20 * vNes(dgvInfo.Rows(12).Cells("Card").Value)) + (1 * vNes(dgvInfo.Rows(12).Cells("One").Value)))
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(12).Cells("Sum").Value = T_sumAcct
            End If
            ' getSum reads the Sum cells that were just written for rows 0–12. Row 13 was blanked
            ' above, so it does not add the old total into the new one.
            T_sumAcct = getSum()
            If T_sumAcct <> 0 Then
                dgvInfo.Rows(13).Cells("Sum").Value = T_sumAcct
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Adds up the Sum column of every row except the last, committing any pending edit first. On
    ''' an exception it logs and returns 0 without showing a message.
    ''' </summary>
    Private Function getSum() As Double
        Try
            dgvInfo.EndEdit()
            Dim T_sumAcct As Double = 0.0
            Dim i As Integer = 0
            ' Count - 2 stops before the total row so the total is not counted twice.
            For i = 0 To dgvInfo.Rows.Count - 2

                T_sumAcct += vNes(dgvInfo.Rows(i).Cells("Sum").Value)
            Next
            Return T_sumAcct
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return 0.0
        End Try
    End Function

    ''' <summary>
    ''' The grid can reuse the same editing control, so the handler is removed before it is added to
    ''' keep exactly one subscription. SelectAll lets typing replace the old value.
    ''' </summary>
    Private Sub dgvInfo_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles dgvInfo.EditingControlShowing
        celledit = e.Control
        celledit.SelectAll()
        RemoveHandler celledit.KeyPress, AddressOf cells_keyPress
        AddHandler celledit.KeyPress, AddressOf cells_keyPress
    End Sub

    ''' <summary>
    ''' Accepts only the digits 0–9 (0x30–0x39), backspace (8) and Enter (13). A 0 typed at the
    ''' start of the text is rejected, so "10" can be typed but a leading "0" cannot, which means a
    ''' bare zero cannot be entered. Input is capped at eight characters.
    ''' </summary>
    Private Sub cells_keyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim iAsc As Integer = AscW(e.KeyChar)
        If (((iAsc < &H30) Or (&H39 < iAsc)) And (iAsc <> &H8) And (iAsc <> 13)) Then
            e.Handled = True
        ElseIf (iAsc = &H30) AndAlso DirectCast(sender, System.Windows.Forms.TextBox).SelectionStart = 0 Then
            e.Handled = True
        End If
        celledit.MaxLength = 8
    End Sub

    ''' <summary>
    ''' Enter acts as Tab while the next column's cell in the current row is editable. When that
    ''' cell is read-only, the BundleHundred cell of the same row is selected, except on the last
    ''' row. In every case other than the Tab case, the key then goes on to normal processing.
    ''' </summary>
    Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
        Dim index As Integer = -1
        index = dgvInfo.CurrentCell.ColumnIndex() + 1
        Select Case (keyData)
            Case Keys.Enter
                If index <= dgvInfo.Columns.Count - 1 Then
                    If dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells(index).ReadOnly = False Then
                        System.Windows.Forms.SendKeys.Send("{TAB}")
                        Return True
                    Else
                        If dgvInfo.CurrentCell.RowIndex <> dgvInfo.Rows.Count - 1 Then
                            dgvInfo.Rows(dgvInfo.CurrentCell.RowIndex).Cells("BundleHundred").Selected = True
                        End If
                    End If
                End If
        End Select
        Return MyBase.ProcessCmdKey(msg, keyData)
    End Function
    Private Sub dgvInfo_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvInfo.RowPrePaint
        ' Focus is left out of the painted parts, so no focus rectangle is drawn on cells.
        e.PaintParts = DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.SelectionBackground
    End Sub
    ''' <summary>
    ''' 设置禁止排序
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub StopSort()
        Try
            Dim i As Integer
            For i = 0 To dgvInfo.Columns.Count - 1
                dgvInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub dgvInfo_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvInfo.Leave
        ' Removes the selection highlight when focus leaves the grid.
        dgvInfo.ClearSelection()
    End Sub

    ''' <summary>
    ''' Blanks every cell in the count and Sum columns, including the total row, then runs loadSum
    ''' to recompute from the emptied counts.
    ''' </summary>
    Private Sub btnClear_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClear.Click
        Try
            Dim i As Integer
            For i = 0 To dgvInfo.Rows.Count - 1
                dgvInfo.Rows(i).Cells("BundleHundred").Value = ""
                dgvInfo.Rows(i).Cells("Card").Value = ""
                dgvInfo.Rows(i).Cells("One").Value = ""
                dgvInfo.Rows(i).Cells("Sum").Value = ""
            Next
            loadSum()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' Requires a counter and a time, then saves the counted total, the book balance and their
    ''' difference for the account taken from mFilter. The dialog closes with OK only when the
    ''' statement succeeds.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim rs As DataTable = Nothing
            Dim tmpMoney() As String = Nothing
            Dim hMoney As String = ""
            Dim cMoney As String = ""
            Dim oMoney As String = ""
            Dim invAcct As Double = 0.0
            Dim dID As Integer = -1
            Dim dUser As String = ""
            Dim dTime As String = ""
            Dim csAcct As Double = 0.0
            Dim strSql As String = ""
            Dim firstSum As Double = 0.0
            Dim tmpSumDebit As Double = 0.0
            Dim tmpSumCredit As Double = 0.0
            Dim i As Integer
            dgvInfo.EndEdit()
            If txtUser.Text.Trim = "" Then
                MessageBox.Show("请填入盘点人。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If txtTime.Text.Trim = "" Then
                MessageBox.Show("请填入盘点时间。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            dUser = txtUser.Text.Trim
            dTime = txtTime.Text.Trim
            ' Each count column becomes one comma-joined string with one entry per denomination
            ' row, in row order, which is the layout loadEditMoney splits back by position. The
            ' counted total is summed from the Sum cells of the same rows.
            For i = 0 To dgvInfo.Rows.Count - 2
                hMoney &= Nes(dgvInfo.Rows(i).Cells("BundleHundred").Value) & ","
                cMoney &= Nes(dgvInfo.Rows(i).Cells("Card").Value) & ","
                oMoney &= Nes(dgvInfo.Rows(i).Cells("One").Value) & ","
                invAcct = invAcct + vNes(dgvInfo.Rows(i).Cells("Sum").Value)
            Next
            ' Drops the trailing comma added after the last entry.
            hMoney = hMoney.Remove(hMoney.Length - 1, 1)
            cMoney = cMoney.Remove(cMoney.Length - 1, 1)
            oMoney = oMoney.Remove(oMoney.Length - 1, 1)
            If mFilter <> "" Then
                tmpMoney = mFilter.Split(";")
            End If
            If tmpMoney IsNot Nothing AndAlso tmpMoney.Length > 0 Then
                ' With mFilter "5;..." the account ID becomes 5; text that is not a number makes
                ' CInt throw, and the catch below logs it and nothing is saved.
                dID = CInt(tmpMoney(0))
            End If
            strSql = "Select * from S_CNAcct where FID=" & dID & ""
            rs = SelectRecord(strSql).Tables(0)
            If rs IsNot Nothing Then
                ' If no account row matches, Rows(0) throws and the catch reports it before
                ' anything is written.
                firstSum = vNes(rs.Rows(0).Item("FDayBalance"))  '期初余额
                tmpSumDebit = vNes(rs.Rows(0).Item("FDayDbAccumulate")) '借方累计
                tmpSumCredit = vNes(rs.Rows(0).Item("FDayCbAccumulate")) '贷方累计
            End If
            strSql = "Select sum(DebitMoney)as SumDebitMoney, sum(CreditMoney) as SumCreditMoney from S_CNJournal where FAcctID=" & dID & " "
            rs = SelectRecord(strSql).Tables(0)
            If rs IsNot Nothing Then
                ' Book balance = opening balance + journal debits − journal credits. For example,
                ' 1000 + 300 − 200 = 1100; a counted total of 1050 is then stored with a balance
                ' of 1050 − 1100 = −50.
                csAcct = firstSum + (vNes(rs.Rows(0).Item("SumDebitMoney")) - vNes(rs.Rows(0).Item("SumCreditMoney"))) '账户实际有的金额
            End If
            ' An update keeps the record's account and date. An insert stamps today's date as a
            ' #yyyy-MM-dd# literal and records mUserName as maker. Text values go through CheckSQL
            ' before being concatenated into the statement.
            If FEdit = True Then
                strSql = "Update S_CNCashCount set FSummary='" & CheckSQL(txtSummary.Text.Trim()) & "',FUser='" & CheckSQL(dUser) & "',FTime='" & CheckSQL(dTime) & "',FInventoryAccount=" & invAcct & ",FCashAccount=" & csAcct & ",FBalance=" & invAcct - csAcct & ",FHundredMoney='" & CheckSQL(hMoney) & "',FCardMoney='" & CheckSQL(cMoney) & "',FOneMoney='" & CheckSQL(oMoney) & "' where FID=" & mFID & ""
            Else
                strSql = "Insert into S_CNCashCount(FAcctID,FDate,FSummary,FUser,FTime,FInventoryAccount,FCashAccount,FBalance,FMaker,FHundredMoney,FCardMoney,FOneMoney) values (" & dID & ",#" & DateTime.Now.ToString("yyyy-MM-dd") & "#,'" & CheckSQL(txtSummary.Text.Trim()) & "','" & CheckSQL(dUser) & "','" & CheckSQL(dTime) & "'," & invAcct & "," & csAcct & "," & invAcct - csAcct & ",'" & CheckSQL(mUserName) & "','" & CheckSQL(hMoney) & "','" & CheckSQL(cMoney) & "','" & CheckSQL(oMoney) & "')"
            End If

            ' When ExecuteQuerys does not return True, the dialog stays open and keeps what was
            ' entered.
            If ExecuteQuerys(strSql) = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub btnChooseUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseUser.Click
        Try
            ' The picker's SetValue becomes the counter's name and its ValueID goes into the text
            ' box's Tag.
            Using f As New FrmCNPersonal()
            f.GetValue = True
            If f.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtUser.Text = f.SetValue
                txtUser.Tag = f.ValueID
            End If
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub txtTime_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtTime.MouseDown
        ' Any mouse press in the field replaces its text with today's date in yyyy-MM-dd form.
        txtTime.Text = DateTime.Now.ToString("yyyy-MM-dd")
    End Sub
    ''' <summary>
    ''' 加载修改的金额信息
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loadEditMoney()
        Try
            Dim rs As DataTable = Nothing
            Dim strSql As String = ""
            Dim tmpValue As String = ""
            Dim tmpHundred() As String = Nothing
            Dim tmpCard() As String = Nothing
            Dim tmpOne() As String = Nothing
            Dim index As Integer = -1
            strSql = "Select * from S_CNCashCount where FID=" & mFID & ""
            rs = SelectRecord(strSql).Tables(0)
            If rs IsNot Nothing AndAlso rs.Rows.Count > 0 Then
                txtUser.Text = Nes(rs.Rows(0).Item("FUser")) '盘点人
                txtTime.Text = Nes(rs.Rows(0).Item("FTime")) '盘点时间
                txtSummary.Text = Nes(rs.Rows(0).Item("FSummary")) '备注
                tmpValue = Nes(rs.Rows(0).Item("FHundredMoney"))
                tmpHundred = tmpValue.Split(",")
                tmpValue = Nes(rs.Rows(0).Item("FCardMoney"))
                tmpCard = tmpValue.Split(",")
                tmpValue = Nes(rs.Rows(0).Item("FOneMoney"))
                tmpOne = tmpValue.Split(",")
            End If
            Dim i As Integer = 0
            ' Count - 2 leaves the total row untouched; loadSum fills it afterwards.
            For i = 0 To dgvInfo.Rows.Count - 2
                dgvInfo.Rows(i).Cells("BundleHundred").Value = tmpHundred(i)
                dgvInfo.Rows(i).Cells("Card").Value = tmpCard(i)
                dgvInfo.Rows(i).Cells("One").Value = tmpOne(i)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

End Class
