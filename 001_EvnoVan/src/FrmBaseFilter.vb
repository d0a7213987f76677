' Lets the user build a filter over a table supplied by the caller and shows the matching rows in
' a grid also supplied by the caller. The constructor stores the class id, the target grid and the
' source table. Loading fills dgvInfo with one row per field, plus a condition column and a value
' column. The fields come from S_BaseFiled for that class, or from a fixed list of eleven when the
' query returns none. On OK, each row with a known condition becomes one clause of a RowFilter on
' the source table's DefaultView, and a copy of the filtered rows becomes the grid's data source
' before the form closes.
Imports CommonClass.ModCommon
Public Class FrmBaseFilter
    '用于过滤的基础类
    Private ClassID As String
    Private dgv As DataGridView
    ''' <summary>
    ''' The source table; its DefaultView is filtered in place, so its RowFilter stays set after the
    ''' form closes.
    ''' </summary>
    Private st As DataTable
    Private Sub FrmNewData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub


    Private Sub loadInfo()
        Try

            Dim cbo As New DataGridViewComboBoxColumn()
            cbo.Name = "条件"
            cbo.Items.Add("等于")
            cbo.Items.Add("不等于")
            cbo.Items.Add("包含")
            cbo.Items.Add("不包含")

            Dim txtBox As New DataGridViewTextBoxColumn
            txtBox.Name = "内容"
            txtBox.Width = 220
            '获取相应信息
            Dim _st As DataTable
            ' Only fields with a non-empty display name are listed; 简称 holds the stored field name
            ' and 名称 the display name.
            _st = SelectRecord("Select FieldName as 简称, FieldShowName as 名称 from S_BaseFiled where iif(isnull(FieldShowName),'',FieldShowName)<>'' And ClassID=" & ClassID, ConnType.DATA, True).Tables(0)
            ' A fixed list of fields F1 to F11 is used when this class has no configured fields.
            If _st.Rows.Count = 0 Then
                Dim st As New DataTable
                st.Columns.Add("简称")
                st.Columns.Add("名称")

                Dim dr As DataRow
                dr = st.NewRow()
                dr("简称") = "F1"
                dr("名称") = "代码"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F2"
                dr("名称") = "名称"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr = st.NewRow()
                dr("简称") = "F3"
                dr("名称") = "账号"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F4"
                dr("名称") = "开户银行"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F5"
                dr("名称") = "联系人"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F6"
                dr("名称") = "电话"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F7"
                dr("名称") = "省"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F8"
                dr("名称") = "市"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F9"
                dr("名称") = "区"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F10"
                dr("名称") = "地址"
                st.Rows.Add(dr)

                dr = st.NewRow()
                dr("简称") = "F11"
                dr("名称") = "备注"
                st.Rows.Add(dr)

                dgvInfo.DataSource = st
            Else
                '加载信息
                dgvInfo.DataSource = _st
            End If
            ' Inserted after binding, so the layout becomes 0 简称 (hidden), 1 名称, 2 condition, 3
            ' value, and btnOk_Click reads cells by these indices.
            dgvInfo.Columns.Insert(2, cbo)
            dgvInfo.Columns.Insert(3, txtBox)
            dgvInfo.Columns.Item(1).ReadOnly = True
            dgvInfo.Columns.Item(0).Visible = False

            dgvInfo.Columns.Item(1).SortMode = DataGridViewColumnSortMode.NotSortable
        Catch ey As Exception
            WriteErrorLogs(ey.ToString)
            MsgShow(ey, "075001", "", "")
        End Try
    End Sub
    Public Sub New(ByVal _ClassID As Integer, ByVal _dgv As DataGridView, ByVal _st As DataTable)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me.Icon = GetIcon()
        ClassID = _ClassID
        dgv = _dgv
        st = _st
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim sWhere As String
            Dim sFi As String
            Dim sValue As String
            sValue = ""
            Dim st As DataView
            st = Me.st.DefaultView
            st.RowFilter = " 1=1 "
            sWhere = ""
            sFi = ""
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                ' A row whose condition is blank or not one of the four labels maps to "" and adds
                ' no clause.
                sFi = sFilter(dgvInfo.Rows(i).Cells(2).Value)
                If sFi <> "" Then

                    sValue = dgvInfo.Rows(i).Cells(3).Value

                    If sFi = " like" Or sFi = " not like" Then
                        ' The display name in column 1 is used as a column name of st, so st must
                        ' have columns named by the 名称 values; for example 电话, 包含 and 138 give "电话
                        ' like'%138%' And ".
                        sWhere += dgvInfo.Rows(i).Cells(1).Value & sFilter(dgvInfo.Rows(i).Cells(2).Value) & "'%" & CheckSQL(sValue) & "%' And "
                    Else
                        sWhere += dgvInfo.Rows(i).Cells(1).Value & sFilter(dgvInfo.Rows(i).Cells(2).Value) & "'" & CheckSQL(sValue) & "' And "
                    End If
                End If

            Next
            If sWhere = "" Then
                sWhere = " 1=1 "
            Else
                ' Drops the final "And " left by the last clause, so "电话 ='1' And " becomes "电话
                ' ='1' ".
                sWhere = sWhere.Remove(sWhere.Length - 4)
            End If

            st.RowFilter = sWhere
            ' ToTable copies the matching rows, so the grid does not follow later changes to the
            ' view's filter.
            dgv.DataSource = st.ToTable
            Me.Close()
        Catch ey As Exception
            WriteErrorLogs(ey.ToString)
            MsgShow(ey, "075002", "", "")

        End Try


    End Sub
    ''' <summary>
    ''' Maps a condition label to its RowFilter operator; any other text, including Nothing, returns
    ''' "".
    ''' </summary>
    Private Function sFilter(ByVal _fi As String) As String
        Try
            Dim s As String
            s = ""
            Select Case _fi
                Case "等于"
                    s = " ="
                Case "不等于"
                    s = " <>"
                Case "包含"
                    s = " like"
                Case "不包含"
                    s = " not like"
            End Select
            sFilter = s
        Catch ex As Exception
            sFilter = ""
        End Try
    End Function

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
