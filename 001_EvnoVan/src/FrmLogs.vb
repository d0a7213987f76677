' Shows the application's operation log from the S_Log table in a grid, deleting older entries
' each time the form loads. LoadLogInfo queries the full log into Log_dt and binds either that
' table or a table passed in by the caller. The filter dialog is given this form, refresh reloads
' the full log, and export writes dt when it is set, otherwise whatever table the grid is showing.
Imports CommonClass.ModCommon

Public Class FrmLogs
    Public Property Log_dt() As DataTable
    Dim dt As DataTable
    Private Sub FrmSearchBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Cursor = Cursors.WaitCursor
            ' Keeps only IDs within 6000 of the highest; with a max ID of 10000, rows with ID 4000
            ' or lower are deleted before the grid loads.
            ExecuteQuerys("Delete From S_Log Where ID<=(Select Max(ID)-6000 From S_Log)", ConnType.DATA, False)
            LoadLogInfo(Nothing)
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Always re-queries and refreshes Log_dt, even when a caller-supplied table is shown instead.
    ''' </summary>
    Public Sub LoadLogInfo(Optional ByVal daT As DataTable = Nothing)
        Try
            Dim sSql As String
            Dim ds As DataSet
            sSql = "Select Format(FDate,'yyyy-MM-dd HH:mm:ss') as 日期,FUser as 用户名称,FAction as 操作,IIF(FStatus=0,'操作成功','操作失败') as 状态,FComputer as 计算机名称,FSystem as 操作系统 From S_Log Order By FDate Desc"
            ds = SelectRecord(sSql, ConnType.DATA, True)
            ' On a failed query the grid keeps its previous contents.
            If ds Is Nothing Then
                Exit Sub
            End If
            Log_dt = ds.Tables(0)
            If daT Is Nothing Then
                dgvInfo.DataSource = Log_dt
            Else
                dgvInfo.DataSource = daT
            End If
            ' Widths are set by position and assume the six query columns; a shown table with
            ' fewer columns throws here and is reported.
            dgvInfo.Columns(0).Width = 140
            dgvInfo.Columns(1).Width = 110
            dgvInfo.Columns(2).Width = 160
            dgvInfo.Columns(3).Width = 60
            dgvInfo.Columns(4).Width = 120
            dgvInfo.Columns(5).Width = 130
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "95001", "", "")
        End Try
    End Sub
    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub
    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub
    Private Sub tsOutPut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutPut.Click
        Try
            If Log_dt Is Nothing Then Exit Sub
            If Log_dt.Rows.Count = 0 Then Exit Sub
            Cursor = Cursors.WaitCursor
            Dim daT As DataTable
            If dt Is Nothing Then
                daT = dgvInfo.DataSource
            Else
                daT = dt
            End If
            Dim ds As New DataSet_Excel(daT, "")
            ds.Save()
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Cursor = Cursors.Default
            MsgShow(ex, "95002", "引出Excel失败。", "")
        End Try
    End Sub
    Private Sub tsFilter_Click(sender As System.Object, e As System.EventArgs) Handles tsFilter.Click
        ' Any error opening the dialog is ignored, and disposal is still attempted.
        On Error Resume Next
        Dim frm As New FrmLogFilter(Me)
        frm.ShowDialog()
        frm.Dispose()
    End Sub
    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        Cursor = Cursors.WaitCursor
        ' Passing Nothing replaces any previously supplied table with the full log.
        LoadLogInfo(Nothing)
        Cursor = Cursors.Default
    End Sub
End Class
