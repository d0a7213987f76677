' Rearranges a date display made of three value labels (lblShowYear, lblShowMonth, lblShowDay) and
' three tag labels (lblYear, lblMonth, lblDay) to match a layout code passed to datechoose. The
' method records the control width and makes all six labels visible. Each Case then hides the
' labels its layout does not use, sets the tag text from tagsign and showtag, and calls
' firstinitialize. It then fills the value labels from fyear, fmonth and fday in the format named
' by dateformatsign. Value labels are reused by position, so in several layouts lblShowYear holds
' a month or a day rather than a year.
Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

#Region "事件定义"
    ''' <summary>
    ''' Layout codes 0 to 7 select year-month-day, year-month, year, month-day, day-month-year,
    ''' year-day-month, month-year and day-month, and datesign stores the chosen order as text. Any
    ''' other val matches no Case, so only the width capture and the visibility reset take effect.
    ''' The method only reads tagsign, showtag, dateformatsign, fyear, fmonth and fday, so they need
    ''' their values before the call.
    ''' </summary>
    Private Sub datechoose(ByVal val As Object)
        ' thisWidth is stored on every call, before any label's visibility changes.
        Me.thisWidth = Me.Width
        '显示
        Me.lblYear.Visible = True
        ' All six labels are made visible first so that labels hidden by an earlier call with a
        ' different layout come back. Each Case then hides only what its own layout leaves out, so
        ' the hide statements below are the complete list of hidden labels for that layout.
        Me.lblMonth.Visible = True
        Me.lblDay.Visible = True
        Me.lblShowYear.Visible = True
        Me.lblShowMonth.Visible = True
        Me.lblShowDay.Visible = True

        '= 年/月 
        '= 月/日
        '= 年 
        '= 日/年/月
        '= 年/日/月
        '= 月/年
        '= 日/月
        Select Case val
            '= 年/月/日

            Case 0
                ' Year-month-day uses all three value labels in natural order: the year goes to
                ' lblShowYear, the month to lblShowMonth and the day to lblShowDay.
                datesign = "年_月_日"

                ' tagsign picks the tag style: lable1 writes unit characters into the tag labels,
                ' and lable2 and lable3 write '-' or '\' separators. With showtag False, the
                ' labels that would have been filled are hidden instead. A tagsign matching none
                ' of the three leaves the tag labels as the reset made them and skips
                ' firstinitialize, but the value formatting below still runs.
                If tagsign = "lable1" Then
                    If showtag Then
                        '初始化值
                        Me.lblYear.Text = "年"
                        ' In this layout, each tag label gets the unit of the value held by the
                        ' show label with the same name.
                        Me.lblMonth.Text = "月"
                        Me.lblDay.Text = "日"
                    Else
                        '初始化值
                        Me.lblYear.Visible = False
                        Me.lblMonth.Visible = False
                        Me.lblDay.Visible = False
                    End If
                    Me.firstinitialize("yyyymmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    If showtag Then
                        '初始化值
                        Me.lblYear.Text = "-"
                        Me.lblMonth.Text = "-"
                    Else
                        '初始化值
                        Me.lblYear.Visible = False
                        Me.lblMonth.Visible = False

                    End If
                    ' Three values need only two separators, so lblDay is hidden in both separator
                    ' styles whatever showtag is.
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblYear.Text = "\"
                        Me.lblMonth.Text = "\"
                    Else
                        '初始化值
                        Me.lblYear.Visible = False
                        Me.lblMonth.Visible = False

                    End If
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label3")
                End If

                ' dateformatsign decides how each number becomes text. The big formats pass
                ' numbers through uppercase, the bigsimple formats through upperChineseSimple, and
                ' the plain formats use the number itself with an optional '0' in front. Roughly,
                ' mm and dd in a name mean a marked or padded part and m and d a bare one, but the
                ' exact rules differ per branch as noted. A string not listed leaves all value
                ' labels with their previous text.
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The 零 character is prefixed when the month is 10 or less. For example,
                        ' month 3 becomes 零 followed by uppercase(3), and 10 also gets the prefix,
                        ' while 11 and 12 are shown exactly as uppercase returns them.
                        Me.lblShowMonth.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = uppercase(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' For the day, the prefix covers 1 through 10 and also exactly 20 and 30.
                        ' Day 15 gets no prefix, but day 20 and day 30 do.
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    Else
                        Me.lblShowDay.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' bigyyyymmd pads the month exactly as bigyyyymmdd does.
                        Me.lblShowMonth.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = uppercase(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' Every day branch here assigns uppercase(fday) with no prefix, so in this
                        ' format the day is never marked, whatever its value.
                        Me.lblShowDay.Text = uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = uppercase(fday)
                    Else
                        Me.lblShowDay.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "bigyyyymd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    Me.lblShowMonth.Text = uppercase(fmonth)
                    '初始化值Day
                    Me.lblShowDay.Text = uppercase(fday)

                ElseIf dateformatsign = "bigyyyymdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    Me.lblShowMonth.Text = uppercase(fmonth)

                    '初始化值Day
                    If fday <= 10 Then
                        ' bigyyyymdd leaves the month bare and applies the day prefix rule of
                        ' bigyyyymmdd: 1 to 10, 20 and 30 get 零 in front.
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)
                    Else
                        Me.lblShowDay.Text = uppercase(fday)
                    End If
                ElseIf dateformatsign = "yyyymmdd" Then
                    ' In the plain formats, numbers are assigned straight to Text and converted
                    ' implicitly. yyyymmdd shows the year as it is and prefixes '0' to a month or
                    ' day below 10 by string concatenation, so 7 becomes '07'. Because the test is
                    ' below 10 rather than 10 or less, 10, 11 and 12 stay as they are.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf dateformatsign = "yyyymmd" Then
                    ' yyyymmd pads the month like yyyymmdd.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If

                    ' Both day branches assign the bare day, so day 5 shows as '5'.
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd shows all three numbers with no padding at all.
                    Me.lblShowYear.Text = fyear
                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowDay.Text = fday
                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd leaves the month bare and pads only a day below 10, so March 4 gives
                    ' '3' and '04'.
                    Me.lblShowYear.Text = fyear
                    Me.lblShowMonth.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' For bigsimple formats the marker is the ○ character. Months 1 to 10 get
                        ' it in front of upperChineseSimple(fmonth), and 11 and 12 get none.
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' Days 1 to 10 get ○ in front, while days 20 and 30 get it appended after
                        ' the converted text. Every other day is shown unmarked.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' bigsimpleyyyymmd marks the month the same way as bigsimpleyyyymmdd.
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday = 10 Then
                        ' In this format only days 10, 20 and 30 are marked, each with ○ appended.
                        ' Days 1 to 9 and all other days have no marker.
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    Me.lblShowMonth.Text = upperChineseSimple(fmonth)

                    '初始化值Day
                    If fday = 10 Then
                        ' bigsimpleyyyymd leaves the month unmarked but still appends ○ to days
                        ' 10, 20 and 30.
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    Me.lblShowMonth.Text = upperChineseSimple(fmonth)

                    '初始化值Day
                    If fday <= 10 Then
                        ' bigsimpleyyyymdd uses an unmarked month and the day rule of
                        ' bigsimpleyyyymmdd: ○ before days 1 to 10 and after 20 and 30.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)
                    End If

                ElseIf dateformatsign = "yymmdd" Then
                    ' The two-digit year is the two characters at index 2 and 3 of the year's
                    ' text, so 2024 gives '24'. For a year below 1000 the assignment is skipped,
                    ' and lblShowYear keeps whatever text it held before this call.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' Month and day use the plain padding rule: a '0' in front below 10.
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf dateformatsign = "yymmd" Then
                    ' yymmd uses a two-digit year, a padded month, and a bare day from both day
                    ' branches.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If

                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf dateformatsign = "yymd" Then
                    ' yymd converts fyear with CInt before the comparison. It cuts the year to two
                    ' digits and shows the month and day unpadded.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If

                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowDay.Text = fday

                ElseIf dateformatsign = "yymdd" Then
                    ' yymdd uses a two-digit year, a bare month, and a day padded with '0' below
                    ' 10.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If

                    Me.lblShowMonth.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                End If

                '= 年/月

            Case 1
                ' Year-month hides lblShowMonth, writes the year into lblShowYear and writes the
                ' month into lblShowDay. fday is never read in this Case.
                datesign = "年_月"

                If tagsign = "lable1" Then
                    ' With unit tags, '年' goes into lblMonth and '月' into lblDay. With showtag
                    ' False, those two labels are hidden instead.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "年"
                        Me.lblDay.Text = "月"
                    Else
                        '初始化值

                        Me.lblMonth.Visible = False
                        Me.lblDay.Visible = False
                    End If
                    ' lblYear and lblShowMonth are hidden in every tag style of this Case,
                    ' whatever showtag is.
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.firstinitialize("mmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' With separators, one tag label is enough between two values, so only
                    ' lblMonth can carry '-', and lblDay is hidden below.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label3")
                End If

                ' The month follows the same per-format rules as the month in Case 0 but is
                ' written to lblShowDay. The year follows the Case 0 year rules in lblShowYear.
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' For example, month 4 in bigyyyymmdd gives 零 plus uppercase(4), and month
                        ' 12 gives uppercase(12) alone.
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                ElseIf dateformatsign = "bigyyyymd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    ' bigyyyymd converts both values with no prefix.
                    Me.lblShowDay.Text = uppercase(fmonth)
                ElseIf dateformatsign = "bigyyyymdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' In bigyyyymdd both branches write the month unpadded, so the test has no
                        ' effect on the result.
                        Me.lblShowDay.Text = uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                ElseIf dateformatsign = "yyyymmdd" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        ' The month is padded below 10, so 6 shows as '06'.
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf dateformatsign = "yyyymmd" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf dateformatsign = "yyyymd" Then
                    Me.lblShowYear.Text = fyear
                    ' yyyymd writes the raw month.
                    Me.lblShowDay.Text = fmonth
                ElseIf dateformatsign = "yyyymdd" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        ' yyyymdd leaves the month bare in either branch.
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' Months 1 to 10 get ○ in front in the bigsimple mm formats.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    ' bigsimpleyyyymd writes the converted month with no marker.
                    Me.lblShowDay.Text = upperChineseSimple(fmonth)
                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' bigsimpleyyyymdd writes the month without ○ in either branch.
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If
                ElseIf dateformatsign = "yymmdd" Then
                    ' The two-digit year rule matches Case 0: index 2 and 3 of the year text for
                    ' years 1000 and above, and no change otherwise.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf dateformatsign = "yymmd" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf dateformatsign = "yymd" Then
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' yymd writes a bare month after the two-digit year.
                    Me.lblShowDay.Text = fmonth
                ElseIf dateformatsign = "yymdd" Then
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' yymdd shows a bare month in either branch.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                End If

                '= 年

            Case 2
                ' Year only hides both month and day value labels and fills only lblShowYear.
                ' fmonth and fday are not read.
                datesign = "年"

                ' With unit tags, '年' goes into lblDay (or lblDay is hidden when showtag is
                ' False), and every other tag label and unused value label is hidden.
                If tagsign = "lable1" Then
                    If showtag Then
                        '初始化值
                        Me.lblDay.Text = "年"
                    Else
                        '初始化值
                        Me.lblDay.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblMonth.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblShowDay.Visible = False
                    Me.firstinitialize("dd", "lable1")
                ElseIf tagsign = "lable2" Then
                    '初始化值
                    Me.lblMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblShowDay.Visible = False

                    Me.lblYear.Visible = False

                    Me.firstinitialize("dd", "label2")
                ElseIf tagsign = "lable3" Then
                    '初始化值
                    Me.lblMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblShowDay.Visible = False

                    Me.lblYear.Visible = False

                    Me.firstinitialize("dd", "label3")
                End If

                ' Each of the 16 format strings only decides how the year is rendered here:
                ' uppercase for big formats, upperChineseSimple for bigsimple formats, the raw
                ' number for yyyy formats and the last two digits for yy formats. The checks are
                ' nested If/Else instead of ElseIf but test the same strings. Any other value
                ' leaves lblShowYear unchanged.
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                Else
                    If dateformatsign = "bigyyyymd" Then
                        '初始化值Year
                        Me.lblShowYear.Text = uppercase(fyear)
                    Else
                        If dateformatsign = "yyyymmdd" Then
                            Me.lblShowYear.Text = fyear
                        Else
                            If dateformatsign = "yyyymd" Then
                                Me.lblShowYear.Text = fyear
                            Else
                                If dateformatsign = "bigsimpleyyyymmdd" Then
                                    '初始化值Year
                                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                                Else
                                    If dateformatsign = "bigsimpleyyyymd" Then
                                        '初始化值Year
                                        Me.lblShowYear.Text = upperChineseSimple(fyear)
                                    Else
                                        If dateformatsign = "yymmdd" Then
                                            ' A year of 2024 displays as '24'. A year under 1000
                                            ' leaves the previous text in place.
                                            If fyear >= 1000 Then

                                                Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                                            End If
                                        Else
                                            If dateformatsign = "yymd" Then
                                                ' Here fyear is compared directly rather than
                                                ' through CInt as in the yymd branches of other
                                                ' Cases.
                                                If fyear >= 1000 Then
                                                    Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                                                End If
                                            Else
                                                If dateformatsign = "bigyyyymmd" Then
                                                    '初始化值Year
                                                    Me.lblShowYear.Text = uppercase(fyear)
                                                Else
                                                    If dateformatsign = "bigyyyymdd" Then
                                                        '初始化值Year
                                                        Me.lblShowYear.Text = uppercase(fyear)

                                                    Else
                                                        If dateformatsign = "yyyymmd" Then
                                                            Me.lblShowYear.Text = fyear
                                                        Else
                                                            If dateformatsign = "yyyymdd" Then
                                                                Me.lblShowYear.Text = fyear
                                                            Else
                                                                If dateformatsign = "bigsimpleyyyymmd" Then
                                                                    '初始化值Year
                                                                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                                                                Else
                                                                    If dateformatsign = "bigsimpleyyyymdd" Then
                                                                        '初始化值Year
                                                                        Me.lblShowYear.Text = upperChineseSimple(fyear)
                                                                    Else
                                                                        If dateformatsign = "yymmd" Then
                                                                            ' The yymmd and yymdd branches cut the year the same
                                                                            ' way as yymmdd.
                                                                            If fyear >= 1000 Then
                                                                                Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                                                                            End If
                                                                        Else
                                                                            If dateformatsign = "yymdd" Then
                                                                                If fyear >= 1000 Then
                                                                                    Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                                                                                End If

                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If

                                                            End If
                                                        End If
                                                    End If
                                                End If

                                            End If
                                        End If
                                    End If

                                End If
                            End If
                        End If
                    End If
                End If
                '= 月/日
            Case 3
                ' Month-day hides lblShowMonth, writes the month into lblShowYear and writes the
                ' day into lblShowDay. fyear is not read, so each yy format renders like its yyyy
                ' counterpart.
                datesign = "月_日"

                If tagsign = "lable1" Then
                    ' With unit tags, '月' goes into lblMonth and '日' into lblDay, and lblYear is
                    ' hidden below.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "月"
                        Me.lblDay.Text = "日"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblDay.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.firstinitialize("mmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' The separator styles use only lblMonth and hide lblDay.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label3")
                End If

                ' Month and day follow the Case 0 rules for each format, except that the month
                ' lands in lblShowYear. For example, bigyyyymmdd on month 3, day 20 gives
                ' lblShowYear 零 plus uppercase(3) and lblShowDay 零 plus uppercase(20).
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowYear.Text = uppercase(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    Else
                        Me.lblShowDay.Text = uppercase(fday)

                    End If

                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowYear.Text = uppercase(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' bigyyyymmd writes the day unpadded in every branch.
                        Me.lblShowDay.Text = uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = uppercase(fday)

                    Else
                        Me.lblShowDay.Text = uppercase(fday)

                    End If

                ElseIf dateformatsign = "bigyyyymd" Then
                    ' bigyyyymd converts month and day with no prefix.
                    Me.lblShowYear.Text = uppercase(fmonth)

                    Me.lblShowDay.Text = uppercase(fday)
                ElseIf dateformatsign = "bigyyyymdd" Then
                    ' bigyyyymdd leaves the month plain and prefixes the day for 1 to 10, 20 and
                    ' 30.
                    Me.lblShowYear.Text = uppercase(fmonth)

                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" + uppercase(fday)

                    Else
                        Me.lblShowDay.Text = uppercase(fday)

                    End If


                ElseIf dateformatsign = "yyyymmdd" Then
                    ' Month 9 becomes '09' and day 5 becomes '05'. Values of 10 and above are not
                    ' padded because the test is below 10.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If


                ElseIf dateformatsign = "yyyymmd" Then
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                    ' yyyymmd gives the bare day from both branches.
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If



                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd leaves both month and day unpadded.
                    Me.lblShowYear.Text = fmonth

                    Me.lblShowDay.Text = fday

                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd leaves the month bare and pads the day below 10.
                    Me.lblShowYear.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The bigsimple month marker covers months 1 through 10.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' Days 1 to 10 get ○ before the text, and days 20 and 30 get it after.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmd" Then

                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' In this Case bigsimpleyyyymmd writes the day with no marker in any
                        ' branch, whereas Case 0 appends ○ to days 10, 20 and 30 in the same
                        ' format.
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    End If


                ElseIf dateformatsign = "bigsimpleyyyymd" Then

                    Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday = 10 Then
                        ' bigsimpleyyyymd appends ○ to days 10, 20 and 30 only. The month is
                        ' unmarked.
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    End If


                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    ' bigsimpleyyyymdd leaves the month unmarked and applies the before/after ○
                    ' rule to the day.
                    Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "yymmdd" Then
                    ' No year is shown, so yymmdd renders the same as yyyymmdd: a padded month in
                    ' lblShowYear and a padded day in lblShowDay.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If


                ElseIf dateformatsign = "yymmd" Then
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                    ' yymmd shows a padded month and a bare day.
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If

                ElseIf dateformatsign = "yymd" Then
                    ' yymd shows both values bare.
                    Me.lblShowYear.Text = fmonth
                    Me.lblShowDay.Text = fday
                ElseIf dateformatsign = "yymdd" Then
                    ' yymdd shows a bare month and a day padded below 10.
                    Me.lblShowYear.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                End If

                '= 日/年/月
            Case 4
                ' Day-month-year uses all three value labels in reverse: the day goes to
                ' lblShowYear, the month to lblShowMonth and the year to lblShowDay.
                datesign = "日_月_年"

                If tagsign = "lable1" Then
                    ' With unit tags, lblYear gets '日', lblDay gets '年' and lblMonth gets '月', so
                    ' each tag names the value in the show label of the same name.
                    If showtag Then
                        '初始化值
                        Me.lblYear.Text = "日"
                        Me.lblDay.Text = "年"
                        Me.lblMonth.Text = "月"
                    Else
                        '初始化值
                        Me.lblYear.Visible = False
                        Me.lblDay.Visible = False
                        Me.lblMonth.Visible = False
                    End If
                    Me.firstinitialize("yyyymmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' The separators go into lblMonth and lblYear, and lblDay is hidden in both
                    ' separator styles.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                        Me.lblYear.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblYear.Visible = False
                    End If
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                        Me.lblYear.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblYear.Visible = False
                    End If
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label3")
                End If


                ' Each format applies the Case 0 rule to each part, and only the destination
                ' labels change. For bigyyyymmdd on 2024-03-05, lblShowDay gets uppercase(2024),
                ' lblShowMonth gets 零 plus uppercase(3), and lblShowYear gets 零 plus uppercase(5).
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowMonth.Text = uppercase(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    Else
                        Me.lblShowYear.Text = uppercase(fday)

                    End If

                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowMonth.Text = uppercase(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' bigyyyymmd leaves the day unpadded in every branch.
                        Me.lblShowYear.Text = uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = uppercase(fday)

                    Else
                        Me.lblShowYear.Text = uppercase(fday)

                    End If


                ElseIf dateformatsign = "bigyyyymd" Then
                    ' bigyyyymd converts all three parts with no prefix.
                    Me.lblShowDay.Text = uppercase(fyear)
                    Me.lblShowMonth.Text = uppercase(fmonth)
                    Me.lblShowYear.Text = uppercase(fday)
                ElseIf dateformatsign = "bigyyyymdd" Then
                    ' bigyyyymdd keeps year and month plain and prefixes the day for 1 to 10, 20
                    ' and 30.
                    Me.lblShowDay.Text = uppercase(fyear)
                    Me.lblShowMonth.Text = uppercase(fmonth)
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)
                    Else
                        Me.lblShowYear.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "yyyymmdd" Then
                    ' yyyymmdd shows the year as it is and pads a month or day below 10 with '0'.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If

                ElseIf dateformatsign = "yyyymmd" Then
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If

                    ' yyyymmd leaves the day bare in both branches.
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If


                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd uses no padding at all.
                    Me.lblShowDay.Text = fyear
                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowYear.Text = fday
                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd pads only the day.
                    Me.lblShowDay.Text = fyear
                    Me.lblShowMonth.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The ○ month marker goes before months 1 to 10.
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' The day marker goes before days 1 to 10 and after days 20 and 30.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' bigsimpleyyyymmd here writes the day without a marker in every branch.
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If


                ElseIf dateformatsign = "bigsimpleyyyymd" Then

                    ' bigsimpleyyyymd appends ○ to day 10, 20 or 30 and leaves the year and month
                    ' unmarked.
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday = 10 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If


                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    ' bigsimpleyyyymdd keeps the year and month plain and marks the day before for
                    ' 1 to 10 and after for 20 and 30.
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "yymmdd" Then
                    ' The two-digit year goes into lblShowDay here. A year under 1000 leaves that
                    ' label's previous text.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If

                ElseIf dateformatsign = "yymmd" Then
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If

                    ' yymmd leaves the day bare in both branches.
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If

                ElseIf dateformatsign = "yymd" Then
                    ' yymd uses a two-digit year with the month and day unpadded.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowYear.Text = fday
                ElseIf dateformatsign = "yymdd" Then
                    ' yymdd uses a two-digit year, a bare month and a day padded below 10.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowMonth.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If

                End If

                '= 年/日/月
            Case 5
                ' Year, day, month: the year goes to lblShowYear, the day to lblShowMonth and the
                ' month to lblShowDay.
                datesign = "年_日_月"

                If tagsign = "lable1" Then
                    ' With unit tags, lblYear gets '年', lblMonth gets '日' and lblDay gets '月',
                    ' each naming the value in the show label of the same name.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "日"
                        Me.lblDay.Text = "月"
                        Me.lblYear.Text = "年"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblDay.Visible = False
                        Me.lblYear.Visible = False
                    End If
                    Me.firstinitialize("yyyymmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' The separators go into lblMonth and lblYear, and lblDay is hidden in both
                    ' separator styles.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                        Me.lblYear.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblYear.Visible = False
                    End If
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                        Me.lblYear.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblYear.Visible = False
                    End If
                    Me.lblDay.Visible = False
                    Me.firstinitialize("yyyymmdd", "label3")
                End If


                ' The same per-part rules as Case 0 apply. For yyyymmdd on 2024-11-07, lblShowYear
                ' gets '2024', lblShowDay gets '11' and lblShowMonth gets '07'.
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                    ' bigyyyymmd writes the day unpadded in every branch.
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "bigyyyymd" Then
                    ' bigyyyymd converts all three parts with no prefix.
                    Me.lblShowYear.Text = uppercase(fyear)
                    Me.lblShowDay.Text = uppercase(fmonth)
                    Me.lblShowMonth.Text = uppercase(fday)
                ElseIf dateformatsign = "bigyyyymdd" Then
                    ' bigyyyymdd keeps the month plain and prefixes the day for 1 to 10, 20 and
                    ' 30.
                    Me.lblShowYear.Text = uppercase(fyear)
                    Me.lblShowDay.Text = uppercase(fmonth)
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = "零" + uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = uppercase(fday)
                    End If

                ElseIf dateformatsign = "yyyymmdd" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If

                ElseIf dateformatsign = "yyyymmd" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If

                    ' yyyymmd gives a bare day from both branches.
                    If fday < 10 Then
                        Me.lblShowMonth.Text = fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If


                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd uses no padding.
                    Me.lblShowYear.Text = fyear
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowMonth.Text = fday
                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd pads only the day.
                    Me.lblShowYear.Text = fyear
                    Me.lblShowDay.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The ○ marker goes before months 1 to 10.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' The day marker goes before days 1 to 10 and after 20 and 30.
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    End If


                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Year
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' bigsimpleyyyymmd leaves the day unmarked in this Case.
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    End If


                ElseIf dateformatsign = "bigsimpleyyyymd" Then

                    ' bigsimpleyyyymd appends a trailing ○ to days 10, 20 and 30 only.
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday = 10 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    End If


                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    ' bigsimpleyyyymdd leaves the month unmarked and applies the before/after rule
                    ' to the day.
                    Me.lblShowYear.Text = upperChineseSimple(fyear)
                    Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = "○" + upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = upperChineseSimple(fday) + "○"
                    Else
                        Me.lblShowMonth.Text = upperChineseSimple(fday)
                    End If

                ElseIf dateformatsign = "yymmdd" Then
                    ' The two-digit year goes into lblShowYear for years 1000 and above. Otherwise
                    ' the label keeps its previous text.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If


                ElseIf dateformatsign = "yymmd" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If

                    ' yymmd gives a bare day from both branches.
                    If fday < 10 Then
                        Me.lblShowMonth.Text = fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If

                ElseIf dateformatsign = "yymd" Then
                    ' yymd uses a two-digit year with a bare month and day.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowMonth.Text = fday
                ElseIf dateformatsign = "yymdd" Then
                    ' yymdd uses a two-digit year, a bare month and a padded day.
                    If CInt(fyear) >= 1000 Then

                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowDay.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                End If
                '= 月/年
            Case 6
                ' Month-year hides lblShowMonth, writes the year into lblShowDay and writes the
                ' month into lblShowYear. fday is not read.
                datesign = "月_年"

                If tagsign = "lable1" Then
                    ' With unit tags, lblDay gets '年' and lblMonth gets '月', and lblYear is hidden
                    ' below.
                    If showtag Then
                        '初始化值
                        Me.lblDay.Text = "年"
                        Me.lblMonth.Text = "月"
                    Else
                        '初始化值
                        Me.lblDay.Visible = False
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblShowMonth.Visible = False
                    Me.lblYear.Visible = False
                    Me.firstinitialize("mmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' The separator styles use only lblMonth and hide lblDay.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblShowMonth.Visible = False
                    Me.lblYear.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblShowMonth.Visible = False
                    Me.lblYear.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label3")
                End If


                ' The branches here come in a different order from the other Cases but test the
                ' same 16 format strings. Each writes the year by its format's year rule and the
                ' month by its format's month rule.
                If dateformatsign = "bigyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' A month of 10 or less gets 零 in front, so 10 gives 零 plus uppercase(10).
                        Me.lblShowYear.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = uppercase(fmonth)
                    End If

                ElseIf dateformatsign = "bigyyyymd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month

                    Me.lblShowYear.Text = uppercase(fmonth)
                ElseIf dateformatsign = "yyyymmdd" Then
                    ' yyyymmdd shows the raw year and pads a month below 10.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd uses no padding.
                    Me.lblShowDay.Text = fyear
                    Me.lblShowYear.Text = fmonth

                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The ○ marker goes before months 1 to 10.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month

                    Me.lblShowYear.Text = upperChineseSimple(fmonth)

                ElseIf dateformatsign = "yymmdd" Then
                    ' The two-digit year goes into lblShowDay. A year under 1000 leaves that label
                    ' unchanged.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                ElseIf dateformatsign = "yymd" Then
                    ' yymd uses a two-digit year and a bare month.
                    If CInt(fyear) >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If

                    Me.lblShowYear.Text = fmonth

                ElseIf dateformatsign = "bigyyyymmd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' bigyyyymmd marks the month like bigyyyymmdd.
                        Me.lblShowYear.Text = "零" + uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = uppercase(fmonth)
                    End If

                ElseIf dateformatsign = "bigyyyymdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = uppercase(fyear)
                    '初始化值Month
                    Me.lblShowYear.Text = uppercase(fmonth)

                ElseIf dateformatsign = "yyyymmd" Then
                    ' yyyymmd pads the month below 10.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd leaves the month bare.
                    Me.lblShowDay.Text = fyear

                    Me.lblShowYear.Text = fmonth

                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' bigsimpleyyyymmd puts ○ before months 1 to 10.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fmonth)
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    '初始化值Year
                    Me.lblShowDay.Text = upperChineseSimple(fyear)
                    '初始化值Month
                    Me.lblShowYear.Text = upperChineseSimple(fmonth)

                ElseIf dateformatsign = "yymmd" Then
                    ' yymmd uses a two-digit year and a padded month.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If

                ElseIf dateformatsign = "yymdd" Then
                    ' yymdd uses a two-digit year and a bare month.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If

                    Me.lblShowYear.Text = fmonth

                End If

                '= 日/月
            Case 7
                ' Day-month hides lblShowMonth, writes the month into lblShowDay and writes the
                ' day into lblShowYear. fyear is not read, so each yy format behaves like its yyyy
                ' counterpart.
                datesign = "日_月"

                If tagsign = "lable1" Then
                    ' With unit tags, lblMonth gets '日' and lblDay gets '月', and lblYear is hidden
                    ' below.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "日"
                        Me.lblDay.Text = "月"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                        Me.lblDay.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.firstinitialize("mmdd", "lable1")
                ElseIf tagsign = "lable2" Then
                    ' The separators go only into lblMonth, and lblDay is hidden.
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "-"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If

                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label2")
                ElseIf tagsign = "lable3" Then
                    If showtag Then
                        '初始化值
                        Me.lblMonth.Text = "\"
                    Else
                        '初始化值
                        Me.lblMonth.Visible = False
                    End If
                    Me.lblYear.Visible = False
                    Me.lblShowMonth.Visible = False
                    Me.lblDay.Visible = False
                    Me.firstinitialize("mmdd", "label3")
                End If


                ' The same per-part rules as Case 3 apply, with month and day swapped between
                ' lblShowDay and lblShowYear. For yyyymmdd with month 12 and day 5, lblShowDay
                ' gets '12' and lblShowYear gets '05'.
                If dateformatsign = "bigyyyymmdd" Then

                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    Else
                        Me.lblShowYear.Text = uppercase(fday)

                    End If

                ElseIf dateformatsign = "bigyyyymmd" Then

                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" + uppercase(fmonth)

                    Else
                        Me.lblShowDay.Text = uppercase(fmonth)
                    End If
                    '初始化值Day
                    If fday <= 10 Then
                        ' bigyyyymmd leaves the day unpadded in every branch.
                        Me.lblShowYear.Text = uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = uppercase(fday)

                    Else
                        Me.lblShowYear.Text = uppercase(fday)

                    End If


                ElseIf dateformatsign = "bigyyyymd" Then
                    ' bigyyyymd uses no prefixes.
                    Me.lblShowDay.Text = uppercase(fmonth)
                    Me.lblShowYear.Text = uppercase(fday)
                ElseIf dateformatsign = "bigyyyymdd" Then
                    ' bigyyyymdd keeps the month plain and prefixes the day for 1 to 10, 20 and
                    ' 30.
                    Me.lblShowDay.Text = uppercase(fmonth)

                    '初始化值Day
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" + uppercase(fday)

                    Else
                        Me.lblShowYear.Text = uppercase(fday)

                    End If


                ElseIf dateformatsign = "yyyymmdd" Then
                    ' Padding applies only below 10.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If


                ElseIf dateformatsign = "yyyymmd" Then
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If

                    ' yyyymmd gives a bare day from both branches.
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If


                ElseIf dateformatsign = "yyyymd" Then
                    ' yyyymd uses no padding.
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowYear.Text = fday

                ElseIf dateformatsign = "yyyymdd" Then
                    ' yyyymdd pads only the day.
                    Me.lblShowDay.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmdd" Then
                    '初始化值Month
                    If fmonth <= 10 Then
                        ' The ○ marker goes before months 1 to 10.
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' The day marker goes before days 1 to 10 and after 20 and 30.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "bigsimpleyyyymmd" Then
                    '初始化值Month
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" + upperChineseSimple(fmonth)

                    Else
                        Me.lblShowDay.Text = upperChineseSimple(fmonth)
                    End If

                    '初始化值Day
                    If fday <= 10 Then
                        ' bigsimpleyyyymmd leaves the day unmarked.
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If


                ElseIf dateformatsign = "bigsimpleyyyymd" Then
                    '初始化值Month
                    Me.lblShowDay.Text = upperChineseSimple(fmonth)

                    '初始化值Day
                    If fday = 10 Then
                        ' bigsimpleyyyymd appends a trailing ○ for days 10, 20 and 30.
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "bigsimpleyyyymdd" Then
                    '初始化值Month
                    Me.lblShowDay.Text = upperChineseSimple(fmonth)

                    '初始化值Day
                    If fday <= 10 Then
                        ' bigsimpleyyyymdd marks the day before for 1 to 10 and after for 20 and
                        ' 30.
                        Me.lblShowYear.Text = "○" + upperChineseSimple(fday)

                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = upperChineseSimple(fday) + "○"

                    Else
                        Me.lblShowYear.Text = upperChineseSimple(fday)

                    End If

                ElseIf dateformatsign = "yymmdd" Then

                    ' With no year shown, yymmdd renders the same as yyyymmdd.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If

                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If


                ElseIf dateformatsign = "yymmd" Then

                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If

                    ' yymmd gives a bare day from both branches.
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If


                ElseIf dateformatsign = "yymd" Then


                    ' yymd shows both values bare.
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowYear.Text = fday

                ElseIf dateformatsign = "yymdd" Then


                    ' yymdd pads only the day.
                    Me.lblShowDay.Text = fmonth

                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                End If

        End Select
    End Sub
#End Region
End Class
