' Shows a dialog that lists enabled cash accounts with a tick column and lets the user pick a day,
' week or custom date range. When the form first loads, loadInfo fills the grid from S_CNAcct and
' ticks every row. OK then copies the FID of each ticked row into mCollect. Each radio-button
' handler reads the date pickers and writes the range into mAllFilter as "mode;begin;end".
' m_FirstLoading ensures the grid is filled only once, and the FirstLoadISlFilter property lets a
' caller reset it so the next Load fills it again.
Imports CommonClass

Partial Public Class FrmCNAcctCashReportChoose
    '-- 第一次加载窗体
    Private _begDate As Date = Now.Date
    Private _endDate As Date = Now.Date

    Public Sub New()
        InitializeComponent()
        AddHandler rbMonth.CheckedChanged, AddressOf rbMonth_CheckedChanged
    End Sub

    ''' <summary>
    ''' Cancel sets DialogResult.No rather than Cancel, so callers should treat anything other than
    ''' OK as "not confirmed".
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.No
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tDr As DataGridViewRow
        ' Clearing first means that pressing OK more than once does not add the same IDs twice.
        mCollect.Clear()

        For Each tDr In Me.dgvAcctInfo.Rows
            ' EditedFormattedValue is read so that a tick the user is still editing counts. The
            ' cell value is compared as the string "True".
            If tDr.Cells.Item(0).EditedFormattedValue.ToString().Trim() = "True" Then
                mCollect.Add(Fun.vNes(tDr.Cells("FID").Value))
            End If
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub FrmCNAcctCashReportChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Guards against a second Load so columns and rows are not added again.
        If m_FirstLoading Then
            m_FirstLoading = False
            loadInfo()
        End If
    End Sub
#Region "方法"
    Private Sub loadInfo()
        Try
            Dim tNewRowIndex As Integer = -1
            dgvAcctInfo.Columns.Add("FID", "ID")
            dgvAcctInfo.Columns.Add("FAcctName", "账户名称")
            Dim tDr As DataRow = Nothing
            Dim tSql As String = ""
            Dim tDt As DataTable = Nothing

            tSql = "Select FID,FAcctName as 账户名称 from S_CNAcct where FEnable=1"
            tDt = ModCommon.SelectRecord(tSql, ModCommon.ConnType.DATA, True).Tables(0)

            ' If no table comes back, the grid keeps its column headers but has no rows.
            If tDt Is Nothing Then Exit Sub

            Dim i As Integer
            For i = 0 To tDt.Rows.Count - 1
                tNewRowIndex = dgvAcctInfo.Rows.Add()
                dgvAcctInfo.Rows(tNewRowIndex).Cells("FID").Value = vNes(tDt.Rows(i)("FID"))
                dgvAcctInfo.Rows(tNewRowIndex).Cells("FAcctName").Value = Nes(tDt.Rows(i)("账户名称"))
            Next
            ' FID is hidden but kept in each row, because btnOK_Click reads it from there.
            dgvAcctInfo.Columns("FID").Visible = False

            Dim j As Integer
            ' The loop starts at 1, so only column 0 stays editable as the tick column.
            For j = 1 To dgvAcctInfo.Columns.Count - 1
                dgvAcctInfo.Columns(j).ReadOnly = True
            Next

            Dim k As Integer
            ' Every account starts ticked, so pressing OK straight away selects all of them.
            For k = 0 To dgvAcctInfo.RowCount - 1
                dgvAcctInfo.Rows(k).Cells(0).Value = True
            Next

            dgvAcctInfo.Columns("FAcctName").Width = 210

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try


    End Sub
    Private Sub DataGridViewNoSort()
        '设置DataGridView不可排序
        Try
            Dim i As Integer
            For i = 0 To dgvAcctInfo.Columns.Count - 1
                dgvAcctInfo.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub

    Private Sub rbDay_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDay.CheckedChanged
        Try
            lblEndDate.Visible = False
            dtpEndDate.Visible = False
            _begDate = Me.dtpBegDate.Value
            _endDate = Me.dtpBegDate.Value
            ' Day mode uses the begin picker for both ends, so the filter comes out as "Day;d;d"
            ' with the same date twice.
            mAllFilter = "Day;" & _begDate.ToString("yyyy-MM-dd") & ";" & _endDate.ToString("yyyy-MM-dd")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub rbWeek_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbWeek.CheckedChanged
        Try
            lblEndDate.Visible = False
            dtpEndDate.Visible = False
            Dim tDate As System.DateTime = Me.dtpBegDate.Value
            ' The week of the begin picker's date is worked out from its year and WeekOfYear.
            ' _begDate and _endDate are passed to GetWeek before they are formatted.
            GetWeek(tDate.Year, WeekOfYear(tDate), _begDate, _endDate)
            mAllFilter = "Week;" & _begDate.ToString("yyyy-MM-dd") & ";" & _endDate.ToString("yyyy-MM-dd")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub rbDefine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefine.CheckedChanged
        Try
            _begDate = Me.dtpBegDate.Value
            _endDate = Me.dtpEndDate.Value
            ' Custom mode takes both pickers as they are. Nothing here checks that the end date
            ' comes after the begin date.
            mAllFilter = "Define;" & _begDate.ToString("yyyy-MM-dd") & ";" & _endDate.ToString("yyyy-MM-dd")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

#End Region

#Region "属性"
    ''' <summary>
    ''' Setting this to True before the form is shown again makes the next Load run loadInfo again.
    ''' </summary>
    Public Property FirstLoadISlFilter() As Boolean
        Get
            FirstLoadISlFilter = m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property



#End Region


End Class
