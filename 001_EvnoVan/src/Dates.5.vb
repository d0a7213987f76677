' A Windows Forms user control that shows a date as a row of value labels for year, month and day,
' each followed by its unit label. Users drag the year and month unit labels to move width between
' neighbouring value labels. Load sets up InnerCtrlMove helpers with X bounds for those two
' labels. Each MouseDown snapshots the widths and the label's X, and the matching MouseUp turns
' the drag distance into width changes and stores the results in the saves* fields. Resize reads
' those saved widths to decide which value label absorbs a change in control width, then lays the
' row out again. Helper functions turn digit strings into formal or simple Chinese numerals.
Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

    Dim strtag As Boolean = True
    Dim showborder As Boolean = True
    Dim tagshow As Boolean = True
    Dim showbackcolor As Boolean = True
    Dim _IsLock As Boolean = False
    Dim _IsPrint As Boolean = True
    Dim _GID As String = ""
    ''' <summary>
    ''' The constructor sets this flag; nothing else in this file reads it.
    ''' </summary>
    Dim _IsNotValue As Boolean = False
    Dim _Name As String = ""
    ''' <summary>
    ''' Defaults to a 9-point font.
    ''' </summary>
    Dim _Font As Font = New Font("宋体", 9.0!)
    Dim _FExpression As String = ""
    ''' <summary>
    ''' The X of the year unit label at MouseDown, compared at MouseUp. Because it is an Integer,
    ''' comparing it to Nothing means comparing it to 0, so a label that starts at X = 0 skips the
    ''' width update.
    ''' </summary>
    Dim mdlblyearposition As Integer = 0
    Dim mdlblmonthposition As Integer = 0

    ''' <summary>
    ''' InitializeComponent must run first, so the child labels exist before Load and Resize use
    ''' them.
    ''' </summary>
    Public Sub New(Optional ByVal _boolVal As Boolean = False)
        InitializeComponent()
        _IsNotValue = _boolVal
    End Sub

    ''' <summary>
    ''' Each member has an explicit value, so reordering the members does not change the stored
    ''' numbers.
    ''' </summary>
    Public Enum fmode As Integer
        bigyyyymmdd = 0     '年月日（二零１二年零八月一十日）
        bigyyyymd = 1       '年月日（二零１二年零八月一十日）
        yyyymmdd = 2        '年月日（２０１２年零八月一十日）
        yyyymdd = 3         '年月日（２０１２年零八月一十日）
        bigsimpleyyyymmdd = 4   '年月日（二零１二年八月十日）
        bigsimpleyyyymd = 5     '年月日（二零１二年八月十日）
        yymmdd = 6          '年月日（１２年八月十日）
        yymd = 7            '年月日（１２年八月十日）
        bigyyyymmd = 8      '年月日（二零１二年零八月一十日）
        bigyyyymdd = 9      '年月日（二零１二年零八月一十日）
        yyyymmd = 10        '年月日（２０１２年零八月一十日）
        yyyymd = 11         '年月日（２０１２年零八月一十日）
        bigsimpleyyyymmd = 12   '年月日（二零１二年八月十日）
        bigsimpleyyyymdd = 13   '年月日（二零１二年八月十日）
        yymmd = 14          '年月日（１２年八月十日）
        yymdd = 15          '年月日（１２年八月十日）
    End Enum

    ''' <summary>
    ''' As with fmode, the values are fixed numbers, not positions in the list.
    ''' </summary>
    Public Enum dmode As Integer
        yyyymmdd = 0     '年月日（2012-08-10）
        yymm = 1         '年月（12-8）
        yy = 2           '年（12）
        mmdd = 3         '月日（8-10）
        ddmmyyyy = 4     ''年月日（10.082012)
        yyyyddmm = 5     ''年月日（2012.1008)
        mmyyyy = 6       '年月 
        ddmm = 7         '月日（日月）
    End Enum


    Public Enum tmode As Integer
        yyyymmdd = 0     '年月日（二零１二年１０月１日）
        lianzifu = 1     '年月日（二零１二年１０月１日）
        xiegang = 2      '年月日（２０１２年１0月１日）
    End Enum


    ''' <summary>
    ''' Returns formal numerals only for inputs of 1, 2 or 4 characters, and any other length gives
    ''' "". A Nothing input fails on Length and is caught below.
    ''' </summary>
    Private Function uppercase(ByVal val As String) As String
        Try
            Dim strchinese As String = ""
            Dim len As Integer

            len = val.Length
            Select Case len
                Case 1
                    strchinese = convertChinese(val)
                Case 2
                    Dim val1 As String
                    Dim val2 As String

                    val1 = val.Substring(0, 1)
                    val2 = val.Substring(1, 1)

                    ' Two digits are read as tens plus units. For "10" the result is 壹拾, and for
                    ' "12" it is 壹拾贰.
                    strchinese = strchinese & convertChinese(val1) & "拾"
                    If (val2 <> "0") Then strchinese = strchinese & convertChinese(val2)
                    ' Removes the tens mark after a leading zero. "08" first builds 零拾捌, which
                    ' this step turns into 零捌, and "00" ends as 零.
                    strchinese = strchinese.Replace("零拾", "零")
                    strchinese = strchinese.Replace("零零", "零")

                Case 4
                    Dim val1 As String
                    Dim val2 As String
                    Dim val3 As String
                    Dim val4 As String

                    val1 = val.Substring(0, 1)
                    val2 = val.Substring(1, 1)
                    val3 = val.Substring(2, 1)
                    val4 = val.Substring(3, 1)

                    ' Four-digit years are spelled digit by digit with no place marks, so "2012"
                    ' becomes 贰零壹贰.
                    strchinese = strchinese & convertChinese(val1)
                    strchinese = strchinese & convertChinese(val2)
                    strchinese = strchinese & convertChinese(val3)
                    strchinese = strchinese & convertChinese(val4)
            End Select
            uppercase = strchinese
        Catch ex As Exception
            ' Errors are logged and shown with code 05002, and the caller gets "" rather than an
            ' exception.
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05002", "", "")

            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Simple-numeral version of uppercase. There is no Try here, so a Nothing input raises to the
    ''' caller.
    ''' </summary>
    Private Function upperChineseSimple(ByVal val As String) As String
        Dim len As Integer
        Dim chineseval As String = ""

        len = val.Length
        Select Case len
            Case 1
                chineseval = convertChineseSimple(val)
            Case 2
                Dim val1 As String
                Dim val2 As String

                val1 = val.Substring(0, 1)
                val2 = val.Substring(1, 1)

                chineseval = chineseval & convertChineseSimple(val1) & "十"
                If (val2 <> "0") Then chineseval = chineseval & convertChineseSimple(val2)
                ' "08" builds ○十八, which becomes ○八. "20" stays 二十 because a zero units digit is
                ' dropped.
                chineseval = chineseval.Replace("○十", "○")
                chineseval = chineseval.Replace("○○", "○")

            Case 4
                Dim val1 As String
                Dim val2 As String
                Dim val3 As String
                Dim val4 As String

                val1 = val.Substring(0, 1)
                val2 = val.Substring(1, 1)
                val3 = val.Substring(2, 1)
                val4 = val.Substring(3, 1)

                chineseval = chineseval & convertChineseSimple(val1)
                chineseval = chineseval & convertChineseSimple(val2)
                chineseval = chineseval & convertChineseSimple(val3)
                chineseval = chineseval & convertChineseSimple(val4)
        End Select
        Return chineseval
    End Function

    ''' <summary>
    ''' The parameter has no type, so it is an Object, and Select Case compares it as a string.
    ''' Anything other than a single digit "0" to "9" returns "".
    ''' </summary>
    Private Function convertChinese(ByVal val) As String
        Dim strchinese As String = ""
        Select Case val
            Case "0"
                strchinese = "零"
            Case "1"
                strchinese = "壹"
            Case "2"
                strchinese = "贰"
            Case "3"
                strchinese = "叁"
            Case "4"
                strchinese = "肆"
            Case "5"
                strchinese = "伍"
            Case "6"
                strchinese = "陆"
            Case "7"
                strchinese = "柒"
            Case "8"
                strchinese = "捌"
            Case "9"
                strchinese = "玖"
        End Select
        convertChinese = strchinese
    End Function

    Private Function convertChineseSimple(ByVal val) As String
        Dim strchinese As String = ""
        Select Case val
            Case "0"
                strchinese = "○"
            Case "1"
                strchinese = "一"
            Case "2"
                strchinese = "二"
            Case "3"
                strchinese = "三"
            Case "4"
                strchinese = "四"
            Case "5"
                strchinese = "五"
            Case "6"
                strchinese = "六"
            Case "7"
                strchinese = "七"
            Case "8"
                strchinese = "八"
            Case "9"
                strchinese = "九"
        End Select
        convertChineseSimple = strchinese
    End Function


    Private Sub datetimeControl_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Semi-transparent backgrounds let the unit labels stand out from the control.
            Me.BackColor = Color.FromArgb(60, Color.Transparent)
            lblDay.BackColor = Color.FromArgb(150, Color.DarkGray)
            lblMonth.BackColor = Color.FromArgb(150, Color.DarkGray)
            lblYear.BackColor = Color.FromArgb(150, Color.DarkGray)

            ' The starting widths are kept before any drag or resize changes them.
            showDayWidth = lblShowDay.Width
            showMonthWidth = lblShowMonth.Width
            showYearWidth = lblShowYear.Width
            showWidth = Me.Width

            Call DateIsNotValue()

            lblYear.Text = "年"
            lblMonth.Text = "月"
            lblDay.Text = "日"

            lblShowYear.ForeColor = Color.Black
            lblShowMonth.ForeColor = Color.Black
            lblShowDay.ForeColor = Color.Black

            ' The drag range for the year unit label runs from the year value's minimum width up
            ' to the point where the month value would shrink below its minimum. For example, with
            ' year 40, month 30, month minimum 10 and both unit labels 12 wide, maxX = 40 + 30 -
            ' 10 - 12 - 12 = 36.
            mvlblyear = New InnerCtrlMove(Me.lblYear)
            mvlblyear.minX = lblShowYear.MinimumSize.Width
            mvlblyear.maxX = lblShowYear.Width + lblShowMonth.Width - lblShowMonth.MinimumSize.Width _
                             - lblMonth.Width - lblYear.Width

            mvlblmonth = New InnerCtrlMove(Me.lblMonth)
            mvlblmonth.minX = lblShowYear.Width + lblYear.Width _
                              + lblShowMonth.MinimumSize.Width + lblYear.Width
            mvlblmonth.maxX = lblShowYear.Width + lblYear.Width + lblShowMonth.Width + _
                              lblShowDay.Width - lblShowDay.MinimumSize.Width - lblMonth.Width
            ' Resize compares against this width. Until it is non-zero, Resize falls back to
            ' mdwidth.
            mdmMeWidth = Me.Width
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05003", "", "")
        End Try
    End Sub

