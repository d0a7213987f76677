' Lets the user narrow the log table of an owning FrmLogs window by date range, user name and
' status. The constructor stores that owner, and on load the user list is filled from S_Users
' after a placeholder entry at index 0. Clicking OK checks the dates, then ValueFilter builds a
' RowFilter on the owner's Log_dt default view and passes the filtered copy back through
' LoadLogInfo. Two month calendars fill the date boxes, and whenever one is hidden the form
' returns to the size it had at load.
Option Explicit On
Imports CommonClass

Public Class FrmLogFilter
    ''' <summary>
    ''' Size captured at load, which the calendar VisibleChanged handlers put back when a calendar
    ''' hides.
    ''' </summary>
    Private BaseSize As Size
    ''' <summary>
    ''' Owner whose Log_dt is filtered and whose LoadLogInfo receives the result; ValueFilter does
    ''' nothing while this is Nothing.
    ''' </summary>
    Private _frmLog As FrmLogs
    Public Sub New(ByVal _Log As FrmLogs)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        _frmLog = _Log
    End Sub

    Private Sub FrmLogFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BaseSize = Me.Size
        Try
            Me.txtBegin.Enabled = True
            Me.txtEnd.Enabled = True
            Me.cbxUser.Items.Clear()
            ' Index 0 means no user chosen, and ValueFilter adds no user condition while it is
            ' selected.
            Me.cbxUser.Items.Add("-----未选择-----")
            Me.cbxUser.SelectedIndex = 0
            Me.cbxStatus.SelectedIndex = 0
            Me.cbxStatus.SelectedIndex = 0

            Dim tmpDs As DataSet = ModCommon.SelectRecord("select * from S_Users", ModCommon.ConnType.DATA, True)
            ' With no dataset the list keeps only the placeholder entry.
            If tmpDs Is Nothing Then Exit Sub
            Dim tmptable As DataTable = tmpDs.Tables(0)
            If tmptable.Rows.Count > 0 Then
                For i As Integer = 0 To tmptable.Rows.Count - 1
                    Me.cbxUser.Items.Add(Fun.Nes(tmptable.Rows(i).Item("UserName")))
                Next
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "96001", "", "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim begindate As String = Me.txtBegin.Text.Trim
            Dim enddate As String = Me.txtEnd.Text.Trim
            ' An empty box is allowed and means no bound on that side; only non-empty text must
            ' parse as a date.
            If begindate <> "" AndAlso IsDate(begindate) = False Then
                MessageBox.Show("请输入正确的日期！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtBegin.Focus()
                Exit Sub
            End If
            If enddate <> "" AndAlso IsDate(enddate) = False Then
                MessageBox.Show("请输入正确的日期！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtEnd.Focus()
                Exit Sub
            End If

            If begindate <> "" And enddate <> "" Then
                If CDate(begindate) > CDate(enddate) Then
                    MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            Me.ValueFilter()
            ' ValueFilter sets Cancel when it fails, so OK is set only when the filter was
            ' applied.
            If Me.DialogResult <> DialogResult.Cancel Then Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "96002", "", "")
            Me.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Private Sub ValueFilter()
        Try
            ' sqlText is the joiner: empty before the first condition and " and " after it, so a
            ' begin date plus a user gives Col0 >= '<begin> 00:00:00' and Col1 = '<name>' with no
            ' leading and.
            Dim sqlText As String = ""
            If Me._frmLog Is Nothing Then Exit Sub
            Dim dt As DataTable = _frmLog.Log_dt
            Dim dv As DataView = dt.DefaultView
            ' Clearing first makes each call start from the full table instead of narrowing the
            ' previous filter on the shared default view.
            dv.RowFilter = String.Empty

            If Me.txtBegin.Text <> "" Then
                ' Column positions are fixed here: 0 is compared with the dates, 1 with the user
                ' name and 3 with the status.
                dv.RowFilter = dv.RowFilter & sqlText & dt.Columns(0).ColumnName & " >= '" & Me.txtBegin.Text & " 00:00:00'"
                If sqlText = "" Then sqlText = " and "
            End If
            If Me.txtEnd.Text <> "" Then
                dv.RowFilter = dv.RowFilter & sqlText & dt.Columns(0).ColumnName & " <= '" & Me.txtEnd.Text & " 24:59:59'"
                If sqlText = "" Then sqlText = " and "
            End If
            If Me.cbxUser.SelectedIndex <> 0 AndAlso Me.cbxUser.Text <> "" Then
                ' Single quotes in the name are doubled so the RowFilter string literal stays
                ' closed.
                dv.RowFilter = dv.RowFilter & sqlText & dt.Columns(1).ColumnName & " = '" & Replace(Me.cbxUser.Text, "'", "''") & "'"
                If sqlText = "" Then sqlText = " and "
            End If
            If Me.cbxStatus.SelectedIndex <> 0 Then
                dv.RowFilter = dv.RowFilter & sqlText & dt.Columns(3).ColumnName & " = '" & Me.cbxStatus.Text & "'"
                If sqlText = "" Then sqlText = " and "
            End If
            ' ToTable copies only the rows that pass the filter, and the owner reloads its display
            ' from that copy.
            _frmLog.LoadLogInfo(dv.ToTable)
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "96003", "", "")
            Me.DialogResult = DialogResult.Cancel
        End Try
    End Sub

    Private Sub btnBegin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnBegin.Click
        ' Errors in the calendar handlers are skipped instead of being logged or shown.
        On Error Resume Next
        Me.mcdBeginDate.Visible = True
        ' Only one calendar is visible at a time.
        Me.mcdEndDate.Visible = False
    End Sub

    Private Sub mcdDate_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mcdBeginDate.DateSelected
        On Error Resume Next
        ' The yyyy-MM-dd text is what btnOK_Click parses and what ValueFilter appends a time of
        ' day to.
        Me.txtBegin.Text = Format(Me.mcdBeginDate.SelectionStart, "yyyy-MM-dd")
        Me.mcdBeginDate.Visible = False
    End Sub

    Private Sub btnEnd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnd.Click
        On Error Resume Next
        Me.mcdBeginDate.Visible = False
        Me.mcdEndDate.Visible = True
    End Sub

    Private Sub mcdEndDate_DateSelected(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DateRangeEventArgs) Handles mcdEndDate.DateSelected
        On Error Resume Next
        Me.txtEnd.Text = Format(Me.mcdEndDate.SelectionStart, "yyyy-MM-dd")
        Me.mcdEndDate.Visible = False
    End Sub

    ''' <summary>
    ''' Clicking the form itself or focusing either date box hides both calendars.
    ''' </summary>
    Private Sub txtNumber_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click, txtBegin.GotFocus, txtEnd.GotFocus
        Me.mcdBeginDate.Visible = False
        Me.mcdEndDate.Visible = False
    End Sub

    Private Sub mcdBeginDate_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcdBeginDate.VisibleChanged
        On Error Resume Next
        If Me.mcdBeginDate.Visible = False Then
            ' Hiding the calendar brings the form back to the size it had at load.
            Me.Size = Me.BaseSize
        End If
    End Sub

    Private Sub mcdEndDate_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mcdEndDate.VisibleChanged
        On Error Resume Next
        If Me.mcdEndDate.Visible = False Then
            Me.Size = Me.BaseSize
        End If
    End Sub
End Class
