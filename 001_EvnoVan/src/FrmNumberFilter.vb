Imports CommonClass.ModCommon
''' <summary>
''' 票据号码查询条件：票据规则、票据号码（包含）、票据状态。确定后由 FrmSearchBill 按这些条件列出票据。
''' </summary>
Public Class FrmNumberFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The constructor's layout loop places these three input controls through the boxes array.
    ''' Their order there must match the captions array: rule, number, then state.
    ''' </summary>
    Private WithEvents cbRule As New ComboBox
    Private WithEvents txtNum As New TextBox
    Private WithEvents cbState As New ComboBox
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button

    ''' <summary>所选规则的 ID，0 为全部规则</summary>
    Public ReadOnly Property RuleID() As Integer
        Get
            ' Before the Load handler binds the rule table, there is no selected value. Reading
            ' RuleID that early therefore gives 0, the same value as the "全部" row that Load
            ' inserts at index 0.
            If cbRule.SelectedValue Is Nothing Then Return 0
            Return CInt(vNes(cbRule.SelectedValue))
        End Get
    End Property
    ''' <summary>票据号码（包含匹配），空为不限</summary>
    Public ReadOnly Property BillNum() As String
        Get
            Return txtNum.Text.Trim
        End Get
    End Property
    ''' <summary>票据状态：-2 全部，-1 未使用，0 已开单，1 已打印，2 已作废</summary>
    Public ReadOnly Property BillState() As Integer
        Get
            ' The result depends on the order of the items added in the constructor. Index 0 gives
            ' -2, index 1 gives -1, and so on up to index 4, which gives 2. Inserting or
            ' reordering items shifts every state code.
            Return cbState.SelectedIndex - 2
        End Get
    End Property

    Public Sub New()
        Me.Text = "票据号码查询"
        Me.Icon = GetIcon()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 150)
        Dim captions() As String = {"票据规则：", "票据号码：", "票据状态："}
        Dim boxes() As Control = {cbRule, txtNum, cbState}
        ' Each row sits 30 pixels below the one before it, and each label is 4 pixels lower than
        ' its box. For example, the third row puts the box at y 75 and the label at y 79.
        For i As Integer = 0 To 2
            Dim lbl As New Label With {.Text = captions(i), .AutoSize = True, .Location = New Point(15, 19 + i * 30)}
            boxes(i).Location = New Point(90, 15 + i * 30)
            boxes(i).Width = 190
            Me.Controls.Add(lbl)
            Me.Controls.Add(boxes(i))
        Next
        cbRule.DropDownStyle = ComboBoxStyle.DropDownList
        cbState.DropDownStyle = ComboBoxStyle.DropDownList
        cbState.Items.AddRange(New Object() {"全部", "未使用", "已开单", "已打印", "已作废"})
        cbState.SelectedIndex = 0
        btnOK.Text = "确定(&O)"
        btnOK.Location = New Point(120, 112)
        btnCancel.Text = "取消(&C)"
        btnCancel.Location = New Point(205, 112)
        ' Only Cancel has a fixed DialogResult. OK sets its result in btnOK_Click instead.
        btnCancel.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FrmNumberFilter_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim dt As DataTable = SelectRecord("select ID,FBillName from S_BillRule order by ID", ConnType.DATA, True).Tables(0)
            ' An extra row with ID 0 goes in at the top before binding. Choosing it makes RuleID
            ' return 0.
            Dim dr As DataRow = dt.NewRow
            dr("ID") = 0
            dr("FBillName") = "全部"
            dt.Rows.InsertAt(dr, 0)
            cbRule.DisplayMember = "FBillName"
            cbRule.ValueMember = "ID"
            cbRule.DataSource = dt
            '默认为票据管理列表中选中的规则
            If MainUI IsNot Nothing AndAlso MainUI.NoteManager.dgvManager.CurrentRow IsNot Nothing Then
                ' Each rule ID is compared with the first cell of the note manager's current row.
                ' The loop does not stop at a match, so the last match wins. With no match, the
                ' binding's default first row, "全部", stays selected.
                For i As Integer = 0 To dt.Rows.Count - 1
                    If vNes(dt.Rows(i)("ID")) = vNes(MainUI.NoteManager.dgvManager.CurrentRow.Cells(0).Value) Then cbRule.SelectedIndex = i
                Next
            End If
        Catch ex As Exception
            ' A failed query is logged and shown. The dialog still opens, with the rule list
            ' possibly unbound.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "65001", "", "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Setting DialogResult closes the modal dialog. The caller then reads RuleID, BillNum and
        ' BillState.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
End Class