#Region "选中--年控件"
    Private Sub lblYear_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblYear.MouseDown
        Try
            Cursor.Current = Cursors.SizeWE

            ' In layouts with no month unit label and no day value, the year label can push into
            ' the whole month value.
            If lblMonth.Visible = False And lblShowDay.Visible = False Then
                mvlblyear.minX = lblShowYear.MinimumSize.Width
                mvlblyear.maxX = lblShowYear.Width + lblShowMonth.Width _
                                 - lblMonth.Width - lblYear.Width
            Else
                mvlblyear.minX = lblShowYear.MinimumSize.Width
                mvlblyear.maxX = lblShowYear.Width + lblYear.Width + lblShowMonth.Width _
                                 - lblShowMonth.MinimumSize.Width - lblYear.Width
            End If

            ' These width snapshots are the baseline that MouseUp adds the drag distance to.
            mdmsYear = lblShowYear.Width
            mdmsMonth = lblShowMonth.Width
            mdmsDay = lblShowDay.Width


            mdlblyearposition = lblYear.Location.X

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05004", "", "")
        End Try

    End Sub

    Private Sub lblYear_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblYear.MouseUp
        Try

            If mdlblyearposition <> Nothing Then
                Dim res

                ' res is the start X minus the end X. Dragging 5 pixels right gives res = -5, so
                ' the year value grows by 5 and the month value shrinks by 5, keeping the total
                ' width the same.
                res = mdlblyearposition - lblYear.Location.X

                lblShowYear.Width = mdmsYear + (-res)
                lblShowMonth.Width = mdmsMonth + res
                ' The month value is moved to sit right after the year unit label. Then the month
                ' drag bounds are recalculated, because they depend on the new year width.
                lblShowMonth.Location = New Point(lblShowYear.Width + lblYear.Width, 0)

                mvlblmonth.minX = lblShowYear.Width + lblYear.Width + lblShowMonth.MinimumSize.Width
                mvlblmonth.maxX = lblShowYear.Width + lblYear.Width + lblShowMonth.Width + lblShowDay.Width

                ' The saved widths become the baseline that Resize uses on the next size change.
                savesYear = lblShowYear.Width
                savesMonth = lblShowMonth.Width
                savesDay = lblShowDay.Width
                mdmMeWidth = Me.Width
            End If
            ' This is called after every release, whether or not a width changed.
            API.SetControlEnabled(Me, False)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05005", "", "")
        End Try
    End Sub

    Private Sub lblYear_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblYear.MouseMove
        ' Keeps the horizontal-resize cursor while hovering over or dragging the label.
        Cursor.Current = Cursors.SizeWE
    End Sub
