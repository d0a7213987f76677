Imports CommonClass.ModCommon
''' <summary>
''' 购置票据：为一条票据规则登记一段空白票据号码。每个号码在 S_Info 取得 InfoID，并在 S_BillManager
''' 记为未使用（BillState=-1，FRuleID 为规则 ID）、在 S_BillNum 登记号码。票据管理中的“剩余数”即此类票据。
''' </summary>
Public Class FrmBuyBill
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The dialog builds all its controls in code, and the constructor lays them out.
    ''' </summary>
    Private WithEvents cbRule As New ComboBox
    Private WithEvents txtPrefix As New TextBox
    Private WithEvents txtStart As New TextBox
    Private WithEvents numCount As New NumericUpDown
    Private WithEvents dtpDate As New DateTimePicker
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button
    ''' <summary>
    ''' The rule to preselect. It may stay Nothing, and it is compared through vNes, so its boxed
    ''' type does not matter.
    ''' </summary>
    Private mRuleID As Object

    ''' <param name="ruleID">默认选中的规则 ID；Nothing 时取票据管理列表中选中的规则</param>
    Public Sub New(ByVal ruleID As Object)
        mRuleID = ruleID
        Me.Text = "购置票据"
        Me.Icon = GetIcon()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 215)
        Dim captions() As String = {"票据规则：", "号码前缀：", "起始号码：", "购置张数：", "购置日期："}
        Dim boxes() As Control = {cbRule, txtPrefix, txtStart, numCount, dtpDate}
        ' Row i puts its label at y 19+30i and its box at 15+30i, so the label text lines up with
        ' the box. For row 2 that gives 79 and 75.
        For i As Integer = 0 To 4
            Me.Controls.Add(New Label With {.Text = captions(i), .AutoSize = True, .Location = New Point(15, 19 + i * 30)})
            boxes(i).Location = New Point(90, 15 + i * 30)
            boxes(i).Width = 190
            Me.Controls.Add(boxes(i))
        Next
        cbRule.DropDownStyle = ComboBoxStyle.DropDownList
        ' The count is at least 1, so nums in btnOK_Click always has a first and a last element
        ' for the range query.
        numCount.Minimum = 1
        numCount.Maximum = 10000
        numCount.Value = 1
        dtpDate.Format = DateTimePickerFormat.Short
        btnOK.Text = "确定(&O)"
        btnOK.Location = New Point(120, 178)
        btnCancel.Text = "取消(&C)"
        btnCancel.Location = New Point(205, 178)
        ' Cancel closes the dialog through its DialogResult. OK has none, so the dialog closes
        ' only when btnOK_Click sets DialogResult after saving.
        btnCancel.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FrmBuyBill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim dt As DataTable = SelectRecord("select ID,FBillName,FNoteID from S_BillRule order by ID", ConnType.DATA, True).Tables(0)
            cbRule.DisplayMember = "FBillName"
            cbRule.ValueMember = "ID"
            cbRule.DataSource = dt
            ' When no rule was given, the first cell of the current row in the bill manager grid
            ' supplies one.
            If mRuleID Is Nothing AndAlso MainUI IsNot Nothing AndAlso MainUI.NoteManager.dgvManager.CurrentRow IsNot Nothing Then
                mRuleID = MainUI.NoteManager.dgvManager.CurrentRow.Cells(0).Value
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                ' Compares the IDs as numbers. When no row matches, the combo keeps the selection
                ' its binding gave.
                If mRuleID IsNot Nothing AndAlso vNes(dt.Rows(i)("ID")) = vNes(mRuleID) Then cbRule.SelectedIndex = i
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "67001", "", "")
        End Try
    End Sub

    Private Sub txtStart_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtStart.KeyPress
        '起始号码只能输入数字
        If Not Char.IsDigit(e.KeyChar) AndAlso Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If cbRule.SelectedIndex < 0 Then
                MessageBox.Show("请选择票据规则。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            End If
            Dim sStart As String = txtStart.Text.Trim
            ' IsNumeric guards the CDec below, since text can reach the box without passing
            ' through KeyPress, for example by pasting.
            If sStart = "" OrElse Not IsNumeric(sStart) Then
                MessageBox.Show("请输入起始号码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtStart.Focus() : Exit Sub
            End If
            ' The selected item is a DataRowView of the bound table, so the rule ID and FNoteID
            ' come from the same row.
            Dim ruleRow As DataRowView = CType(cbRule.SelectedItem, DataRowView)
            Dim ruleID As Integer = CInt(vNes(ruleRow("ID")))
            Dim sNoteID As String = Nes(ruleRow("FNoteID"))
            Dim nCount As Integer = CInt(numCount.Value)
            '号码保持起始号码的位数（前补 0），如 000123 起 3 张：000123、000124、000125
            Dim first As Decimal = CDec(sStart)
            Dim nums As New List(Of String)
            For i As Integer = 0 To nCount - 1
                ' Prefix "A", start "000123" and 3 bills give A000123, A000124 and A000125.
                ' PadLeft never shortens, so start "99" with 2 bills gives 99 and 100.
                nums.Add(txtPrefix.Text.Trim & (first + i).ToString.PadLeft(sStart.Length, "0"c))
            Next
            '号码已存在则不购置
            Dim dtHave As DataTable = SelectParams("select FNoteNum from S_BillManager where FNoteID=? and FNoteNum>=? and FNoteNum<=?", ConnType.DATA, False, sNoteID, nums(0), nums(nums.Count - 1))
            ' A failed query returns Nothing and ends the purchase with no message.
            If dtHave Is Nothing Then Exit Sub
            ' The range query only narrows the rows. Contains then checks exact numbers, so a row
            ' inside the range but not among the new numbers does not block the purchase.
            For Each dr As DataRow In dtHave.Rows
                If nums.Contains(Nes(dr("FNoteNum"))) Then
                    MessageBox.Show("票据号码""" & Nes(dr("FNoteNum")) & """已存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Next
            Me.Cursor = Cursors.WaitCursor
            ' The purchase date is passed to the database as yyyy-MM-dd text.
            Dim sDate As String = dtpDate.Value.ToString("yyyy-MM-dd")
            Dim bOK As Boolean = True
            For Each sNum As String In nums
                ' Each number takes three inserts in this order. S_Info is written first so that
                ' the GetAutoID call in the next insert, which supplies InfoID, comes after it.
                bOK = ExecuteParams("Insert into S_Info(FNoteID) values (?)", ConnType.DATA, False, sNoteID) >= 0
                If bOK Then bOK = ExecuteParams("Insert into S_BillManager(FNoteID,InfoID,FNoteNum,FRuleID,FDate,BillState,FWhoNewBill) values (?,?,?,?,?,-1,?)", ConnType.DATA, False, sNoteID, GetAutoID(), sNum, ruleID, sDate, mUserName) >= 0
                If bOK Then bOK = ExecuteParams("Insert into S_BillNum(FNoteID,FNoteNum) values (?,?)", ConnType.DATA, False, sNoteID, sNum) >= 0
                ' Stops at the first failed insert. Numbers already written stay, the manager list
                ' is still refreshed and the dialog still closes with OK.
                If Not bOK Then Exit For
            Next
            Me.Cursor = Cursors.Default
            If Not bOK Then MessageBox.Show("购置票据出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' When MainUI is Nothing, only the database changes.
            If MainUI IsNot Nothing Then
                MainUI.NoteManager.loadInfo(-1, Nothing)
                MainUI.billManagerCount()
            End If
            ' Setting DialogResult closes the modal dialog and tells the caller it ended with OK.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            Me.Cursor = Cursors.Default
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "67002", "购置票据出错。", "")
        End Try
    End Sub
End Class
