Imports CommonClass.ModCommon

''' <summary>
''' 数据桥过滤：选列、比较方式和值，组成过滤条件交给数据桥重新读取数据。
''' </summary>
Public Class DataBridgeFilter
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The filter is written back to mBridge.dFilter and the bridge reloads, so the next step
    ''' reuses it.
    ''' </summary>
    Private ReadOnly mBridge As DataBridge1
    Private ReadOnly mData As DataTable
    Private ReadOnly cbxField As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(12, 12), .Width = 150}
    Private ReadOnly cbxOp As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Location = New Point(170, 12), .Width = 70}
    Private ReadOnly txtValue As New TextBox With {.Location = New Point(248, 12), .Width = 150}
    Private WithEvents btnOK As New Button With {.Text = "确定(&O)", .Location = New Point(242, 48), .DialogResult = DialogResult.OK}
    Private WithEvents btnClear As New Button With {.Text = "清除(&C)", .Location = New Point(323, 48)}

    Public Sub New(ByVal _dt As DataTable, ByVal _bridge As DataBridge1)
        mBridge = _bridge
        mData = _dt
        Me.Text = "过滤"
        Me.Icon = GetIcon()
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(410, 82)
        For Each c As DataColumn In _dt.Columns
            ' F_Selected is the bridge's selection column, not source data.
            If c.ColumnName <> "F_Selected" Then cbxField.Items.Add(c.ColumnName)
        Next
        If cbxField.Items.Count > 0 Then cbxField.SelectedIndex = 0
        ' Indexes 0-2 are contains, = and <>; index 3 and up are ordered comparisons, which
        ' FilterText alone may make numeric.
        cbxOp.Items.AddRange(New Object() {"包含", "=", "<>", ">", ">=", "<", "<="})
        cbxOp.SelectedIndex = 0
        Me.Controls.AddRange(New Control() {cbxField, cbxOp, txtValue, btnOK, btnClear})
        Me.AcceptButton = btnOK
    End Sub

    ''' <summary>过滤条件（DataView.RowFilter 的写法），值中的单引号加倍。</summary>
    Friend Function FilterText() As String
        If cbxField.Text = "" Then Return ""
        ' Brackets allow any column name, and a closing bracket inside it is escaped with a
        ' backslash as the expression syntax needs.
        Dim col As String = "[" & cbxField.Text.Replace("]", "\]") & "]"
        Dim v As String = txtValue.Text.Replace("'", "''")
        ' [ is escaped first so the brackets added for % and * are not escaped again; "5%" becomes
        ' Like '%5[%]%'.
        If cbxOp.Text = "包含" Then Return "Convert(" & col & ",'System.String') Like '%" & v.Replace("[", "[[]").Replace("%", "[%]").Replace("*", "[*]") & "%'"
        '比较大小：值和该列各行都是数字时按数字比较
        Dim num As Boolean = cbxOp.SelectedIndex > 2 AndAlso IsNumeric(txtValue.Text)
        For Each r As DataRow In mData.Rows
            ' Every row is checked, including rows hidden by the current filter, and one non-null
            ' value that is not numeric switches to text comparison.
            If Not IsDBNull(r(cbxField.Text)) AndAlso Not IsNumeric(r(cbxField.Text)) Then num = False
        Next
        ' The invariant culture writes the decimal point as ".", which the expression parser
        ' needs; as text, "10" > "9" would be false.
        If num Then Return "Convert(" & col & ",'System.Double') " & cbxOp.Text & " " & CDbl(txtValue.Text).ToString(Globalization.CultureInfo.InvariantCulture)
        Return "Convert(" & col & ",'System.String') " & cbxOp.Text & " '" & v & "'"
    End Function

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' btnOK has DialogResult OK, so the dialog closes after the reload.
        mBridge.dFilter = FilterText()
        mBridge.LoadPrintData(mBridge.dFilter)
    End Sub

    Private Sub btnClear_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnClear.Click
        mBridge.dFilter = ""
        mBridge.LoadPrintData("")
        ' Clearing also closes the dialog and leaves dFilter empty for later steps.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