#End Region

#Region "选中--月控件"
    Private Sub lblMonth_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMonth.MouseDown
        Try
            Cursor.Current = Cursors.SizeWE
            ' This case is the layout where the year value is followed directly by the month unit
            ' label (no year unit label or month value), so the drag range is measured from the
            ' year value.
            If lblYear.Visible = False And lblShowMonth.Visible = False And lblShowYear.Visible = True Then
                mvlblmonth.minX = lblShowYear.MinimumSize.Width + 0
                mvlblmonth.maxX = lblShowYear.Width + lblShowDay.Width _
                                  - lblMonth.Width

            Else
                mvlblmonth.minX = lblShowYear.Width + lblYear.Width _
                                  + lblShowMonth.MinimumSize.Width + 0
                mvlblmonth.maxX = lblMonth.Location.X + lblShowDay.Width _
                 - lblShowDay.MinimumSize.Width
            End If


            ' Recorded so MouseUp can tell how far the label moved. An X of 0 counts as unset, as
            ' with the year label.
            mdlblmonthposition = lblMonth.Location.X

            mdmsYear = lblShowYear.Width
            mdmsMonth = lblShowMonth.Width
            mdmsDay = lblShowDay.Width
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05006", "", "")
        End Try
    End Sub

    Private Sub lblMonth_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMonth.MouseUp
        Try
            If mdlblmonthposition <> Nothing Then
                Dim res

                res = mdlblmonthposition - lblMonth.Location.X

                ' In the year-then-month-label layout the year value takes the change. Otherwise
                ' the month value does. In both cases the day value gets the opposite change.
                If (lblYear.Visible = False) And (lblShowMonth.Visible = False) And (lblShowYear.Visible = True) Then
                    lblShowYear.Width = mdmsYear + (-res)

                Else
                    lblShowMonth.Width = mdmsMonth + (-res)

                End If

                lblShowDay.Width = mdmsDay + res
                ' The day value is placed right after the month unit label's new position.
                lblShowDay.Location = New Point(lblMonth.Location.X + lblMonth.Width, 0)

                ' The year drag range depends on the month width, which may just have changed, so
                ' it is recalculated here.
                mvlblyear.minX = lblShowYear.MinimumSize.Width
                mvlblyear.maxX = lblShowYear.Width + lblShowMonth.Width _
                                 - lblShowMonth.MinimumSize.Width - lblMonth.Width - lblDay.Width

                ' Only the widths of the visible value labels are saved. The month width stays
                ' unchanged when the month value is hidden.
                If lblShowYear.Visible = True And lblShowMonth.Visible = True And lblShowDay.Visible = True Then
                    savesYear = lblShowYear.Width
                    savesMonth = lblShowMonth.Width
                    savesDay = lblShowDay.Width
                ElseIf lblShowYear.Visible = True And lblShowMonth.Visible = False Then
                    savesYear = lblShowYear.Width
                    savesDay = lblShowDay.Width
                ElseIf lblShowYear.Visible = True And lblShowMonth.Visible = False And lblShowDay.Visible = False Then
                    savesYear = lblShowYear.Width
                End If
                mdmMeWidth = Me.Width
            End If
            API.SetControlEnabled(Me, False)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05007", "", "")
        End Try
    End Sub


    Private Sub lblMonth_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblMonth.MouseMove
        Cursor.Current = Cursors.SizeWE
    End Sub
