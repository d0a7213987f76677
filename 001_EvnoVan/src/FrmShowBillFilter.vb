' A dialog that builds a DataView row filter over the bill table handed to its constructor and
' pushes it to the owning bill form. The filter is built from a date-range choice on column 5, a
' state choice on column 4, and text boxes for column 3 (exact match) and columns 1 and 2
' (substring match). Clicking OK runs getFilter on the stored table and then closes the dialog.
' Success or failure is written through Fun.Save_Logs.
Imports CommonClass

Public Class FrmShowBillFilter
    Private ds As DataSet
    Private dt As DataTable
    Private dv As DataView
    Private dk As DataTable

    ''' <summary>
    ''' Owning bill form that receives the finished filter; while it is Nothing, the filter is built
    ''' but never applied.
    ''' </summary>
    Private _showBillDemand As FrmShowBillDemand
    Public Property ShowBillDemand() As FrmShowBillDemand
        Get
            Return _showBillDemand
        End Get
        Set(ByVal Value As FrmShowBillDemand)
            _showBillDemand = Value
        End Set
    End Property


    ''' <summary>
    ''' Table passed to the constructor; it stays Nothing when the constructor got Nothing.
    ''' </summary>
    Private _showdt As DataTable

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The date pickers are enabled only while the custom range is selected, so their values feed
    ''' the filter only in that case.
    ''' </summary>
    Private Sub rbnCustom_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbnCustom.CheckedChanged
        If rbnCustom.Checked Then
            DateFrom.Enabled = True
            DateTo.Enabled = True
        Else
            DateFrom.Enabled = False
            DateTo.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The parameter dt hides the field of the same name. Every clause refers to columns by index,
    ''' so the table's column order must match.
    ''' </summary>
    Private Sub getFilter(ByVal dt As DataTable)
        Try
            Dim dt_beg As Date
            Dim dt_end As Date

            dv = dt.DefaultView
            ' Resetting to " 1=1 " gives later "and ..." clauses a base to append to when the All
            ' date range is chosen. dv is this same DefaultView, so the reset also replaces any
            ' earlier filter on it.
            dt.DefaultView.RowFilter = " 1=1 "
            If Me.rbnAll.Checked = True Then
            ElseIf rbnYear.Checked = True Then
                ' Matches rows whose date column, converted to a string, starts with the current
                ' four-digit year.
                dv.RowFilter = "Substring(Convert(" & dt.Columns.Item(5).ColumnName & ",'System.String'),1,4)='" & Date.Now.Year.ToString & "' "
            ElseIf rbnMonth.Checked = True Then
                ' Compares the first seven characters of the string form with the current
                ' "yyyy-MM".
                dv.RowFilter = "Substring(Convert(" & dt.Columns.Item(5).ColumnName & ",'System.String'),1,7)='" & Date.Now.ToString("yyyy-MM-dd").Substring(0, 7) & "'"
            ElseIf rbnWeek.Checked = True Then

                ' Picks the Monday of the current week and the Monday after it. For a Wednesday,
                ' start is today minus 2 and end is today plus 5.
                Select Case (Date.Now.DayOfWeek)
                    Case DayOfWeek.Monday
                        dt_beg = Date.Now.Date
                        dt_end = Date.Now.AddDays(7).Date
                    Case DayOfWeek.Tuesday
                        dt_beg = Date.Now.AddDays(-1).Date
                        dt_end = Date.Now.AddDays(6).Date
                    Case DayOfWeek.Wednesday
                        dt_beg = Date.Now.AddDays(-2).Date
                        dt_end = Date.Now.AddDays(5).Date
                    Case DayOfWeek.Thursday
                        dt_beg = Date.Now.AddDays(-3).Date
                        dt_end = Date.Now.AddDays(4).Date
                    Case DayOfWeek.Friday
                        dt_beg = Date.Now.AddDays(-4).Date
                        dt_end = Date.Now.AddDays(3).Date
                    Case DayOfWeek.Saturday
                        dt_beg = Date.Now.AddDays(-5).Date
                        dt_end = Date.Now.AddDays(2).Date
                    Case DayOfWeek.Sunday
                        dt_beg = Date.Now.AddDays(-6).Date
                        dt_end = Date.Now.AddDays(1).Date
                End Select

                ' Both bounds are inclusive, so rows dated on the following Monday also pass.
                dv.RowFilter = "" & dt.Columns.Item(5).ColumnName & " >='" & dt_beg.ToString("yyyy-MM-dd") & "' and " & dt.Columns.Item(5).ColumnName & "<='" & dt_end.ToString("yyyy-MM-dd") & "'"

            ElseIf rbnDay.Checked = True Then
                ' A row passes only when its whole string form equals today's "yyyy-MM-dd".
                dv.RowFilter = "Convert(" & dt.Columns.Item(5).ColumnName & ",'System.String')='" & Date.Now.ToString("yyyy-MM-dd") & "'"
            ElseIf rbnCustom.Checked = True Then
                dv.RowFilter = "" & dt.Columns.Item(5).ColumnName & " >='" & DateFrom.Value.ToString("yyyy-MM-dd") & "' and " & dt.Columns.Item(5).ColumnName & "<='" & DateTo.Value.ToString("yyyy-MM-dd") & "' "
            End If

            If Me.rbnAllState.Checked = True Then
            ElseIf Me.rbnNewBill.Checked = True Then
                dv.RowFilter &= "and " & dt.Columns.Item(4).ColumnName & "='已开单'"
            ElseIf Me.rbnPrint.Checked = True Then
                dv.RowFilter &= "and " & dt.Columns.Item(4).ColumnName & "='已打印'"
            ElseIf Me.rbnCancel.Checked = True Then
                dv.RowFilter &= "and " & dt.Columns.Item(4).ColumnName & "='已作废'"
            End If

            If Me.txtBillNum.Text.Trim <> "" Then
                ' The bill number must match exactly, after the text passes through CheckSQL.
                dv.RowFilter &= "and " & dt.Columns.Item(3).ColumnName & "='" + CheckSQL(Me.txtBillNum.Text.Trim) + "'"
            End If

            If Me.txtCreateBill.Text.Trim <> "" Then
                ' The escaped text is wrapped in % wildcards, so any row containing it matches.
                dv.RowFilter &= " and " + dt.Columns.Item(1).ColumnName + " Like '%" + EscapeLikeValue(Me.txtCreateBill.Text.Trim) + "%'"
            End If

            If Me.txtBuildBill.Text.Trim <> "" Then
                dv.RowFilter &= " and " + dt.Columns.Item(2).ColumnName + " Like '%" + EscapeLikeValue(Me.txtBuildBill.Text.Trim) + "%'"
            End If

            ' Without an owning form the method exits here, so no success log is written.
            If Me.ShowBillDemand Is Nothing Then Exit Sub
            With Me.ShowBillDemand
                .BillFilter = dv.RowFilter
                .loadInfo(True)
                ' showCount receives a copy of only the rows the view currently lets through.
                .showCount(dv.ToTable)
                If Fun.MainUI IsNot Nothing Then
                    Fun.MainUI.ShowBillCount(.Billdt.Rows.Count)
                End If
            End With

            Fun.Save_Logs(Fun.LogMsgType.FilterNote, Fun.eStatusType.Success)

        Catch ex As Exception
            ' The exception is not rethrown, so btnOK_Click still closes the dialog after a
            ' failure.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "100001", "", "")
            Fun.Save_Logs(Fun.LogMsgType.FilterNote, Fun.eStatusType.Failure)
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            getFilter(_showdt)
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Sub New(ByVal _dst As DataTable)

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        If _dst IsNot Nothing Then
            ' A null table is not stored. getFilter then fails on DefaultView, and that failure is
            ' handled by its own Catch.
            _showdt = _dst
        End If
    End Sub
End Class
