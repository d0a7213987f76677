' Lets the user pick, for each column of the grid on a FrmShowBillDemand form, whether it is
' shown, how it is sorted and how wide it is. The caller passes a DataTable to the constructor and
' must set ShowBillDemand before the form loads. On load, loadInfo lists the table's columns from
' index 1 onward as rows of the dgt table, which is bound to dgvInfo. On OK, each row is applied
' back through setGridStyle, setSort and setColWidth. Row i always maps to column i + 1 of the
' parent grid.
Imports CommonClass

Public Class FrmShowBillProperty

    Public Property ShowBillDemand() As FrmShowBillDemand
        Get
            Return _showBillDemand
        End Get
        Set(ByVal value As FrmShowBillDemand)
            _showBillDemand = value
        End Set
    End Property

    ''' <summary>
    ''' 取消事件;
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' 窗体加载;
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FrmShowBillProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Call loadInfo()
            ' Editing is blocked on the field-name column. Sorting is turned off because btnOk
            ' maps row i to parent column i + 1. Reordering the rows would send each setting to
            ' the wrong column.
            dgvInfo.Columns(2).ReadOnly = True
            dgvInfo.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvInfo.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "100002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' 加载表格配置信息;
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loadInfo()
        Try
            ' If this returns here, dgt gets no columns and the grid stays empty, so the property
            ' has to be set before the form is shown.
            If Me.ShowBillDemand Is Nothing Then
                Exit Sub
            End If
            Dim dt As DataTable = Me.showdt
            If dt IsNot Nothing Then dt = dt.DefaultView.ToTable()
            ' These columns are added on every call, so loadInfo should run only once per form.
            dgt.Columns.Add("字段名称")
            dgt.Columns.Add("宽度")
            If dt Is Nothing Then
                Exit Sub
            End If
            Dim w As String = ""
            ' Column 0 of the source table is skipped, so row 0 describes column 1. For example,
            ' if the source columns are ID, FWho and Dates, the rows read 领用人 and 开单日期.
            For i As Integer = 1 To dt.Columns.Count - 1
                Select Case dt.Columns(i).ColumnName
                    Case "FWhoNewBill" : w = "制单人"
                    Case "FWho" : w = "领用人"
                    Case "FNoteNum" : w = "票据号码"
                    Case "BillState" : w = "票据状态"
                    Case "Dates" : w = "开单日期"
                    Case Else : w = dt.Columns(i).ColumnName
                End Select
                dgt.Rows.Add(w)
            Next
            dgvInfo.DataSource = dgt
            For i As Integer = 0 To dgt.Rows.Count - 1
                ' The width comes from the parent grid's column at the same offset. This assumes
                ' the parent grid's columns line up with the source table's columns. Every row
                ' also starts checked, meaning visible.
                dgt.Rows(i).Item(1) = ShowBillDemand.dgvInfo.Columns(i + 1).Width
                dgvInfo.Rows(i).Cells(0).Value = True
            Next
            dgvInfo.Columns(2).Width = 120
            dgvInfo.Columns(3).Width = 60
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "100003", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' This holds one row per listed column: the display name and the width. A row's index plus one
    ''' gives the parent column index.
    ''' </summary>
    Dim dgt As New DataTable

    Private _showBillDemand As FrmShowBillDemand
    ''' <summary>
    ''' This stays Nothing when the constructor gets Nothing, and loadInfo then shows an empty grid.
    ''' </summary>
    Private showdt As DataTable
    Public Sub New(ByVal _showdt As DataTable)
        ' 此调用是设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If Not (_showdt Is Nothing) Then
            showdt = _showdt
        End If
    End Sub

    ''' <summary>
    ''' 保存表格配置;
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            If Me.ShowBillDemand Is Nothing Then
                Exit Sub
            End If
            Dim dt As DataTable = New DataTable()
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                ' Cell 0 holds the visibility flag. The first argument of setGridStyle is 0 to
                ' hide the column and 1 to show it.
                If dgvInfo.Rows(i).Cells(0).Value = False Then
                    '隐藏列
                    ShowBillDemand.setGridStyle(0, i + 1)
                Else
                    '显示列
                    ShowBillDemand.setGridStyle(1, i + 1)
                End If
                ' Cell 1 holds the sort choice: 升序 passes 1 and 降序 passes 0. Any other value
                ' leaves that column's sort unchanged.
                If dgvInfo.Rows(i).Cells(1).Value = "升序" Then
                    '升序
                    ShowBillDemand.setSort(1, i + 1)
                ElseIf dgvInfo.Rows(i).Cells(1).Value = "降序" Then
                    '降序
                    ShowBillDemand.setSort(0, i + 1)
                End If
                ' Cell 3 holds the width the user edited, which was filled in from the parent grid
                ' on load.
                ShowBillDemand.setColWidth(dgvInfo.Rows(i).Cells(3).Value, i + 1)
            Next
            Call Save_Logs(LogMsgType.FiledProperty, eStatusType.Success)
            ' The dialog closes with OK only if every row was applied. On an exception a failure
            ' is logged and the form stays open.
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "100004", "", "")
            Call Save_Logs(LogMsgType.FiledProperty, eStatusType.Failure)
        End Try
    End Sub

    ''' <summary>
    ''' 反选事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnInverse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInverse.Click
        Try
            ' Committing the edit first makes a checkbox that is still being clicked count before
            ' every value is flipped.
            dgvInfo.EndEdit()
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                ' A cell whose value is not True becomes checked, and a checked cell becomes
                ' unchecked. Any errors are ignored silently.
                dgvInfo.Rows(i).Cells(0).Value = Not (dgvInfo.Rows(i).Cells(0).Value = True)
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 全选事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnChooseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseAll.Click
        dgInfoSelectAll(True)
    End Sub

    ''' <summary>
    ''' 表格全选方法
    ''' </summary>
    ''' <param name="bool">true 全选  false 反选</param>
    ''' <remarks></remarks>
    Private Sub dgInfoSelectAll(ByVal bool As Boolean)
        Try
            dgvInfo.EndEdit()
            If dgvInfo.Rows.Count <= 0 Then Exit Sub
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                ' True checks every row and False clears every row. An empty grid returns before
                ' the loop.
                dgvInfo.Rows(i).Cells(0).Value = bool
            Next
        Catch ex As Exception

        End Try
    End Sub
End Class
