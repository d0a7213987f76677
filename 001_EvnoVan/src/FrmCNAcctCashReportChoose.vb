''' <summary>
''' A dialog for choosing cash accounts and a one-month date range. The first Load fills the grid
''' with enabled accounts, all of them ticked. Each radio button sets the range and mAllFilter
''' through SetMonthFilter: rbMonth gives the current month, rbMonth1 the previous month, and
''' rbDefine the month picked in dptMonth. On OK, the FID of each ticked row goes into mCollect and
''' the form returns DialogResult.OK. Cancel returns No.
''' </summary>
Public Class FrmCNAcctCashReportChoose

    ''' <summary>
    ''' Guards loadInfo so the columns and rows are added only once. Setting it back to True before
    ''' another Load would add them a second time.
    ''' </summary>
    Private m_FirstLoading As Boolean = True
    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.No
    End Sub

    Private Sub FrmCNAcctCashReportChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Me.m_FirstLoading Then
            Me.m_FirstLoading = False
            Me.loadInfo()
        End If
        ' rbMonth is checked in the designer before any handler is joined, so its range is set here.
        If rbMonth.Checked Then SetMonthFilter("Month", Now.Date)
    End Sub

    Public Sub New()
        InitializeComponent()
        ' Joined here, after InitializeComponent, instead of through a Handles clause like the
        ' other radio buttons.
        AddHandler rbMonth.CheckedChanged, AddressOf rbMonth_CheckedChanged
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim tDr As DataGridViewRow
        ' Cleared first so that pressing OK again does not add the same IDs twice.
        mCollect.Clear()
        ' The chosen month may change after rbDefine was ticked.
        If rbDefine.Checked Then SetMonthFilter("Define", dptMonth.Value)
        For Each tDr In Me.dgvAcctInfo.Rows
            ' EditedFormattedValue is read so that a tick still being edited in the cell is counted.
            If tDr.Cells.Item(0).EditedFormattedValue.ToString().Trim() = "True" Then
                mCollect.Add(Fun.vNes(tDr.Cells("FID").Value))
            End If
        Next
        DialogResult = DialogResult.OK
    End Sub

    Private Sub loadInfo()
        Try
            Dim tNewRowIndex As Integer = -1
            dgvAcctInfo.Columns.Add("FID", "ID")
            dgvAcctInfo.Columns.Add("FAcctName", "账户名称")
            Dim tDt As DataTable = ModCommon.SelectRecord("Select FID,FAcctName as 账户名称 from S_CNAcct where FEnable=1", ModCommon.ConnType.DATA, True).Tables(0)
            If tDt Is Nothing Then Exit Sub
            For i As Integer = 0 To tDt.Rows.Count - 1
                tNewRowIndex = dgvAcctInfo.Rows.Add()
                dgvAcctInfo.Rows(tNewRowIndex).Cells("FID").Value = vNes(tDt.Rows(i)("FID"))
                dgvAcctInfo.Rows(tNewRowIndex).Cells("FAcctName").Value = Nes(tDt.Rows(i)("账户名称"))
            Next
            dgvAcctInfo.Columns("FID").Visible = False
            ' Starts at 1 so that column 0, the tick column, stays editable. The hidden FID column
            ' becomes read-only.
            For j As Integer = 1 To dgvAcctInfo.Columns.Count - 1
                dgvAcctInfo.Columns(j).ReadOnly = True
            Next
            ' Every account starts ticked, so pressing OK without changes selects them all.
            For k As Integer = 0 To dgvAcctInfo.RowCount - 1
                dgvAcctInfo.Rows(k).Cells(0).Value = True
            Next
            dgvAcctInfo.Columns("FAcctName").Width = 210
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ' Sets mAllFilter to "Kind;first day;last day" of the month holding tDate, as FrmCNAcctCashReport reads it.
    Private Sub SetMonthFilter(ByVal tKind As String, ByVal tDate As Date)
        _begDate = New Date(tDate.Year, tDate.Month, 1)
        ' The range ends on the first day of the next month minus one day, so a date in a 30-day
        ' month gives days 1 to 30.
        _endDate = _begDate.AddMonths(1).AddDays(-1)
        dtpBegDate.Value = _begDate
        dtpEndDate.Value = _endDate
        mAllFilter = tKind & ";" & _begDate.ToString("yyyy-MM-dd") & ";" & _endDate.ToString("yyyy-MM-dd")
    End Sub

    Private Sub rbMonth_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            If rbMonth.Checked Then SetMonthFilter("Month", Now.Date)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub rbMonth1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbMonth1.CheckedChanged
        Try
            ' AddMonths clamps to the last valid day, so day 31 of this month still lands inside
            ' the previous month.
            If rbMonth1.Checked Then SetMonthFilter("Month1", Now.Date.AddMonths(-1))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub rbDefine_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDefine.CheckedChanged
        Try
            ' The report titles a "Define" range by dptMonth's month.
            dptMonth.Visible = rbDefine.Checked
            If rbDefine.Checked Then SetMonthFilter("Define", dptMonth.Value)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub DataGridViewNoSort()
        Try
            For column As Integer = 0 To dgvAcctInfo.Columns.Count - 1
                ' Any exception is swallowed, so a failure here leaves the columns as they were.
                dgvAcctInfo.Columns(column).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' Both dates hold today's date until SetMonthFilter first runs.
    ''' </summary>
    Private _begDate As DateTime = Now.Date
    Private _endDate As DateTime = Now.Date
    Public mAllFilter As String = ""  '存储以前设置的区间
    ''' <summary>
    ''' Holds the FID values of the ticked rows, filled on OK.
    ''' </summary>
    Public mCollect As New Collection
End Class
