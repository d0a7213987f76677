' Dialog for choosing which cashier-journal columns are shown, how each one is sorted and how wide
' it is, for one journal type. On load it builds a fixed list of column names in the grid, resets
' every row to defaults, then overlays the saved settings read from S_DisPlay for the current
' JourType. On OK it writes one update per grid row, then asks the owning FrmCNJournal to reload
' its column layout. JourType must be set before the form loads, because both the read and the
' write filter on it.
Imports CommonClass.ModCommon
Imports System.Windows.Forms


Public Class FrmCNProperty


    ''' <summary>
    ''' Owning journal form; it is needed both to build the grid and to refresh the journal after
    ''' saving.
    ''' </summary>
    Dim _frm As FrmCNJournal
    Private ds As DataSet
    Dim dgt As New DataTable
    ''' <summary>
    ''' Stays -1 unless the caller sets it; with -1, the queries filter on NoteID '-1'.
    ''' </summary>
    Private _jourType As Integer = -1

    Public Property JourType() As Integer
        Get
            Return _jourType
        End Get
        Set(ByVal value As Integer)
            _jourType = value
        End Set
    End Property

    Private Sub FrmCNProperty_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            loadInfo()
            ' Indexes 2 and 3 are positional, so reordering the grid's columns shifts what these
            ' settings touch.
            dgvInfo.Columns(2).ReadOnly = True
            dgvInfo.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvInfo.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            LoadIsSelect()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59001", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Matches saved rows to grid rows by comparing ColumnName with the hidden Name cell. For
    ''' example, a saved row for 摘要 with OrderColumn desc and ColumnWidth 80 sets that row's sort
    ''' text to 降序 and its width to 80.
    ''' </summary>
    Private Sub LoadIsSelect()
        Try
            ' Defaults are applied first, so grid rows with no matching saved record keep them.
            SetInit()
            Dim strSQL As String = ""
            Dim dt As DataTable = Nothing
            strSQL = "Select * from S_DisPlay where NoteID='" & _jourType & "'"
            dt = SelectRecord(strSQL, ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then
                Exit Sub
            End If
            For i As Integer = 0 To dt.Rows.Count - 1
                For j As Integer = 0 To dgvInfo.Rows.Count - 1
                    If Nes(dt.Rows(i)("ColumnName")) = Nes(dgvInfo.Rows(j).Cells("Name").Value) Then
                        ' The stored IsDisPlay flag is the inverse of the check box, and
                        ' btnOk_Click negates it again on save. Both places must change together.
                        dgvInfo.Rows(j).Cells(0).Value = Not bNes(CInt(dt.Rows(i)("IsDisPlay")))
                        ' Any value other than asc or desc leaves the blank sort text set by
                        ' SetInit.
                        If Nes(dt.Rows(i)("OrderColumn")) = "asc" Then
                            dgvInfo.Rows(j).Cells(1).Value = "升序"
                        ElseIf Nes(dt.Rows(i)("OrderColumn")) = "desc" Then
                            dgvInfo.Rows(j).Cells(1).Value = "降序"
                        End If
                        dgvInfo.Rows(j).Cells("宽度").Value = vNes(dt.Rows(i)("ColumnWidth"))
                    End If
                Next
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try


    End Sub
    ''' <summary>
    ''' Each Add call appends a row whose display caption and hidden key are the same text. The key
    ''' in Name is what LoadIsSelect and btnOk_Click match against ColumnName.
    ''' </summary>
    Private Sub loadInfo()
        Try
            ' Without an owner, the grid gets no data source.
            If _frm Is Nothing Then Exit Sub

            dgt.Columns.Add("字段名称")
            dgt.Columns.Add("宽度")
            dgt.Columns.Add("Name")
            Dim dr As DataRow
            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "日期"
            dr("Name") = "日期"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "出纳编号"
            dr("Name") = "出纳编号"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "对方科目"
            dr("Name") = "对方科目"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "凭证号"
            dr("Name") = "凭证号"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "结算方式"
            dr("Name") = "结算方式"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "结算号"
            dr("Name") = "结算号"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "摘要"
            dr("Name") = "摘要"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "币别"
            dr("Name") = "币别"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "借方金额(原币)"
            dr("Name") = "借方金额(原币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "贷方金额(原币)"
            dr("Name") = "贷方金额(原币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "借方金额(本币)"
            dr("Name") = "借方金额(本币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "贷方金额(本币)"
            dr("Name") = "贷方金额(本币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "方向"
            dr("Name") = "方向"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "余额(原币)"
            dr("Name") = "余额(原币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "余额(本币)"
            dr("Name") = "余额(本币)"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "汇率"
            dr("Name") = "汇率"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "部门"
            dr("Name") = "部门"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "职员"
            dr("Name") = "职员"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "核算项目"
            dr("Name") = "核算项目"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "往来单位"
            dr("Name") = "往来单位"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "过账人"
            dr("Name") = "过账人"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "制单人"
            dr("Name") = "制单人"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            dr = dgt.NewRow
            dr.BeginEdit()
            dr("字段名称") = "附件张数"
            dr("Name") = "附件张数"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            ' Binding happens only after every row has been added.
            dgvInfo.DataSource = dgt
            dgvInfo.Columns(2).Width = 120
            dgvInfo.Columns(3).Width = 60
            ' Name is kept only as the matching key, so it is hidden from the user.
            dgvInfo.Columns("Name").Visible = False

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59002", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Resets each row to shown, unsorted and 100 wide.
    ''' </summary>
    Private Sub SetInit()
        Try
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                dgvInfo.Rows(i).Cells(0).Value = True
                dgvInfo.Rows(i).Cells(1).Value = ""
                dgvInfo.Rows(i).Cells("宽度").Value = 100
            Next

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    Sub New(ByVal mfrm As FrmCNJournal)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        On Error Resume Next
        ' On Error Resume Next covers only this assignment.
        _frm = mfrm

    End Sub

    ''' <summary>
    ''' Every grid row is turned into one UPDATE statement. All of them are then run together
    ''' against oOlecon.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try

            Dim str As String = ""
            Dim strSQL As String = ""
            Dim coll As New Collection
            If _frm Is Nothing Then Exit Sub
            Dim dt As New DataTable
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                str = ""
                ' Maps the sort text back to the stored value: 升序 becomes asc, 降序 becomes desc,
                ' and anything else is saved as an empty string.
                If dgvInfo.Rows(i).Cells(1).Value = "升序" Then
                    str = "asc"
                ElseIf dgvInfo.Rows(i).Cells(1).Value = "降序" Then
                    str = "desc"

                End If
                ' The WHERE clause only changes existing S_DisPlay rows for this NoteID and
                ' column. A column with no saved record gets no row inserted.
                strSQL = "Update S_DisPlay Set IsDisPlay=" & iNes(CBool(Not dgvInfo.Rows(i).Cells(0).Value)) & ",ColumnWidth='" & vNes(dgvInfo.Rows(i).Cells("宽度").Value) & "',OrderColumn='" & str & "' where NoteID='" & _jourType & "' And ColumnName='" & Nes(dgvInfo.Rows(i).Cells("Name").Value) & "'"
                coll.Add(strSQL)
            Next
            ' Only a positive affected count refreshes the journal and closes the dialog with OK.
            ' Otherwise the dialog stays open.
            If ExecuteNonQuerys(coll, oOlecon) > 0 Then
                _frm.LoadColumnLoc()
                Me.DialogResult = Windows.Forms.DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59003", "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a form shown modally, and nothing is written.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

End Class
