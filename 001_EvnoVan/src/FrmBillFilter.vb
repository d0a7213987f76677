Imports CommonClass.ModCommon
''' <summary>
''' 过滤票据规则：按规则名称、票据名称（包含）和规则状态筛选票据管理列表。
''' 重新生成完整列表后按条件取行，再交给 BillManager.loadInfo 显示。
''' </summary>
Public Class FrmBillFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The controls are created and placed in code in the constructor.
    ''' </summary>
    Private WithEvents txtRule As New TextBox
    Private WithEvents txtNote As New TextBox
    Private WithEvents cbState As New ComboBox
    Private WithEvents btnOK As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New()
        Me.Text = "过滤票据规则"
        Me.Icon = GetIcon()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(300, 150)
        Dim captions() As String = {"规则名称：", "票据名称：", "规则状态："}
        Dim boxes() As Control = {txtRule, txtNote, cbState}
        ' Rows are 30 units apart, and each label sits 4 units lower than its box so the texts
        ' line up.
        For i As Integer = 0 To 2
            Me.Controls.Add(New Label With {.Text = captions(i), .AutoSize = True, .Location = New Point(15, 19 + i * 30)})
            boxes(i).Location = New Point(90, 15 + i * 30)
            boxes(i).Width = 190
            Me.Controls.Add(boxes(i))
        Next
        cbState.DropDownStyle = ComboBoxStyle.DropDownList
        cbState.Items.AddRange(New Object() {"全部", "已启用", "未启用"})
        ' Index 0 (全部) adds no state condition.
        cbState.SelectedIndex = 0
        btnOK.Text = "确定(&O)"
        btnOK.Location = New Point(120, 112)
        btnCancel.Text = "取消(&C)"
        btnCancel.Location = New Point(205, 112)
        ' Cancel closes the dialog through its DialogResult, while OK is handled in btnOK_Click.
        btnCancel.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Controls.Add(btnOK)
        Me.Controls.Add(btnCancel)
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    'RowFilter 的 like 值：单引号成对，通配符 * % [ ] 放入 [] 中按原字符匹配
    Private Shared Function LikeValue(ByVal s As String) As String
        Dim sb As New System.Text.StringBuilder
        For Each c As Char In s
            Select Case c
                Case "*"c, "%"c, "["c, "]"c
                    sb.Append("[").Append(c).Append("]")
                Case "'"c
                    sb.Append("''")
                Case Else
                    sb.Append(c)
            End Select
        Next
        Return sb.ToString
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If MainUI Is Nothing Then Exit Sub
            ' Starting with "1=1" lets every condition be appended with " and ".
            Dim sFilter As String = "1=1"
            If txtRule.Text.Trim <> "" Then sFilter &= " and 规则名称 like '%" & LikeValue(txtRule.Text.Trim) & "%'"
            If txtNote.Text.Trim <> "" Then sFilter &= " and 票据名称 like '%" & LikeValue(txtNote.Text.Trim) & "%'"
            ' The state must equal the combo text exactly, so the 状态 column has to hold the same
            ' strings.
            If cbState.SelectedIndex > 0 Then sFilter &= " and 状态='" & cbState.Text & "'"
            With MainUI.NoteManager
                ' The full list is rebuilt first so a new filter applies to all rules, not to the
                ' result of an earlier filter; the filtered copy is then loaded in its place.
                .loadInfo(-1, Nothing)
                Dim dt As DataTable = TryCast(.dgvManager.DataSource, DataTable)
                If dt Is Nothing Then Exit Sub
                Dim dv As New DataView(dt)
                dv.RowFilter = sFilter
                .loadInfo(-1, dv.ToTable)
            End With
            ' MainUI.billManagerCount is called once the list has been replaced.
            MainUI.billManagerCount()
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "68001", "过滤票据规则出错。", "")
        End Try
    End Sub
End Class