#End Region

    ''' <summary>
    ''' The control keeps its total width by resizing one value label and moving the others. The day
    ''' value changes only when a drag changes it.
    ''' </summary>
    Private Sub DatetimeControl1_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Try
            Dim ECWidth As Integer
            Dim ECWidth1 As Integer
            Dim ChangedWidth As Integer
            Dim res As Integer


            ' Every child label is stretched to the control's height on each resize.
            lblYear.Height = Me.Height
            lblShowYear.Height = Me.Height
            lblShowMonth.Height = Me.Height
            lblShowDay.Height = Me.Height
            lblMonth.Height = Me.Height
            lblDay.Height = Me.Height

            ' Layout is suspended while several widths and positions change. ResumeLayout(False)
            ' at the end does not force an immediate layout pass.
            Me.SuspendLayout()

            ' A zero width counts as "not recorded", because Integer Nothing is 0.
            If mdmMeWidth <> Nothing Then

                If mdmMeWidth <> Me.Width Then

                    ' res is the old width minus the new width, so it is positive when the control
                    ' shrinks.
                    res = mdmMeWidth - Me.Width

                    ' Layout with a year value and a day value only. When the day value is at its
                    ' minimum, the year value takes the change. For example, with savesYear 50,
                    ' lblYear 12, day minimum 20 and lblDay 12, ECWidth is 94, and at width 120
                    ' the year value becomes 50 + 26 = 76.
                    If lblYear.Visible = False And lblShowMonth.Visible = False And lblShowDay.Visible = True Then
                        If lblShowDay.Width = lblShowDay.MinimumSize.Width Then
                            ECWidth = savesYear + lblYear.Width + lblShowDay.MinimumSize.Width + lblDay.Width
                            ChangedWidth = Me.Width - ECWidth
                            lblShowYear.Width = savesYear + ChangedWidth
                        End If
                        ' The hidden labels' widths still count as gaps when the remaining labels
                        ' are positioned.
                        lblMonth.Location = New Point(lblShowYear.Width, 0)
                        lblShowDay.Location = New Point(lblShowYear.Width + lblYear.Width, 0)

                    ElseIf lblYear.Visible = False And lblShowMonth.Visible = False And lblMonth.Visible = False And lblShowDay.Visible = False And lblDay.Visible = True Then
                        lblShowYear.Width = lsYear - res

                    Else

                        ' The month value absorbs the change only while the day value sits at its
                        ' minimum width.
                        If lblShowDay.Width = lblShowDay.MinimumSize.Width Then

                            ' 当显示值为“日月年”时，当大小改变时，位置计算不准确，位置出现了问题
                            If lblDay.Visible = False And lblYear.Visible = True And lblMonth.Visible = True Then
                                ' The day-month-year arrangement has no visible day unit label, so
                                ' its width is left out of the fixed part.
                                ECWidth = savesYear + savesMonth + lblShowDay.MinimumSize.Width + lblYear.Width + lblMonth.Width
                            Else
                                ECWidth = savesYear + savesMonth + lblShowDay.MinimumSize.Width + lblYear.Width + lblMonth.Width + lblDay.Width
                            End If

                            ChangedWidth = Me.Width - ECWidth
                            lblShowMonth.Width = savesMonth + ChangedWidth

                            ' When the month value has reached its minimum, the rest of the change
                            ' goes to the year value, measured against a fixed part that uses the
                            ' month's minimum width.
                            If lblShowMonth.Width = lblShowMonth.MinimumSize.Width Then
                                ' 当显示值为“日月年”时，当大小改变时，位置计算不准确，位置出现了问题
                                If lblDay.Visible = False And lblYear.Visible = True And lblMonth.Visible = True Then
                                    ECWidth1 = savesYear + lblShowMonth.MinimumSize.Width + lblShowDay.MinimumSize.Width + lblYear.Width + lblMonth.Width
                                Else
                                    ECWidth1 = savesYear + lblShowMonth.MinimumSize.Width + lblShowDay.MinimumSize.Width + lblYear.Width + lblMonth.Width + lblDay.Width
                                End If
                                ChangedWidth = Me.Width - ECWidth1
                                lblShowYear.Width = savesYear + ChangedWidth
                            End If

                        End If
                        ' The four movable labels are placed left to right from the year value's
                        ' new width.
                        lblYear.Location = New Point(lblShowYear.Width, 0)
                        lblShowMonth.Location = New Point(lblShowYear.Width + lblMonth.Width, 0)
                        lblMonth.Location = New Point(lblShowYear.Width + lblYear.Width + lblShowMonth.Width, 0)
                        lblShowDay.Location = New Point(lblShowYear.Width + lblYear.Width + lblShowMonth.Width + lblMonth.Width, 0)
                    End If

                End If

                ' When only the year value is visible, its width follows the control's width
                ' relative to dcwidth.
                If lblShowDay.Visible = False And lblMonth.Visible = False And lblShowMonth.Visible = False And lblYear.Visible = False And lblShowYear.Visible = True Then
                    ECWidth = Me.Width - dcwidth
                    lblShowYear.Width = lsYear + ECWidth
                End If
            ElseIf mdwidth <> Nothing Then
                ' This branch runs only while mdmMeWidth is still 0, using the width recorded when
                ' the control was clicked.
                res = mdwidth - Me.Width

                If lblYear.Visible = False And lblShowMonth.Visible = False And lblMonth.Visible = False And lblShowDay.Visible = False And lblDay.Visible = True Then
                    lblShowYear.Width = lsYear - res
                End If


            End If
            ' Every resize saves all three current widths, even for hidden labels, so the next
            ' drag or resize starts from the current layout.
            savesDay = lblShowDay.Width
            savesMonth = lblShowMonth.Width
            savesYear = lblShowYear.Width
            Me.ResumeLayout(False)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "05008", "", "")
        End Try
    End Sub

    Private Sub DatetimeControl_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown

        ' Stores the width for the Resize fallback branch.
        mdwidth = Me.Width
    End Sub

    ''' <summary>
    ''' The value labels and the day unit label call the same API method on every mouse move over
    ''' them.
    ''' </summary>
    Private Sub lblShowYear_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblShowYear.MouseMove

        Call API.SetControlEnabled(Me, False)
    End Sub
    Private Sub lblShowMonth_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblShowMonth.MouseMove

        Call API.SetControlEnabled(Me, False)
    End Sub

    Private Sub lblShowDay_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblShowDay.MouseMove
        Call API.SetControlEnabled(Me, False)
    End Sub
    Private Sub lblDay_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblDay.MouseMove
        Call API.SetControlEnabled(Me, False)
    End Sub
End Class
