Imports System.Data.OleDb
Imports EvnoVan.Disk.General
Imports System.Drawing.Imaging
Imports System.Drawing.Drawing2D
Imports EvnoVan.Disk.File
Imports EvnoVan.Disk.Internet

Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

#Region "格式化时间"
    ''' <summary>
    ''' Writes the current fyear, fmonth and fday into the three display labels, using style val and
    ''' the part order held in datesign. The labels are position slots, not fields. lblShowYear
    ''' always holds the first part shown, lblShowMonth the middle part and lblShowDay the last.
    ''' Under "日_月_年", for example, the day text lands in lblShowYear and the year text in
    ''' lblShowDay. The two-part orders fill only the first and last slots and never write
    ''' lblShowMonth, and "年" writes only lblShowYear. Any label this call does not assign keeps its
    ''' earlier text. val has no declared type, so it arrives as Object. A val that matches none of
    ''' the Case values 0 to 15 leaves dateformatsign and every label unchanged.
    ''' </summary>
    Private Sub formatdate(ByVal val)
        ' The outer Select Case chooses one style from val. Each style block then runs one
        ' If/ElseIf chain on datesign, so a single call writes at most three labels and sets
        ' dateformatsign at most once. All sixteen blocks spell out the same seven datesign
        ' strings in the same order, so adding or renaming an order means editing all sixteen
        ' blocks. A block that lacks the new order still sets dateformatsign but writes no label
        ' for it.
        Select Case val
            ' The styles fall into four groups of four. Cases 0, 1, 8 and 9 pass numbers through
            ' uppercase, and cases 4, 5, 12 and 13 pass them through upperChineseSimple. Cases 2,
            ' 3, 10 and 11 write plain digits with the whole year, and cases 6, 7, 14 and 15 write
            ' plain digits with a two-character year. Within each group the four members differ in
            ' how the month and day are marked or padded, following the dateformatsign names in
            ' the order mmdd, md, mmd, mdd.
            Case 0
                ' dateformatsign is set before datesign is looked at, so it records the chosen
                ' style even when datesign matches none of the seven orders and no label changes.
                ' Across all sixteen cases the code reads the same way. "big" means numerals from
                ' uppercase, "bigsimple" means numerals from upperChineseSimple, and yyyy or yy is
                ' the year length. A doubled mm or dd means that part is padded, and a single m or
                ' d means it is shown bare.
                dateformatsign = "bigyyyymmdd"
                ' datesign is compared as an exact string, underscore separators included. A value
                ' such as "年-月-日", or one with a trailing space, falls through all seven tests,
                ' and the call then changes only dateformatsign.
                If datesign = "年_月_日" Then
                    ' "年_月_日" is the one three-part order in which every label holds the part its
                    ' name suggests. In each of the other two three-part orders, two parts sit in
                    ' slots named for something else.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    ' The test is <= 10, not < 10, so month 10 gets the "零" prefix too. Only
                    ' months 11 and 12 are shown bare.
                    If fmonth <= 10 Then
                        ' With fmonth = 3 this assigns "零" followed by whatever uppercase returns
                        ' for 3. fmonth = 10 takes the same path, and so would a zero or negative
                        ' month, since both are <= 10.
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fmonth)
                    Else
                        ' fmonth 11 or 12 reaches this arm, as would any larger value.
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    ' Days 1 to 10, 20 and 30 get the "零" prefix. Every other day is shown without
                    ' it, including 11 to 19, 21 to 29 and 31.
                    If fday <= 10 Then
                        ' Example: fday = 7 passes the first test and gets "零" plus the uppercase
                        ' text for 7. The tests for 20 and 30 come after it and only ever see days
                        ' above 10, so the three conditions never overlap.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        ' Day 20 fails the <= 10 test above, so it needs its own test to receive
                        ' the same "零" prefix that the days up to 10 get.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        ' Day 30 is handled exactly like day 20. Day 31 fails both equality tests
                        ' and ends in the Else arm without a prefix.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    Else
                        ' For fday = 15 none of the three tests holds, so the label gets the
                        ' uppercase text for 15 with nothing in front.
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' The year goes in the first slot as in "年_月_日". lblShowMonth is not assigned
                    ' in this order, so it keeps whatever text it had from an earlier call.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        ' In the "年_月" order the month is the last part, so it goes into
                        ' lblShowDay. lblShowMonth is not written in this order.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        ' Month 11 or 12, or any larger value, is written bare into lblShowDay.
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    ' Only lblShowYear is assigned here. lblShowMonth and lblShowDay keep their
                    ' earlier texts, so after a switch from a three-part order those two labels
                    ' still show the old month and day.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                ElseIf datesign = "月_日" Then
                    ' In "月_日" the month is the first part and fills lblShowYear, and the day
                    ' fills the last slot, lblShowDay.
                    If fmonth <= 10 Then
                        ' For fmonth = 4 the first slot, lblShowYear, gets "零" plus the uppercase
                        ' text for 4. fyear is not read anywhere in this order.
                        Me.lblShowYear.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    ' The day rule is the same as in the "年_月_日" branch. Here the result goes into
                    ' lblShowDay as the second and final part, and the middle label is skipped.
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' In "日_月_年" the year is the last part, so it goes into lblShowDay. The day
                    ' goes into the first slot, lblShowYear.
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                    ' The month keeps the middle slot, which makes it the one part in "日_月_年"
                    ' whose label name matches its content.
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        ' For fday = 5 the first slot gets "零" plus the uppercase text for 5, so
                        ' the display begins with the day.
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    Else
                        ' For fday = 15 the first slot gets the bare uppercase text for 15. The
                        ' year already written to lblShowDay closes the display.
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' In "年_日_月" the day fills the middle slot, lblShowMonth, and the month fills
                    ' the last slot, lblShowDay.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    ' The month test here writes lblShowDay, so with fmonth = 6 the last slot
                    ' reads "零" plus the uppercase text for 6.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        ' The day goes into the middle slot. Days 1 to 10, 20 and 30 are prefixed
                        ' there exactly as they would be in the last slot under "年_月_日".
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' In "月_年" the month fills the first slot and the year the last, leaving
                    ' lblShowMonth untouched.
                    If fmonth <= 10 Then
                        ' The month takes the first slot, lblShowYear, with the same <= 10 padding
                        ' rule used for months throughout this style.
                        Me.lblShowYear.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    ' The year is written to the last slot after the month. The two writes touch
                    ' different labels, so swapping them would not change the result.
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                ElseIf datesign = "日_月" Then
                    ' In "日_月" the month is last and goes into lblShowDay, while the day is first
                    ' and goes into lblShowYear.
                    If fmonth <= 10 Then
                        ' In "日_月" the month test targets lblShowDay, so fmonth = 9 puts "零" plus
                        ' the uppercase text for 9 in the last slot.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        ' The day goes into the first slot. With fday = 30 it is caught by the
                        ' equality test further down and still gets "零".
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                End If

            ' Compared with case 0, every slot and every datesign branch stay the same and only
            ' the "零" prefixes drop out. The two styles therefore differ in text but never in
            ' which labels they write.
            Case 1
                ' Uppercase numerals with no padding. Every If/Else below writes the same text in
                ' both arms, so no part ever gets a "零" prefix whatever its value.
                dateformatsign = "bigyyyymd"
                If datesign = "年_月_日" Then
                    ' Example for "年_月_日" with month 3 and day 20: lblShowYear gets the uppercase
                    ' text for fyear, lblShowMonth the text for 3 and lblShowDay the text for 20,
                    ' none of them prefixed.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' "年_月" again leaves lblShowMonth alone. The month goes unprefixed into
                    ' lblShowDay whatever its value.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    ' This is identical to the "年" branch of case 0, since the year is never
                    ' prefixed in any of the uppercase styles.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                ElseIf datesign = "月_日" Then
                    If fmonth <= 10 Then
                        ' The month goes bare into the first slot, and the threshold test has no
                        ' effect on the text.
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' In "日_月_年" the year text lands in lblShowDay and the day text in
                    ' lblShowYear, the same swap as in case 0 but without prefixes.
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' Under "年_日_月" the month goes to lblShowDay and the day to lblShowMonth, each
                    ' as plain uppercase output.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' The month goes into the first slot and the year into the last, with nothing
                    ' prefixed to either.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                ElseIf datesign = "日_月" Then
                    ' With "日_月" and fday = 8, lblShowYear gets the uppercase text for 8 and
                    ' lblShowDay the text for the month, with no "零" on either.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                End If

            ' This case and cases 3, 10 and 11 never call a conversion method, so the labels show
            ' the numbers as digit text. Here 2024, 3 and 15 become "2024", "03" and "15".
            Case 2
                ' Plain digits with a four-digit year, and month and day zero-padded to two
                ' characters.
                dateformatsign = "yyyymmdd"
                If datesign = "年_月_日" Then
                    ' A number is assigned straight to Text here. That relies on implicit
                    ' numeric-to-string conversion, which compiles only with Option Strict Off.
                    ' The year is shown with as many digits as it has, so 987 stays "987".
                    Me.lblShowYear.Text = fyear
                    ' Padding uses < 10, so month 3 gives "03" while month 10 stays "10". The &
                    ' operator turns the number into text before joining it to "0".
                    If fmonth < 10 Then
                        ' With fmonth = 3 this gives "03". Month 0 would give "00", because the
                        ' test only checks whether the value is below 10.
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        ' Day 9 gives "09" and day 10 gives "10". Unlike case 0, days 20 and 30
                        ' get no special handling here.
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' For "年_月" in this style, fyear 2024 and month 11 produce "2024" in
                    ' lblShowYear and "11" in lblShowDay.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    ' The whole year is shown as digits with no length check, so a year of 20240
                    ' would show all five digits.
                    Me.lblShowYear.Text = fyear
                ElseIf datesign = "月_日" Then
                    If fmonth < 10 Then
                        ' The padded month opens the display from lblShowYear, so fmonth 7 shows
                        ' "07" under "月_日".
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' With fyear 2024, fmonth 3 and fday 15 under "日_月_年", the first, middle and
                    ' last slots (lblShowYear, lblShowMonth, lblShowDay) read "15", "03" and
                    ' "2024".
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
                ElseIf datesign = "年_日_月" Then
                    ' Under "年_日_月" the day is padded into the middle slot and the month into the
                    ' last. With fyear 2024, fday 4 and fmonth 12 the slots read "2024", "04" and
                    ' "12".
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
                ElseIf datesign = "月_年" Then
                    ' The month is padded the same way whether it is the first or the last part of
                    ' the display.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    ' The year is written unpadded into the last slot, as in each of the
                    ' four-digit-year styles.
                    Me.lblShowDay.Text = fyear
                ElseIf datesign = "日_月" Then
                    ' With "日_月", fday 1 and fmonth 1, the two assigned slots read "01" and "01",
                    ' and lblShowMonth keeps its earlier text.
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
                End If

            ' No branch in this case adds anything, so its output depends only on the slot layout
            ' chosen by datesign. For example, fyear 2024, fmonth 3 and fday 15 under "年_月_日" give
            ' "2024", "3" and "15".
            Case 3
                ' Plain digits, nothing padded. Both arms of each If write the same value, so
                ' March 5 shows as "3" and "5".
                dateformatsign = "yyyymd"
                If datesign = "年_月_日" Then
                    ' The year write is the same as in case 2. This style differs from case 2 only
                    ' in the month and day slots.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' Under "年_月", month 3 shows as "3" in lblShowDay.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = fyear
                ElseIf datesign = "月_日" Then
                    If fmonth < 10 Then
                        ' The month goes bare into lblShowYear, and a value of 10 or more shows
                        ' all its digits.
                        Me.lblShowYear.Text = fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The year is written to the last slot exactly as case 2 does, since neither
                    ' style shortens it.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year opens the display. The month goes to lblShowDay and the day to
                    ' lblShowMonth, both bare.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If

                ElseIf datesign = "月_年" Then
                    ' Under "月_年", fmonth 3 and fyear 2024 give "3" in the first slot and "2024"
                    ' in the last.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    Me.lblShowDay.Text = fyear
                ElseIf datesign = "日_月" Then
                    ' Under "日_月", fday 5 and fmonth 11 give "5" in lblShowYear and "11" in
                    ' lblShowDay.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                End If

            ' The rules for this style are: the year is bare, months 1 to 10 get a leading "○",
            ' days 1 to 10 get a leading "○", and days 20 and 30 get a trailing "○". All other
            ' months and days are bare.
            Case 4
                ' Simplified numerals with the "○" marker used where the uppercase styles use "零".
                dateformatsign = "bigsimpleyyyymmdd"
                ' Under "年_月_日" each part keeps its named label, as in case 0, but the conversion
                ' goes through upperChineseSimple instead of uppercase.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    ' Months 1 to 10 get a leading "○", and 11 and 12 are shown bare.
                    If fmonth <= 10 Then
                        ' For fmonth 10 this gives "○" followed by the upperChineseSimple text for
                        ' 10, since 10 satisfies <= 10.
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    End If
                    ' Day 10 meets this first test, so it gets the marker in front. Only days 20
                    ' and 30 get it behind.
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        ' For fday 20 the marker is appended after the converted text, the
                        ' opposite side from days 1 to 10. Case 0 puts its "零" in front in both
                        ' situations.
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        ' Days 11 to 19, 21 to 29 and 31 arrive here and carry no marker.
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' Only two labels change in "年_月". The month, marked as above, goes into
                    ' lblShowDay.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    ' The year gets no marker in this style, so "年" writes exactly the
                    ' upperChineseSimple text for fyear.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "月_日" Then
                    ' The month leads the display from lblShowYear, with "○" in front for values
                    ' up to 10.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        ' The same day rule as in the "年_月_日" branch, applied here to lblShowDay
                        ' as the last part after the month.
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' In "日_月_年" the year's converted text fills lblShowDay, and the day with its
                    ' marker fills lblShowYear.
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        ' For fday 20 in this order, lblShowYear ends with the marker because it
                        ' is appended, not prefixed.
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' In "年_日_月" the day's marker rule is applied to the middle slot and the
                    ' month's rule to the last slot.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        ' Example: fday 3 gives "○" followed by the upperChineseSimple text for 3
                        ' in lblShowMonth.
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' For fmonth 12 under "月_年" the first slot gets the bare converted text, and
                    ' the year follows in the last slot.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    End If
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "日_月" Then
                    ' In "日_月", fmonth 2 puts "○" plus the text for 2 into lblShowDay.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        ' The day goes to lblShowYear, and days 20 and 30 take the trailing form
                        ' below.
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If
                End If

            ' Compared with case 4, the month loses its marker and so do days 1 to 9. Days 20 and
            ' 30 keep the trailing form, and day 10 switches from a leading marker to a trailing
            ' one.
            Case 5
                ' Simplified numerals with no marker on the month. Only days 10, 20 and 30 carry a
                ' "○", and it goes after the numeral. All other days, 1 to 9 included, are bare.
                dateformatsign = "bigsimpleyyyymd"
                ' This case has no month test, so the month line runs unconditionally and shows
                ' the converted value as it is.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    ' Day 10 is matched on its own here, not through a <= 10 test, so days 1 to 9
                    ' get no marker in this style.
                    If fday = 10 Then
                        ' fday 10 yields the converted text followed by "○" here, whereas case 4
                        ' puts the marker in front of the same day.
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        ' Days 1 to 9 also take this arm, because the chain tests equality with
                        ' 10, 20 and 30 only.
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' "年_月" writes the converted year and month with no tests at all.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "月_日" Then
                    ' The unmarked month opens the display, and the day follows in lblShowDay
                    ' under the trailing rule.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The year and month are written straight away. Only the day in lblShowYear
                    ' needs the equality chain.
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If

                ElseIf datesign = "年_日_月" Then
                    ' The year goes first and the month last in lblShowDay. The day in the middle
                    ' slot goes through the 10/20/30 chain.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' "月_年" writes two plain conversions with nothing to test, the month into the
                    ' first slot and the year into the last.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "日_月" Then
                    ' In "日_月" the month fills lblShowDay unmarked. The chain below decides
                    ' whether the day in lblShowYear ends with "○".
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If
                End If

            ' This case and cases 7, 14 and 15 shorten the year by taking characters out of its
            ' decimal text rather than by arithmetic, so 2005 gives "05" with its leading zero
            ' kept.
            Case 6
                ' Two-digit year, with month and day zero-padded below 10, e.g. 5 gives "05".
                dateformatsign = "yymmdd"
                If datesign = "年_月_日" Then
                    ' Substring(2, 2) keeps the third and fourth characters, so 2024 gives "24"
                    ' and a five-digit year such as 12345 gives "34". The >= 1000 guard means a
                    ' positive year always has at least four characters, so Substring cannot run
                    ' past the end. A year below 1000 (or negative) skips the assignment entirely,
                    ' and the year's slot keeps its earlier text.
                    If fyear >= 1000 Then
                        ' For fyear 1999 this writes "99" to lblShowYear.
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        ' Month padding does not depend on the year rule, so fmonth 3 still gives
                        ' "03" even when a year below 1000 leaves lblShowYear unchanged.
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' In "年_月" the year and month are handled independently. A year of 999 skips
                    ' its own write, but lblShowDay still receives the padded month.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    ' With datesign "年" and a year below 1000 nothing is written, so this branch
                    ' can leave all three labels as they were.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "月_日" Then
                    ' "月_日" never reads fyear, so the two-character rule has no effect here and
                    ' the result matches the "月_日" branch of case 2.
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
                ElseIf datesign = "日_月_年" Then
                    ' The shortened year goes into lblShowDay, the last slot. With fyear 2024,
                    ' fmonth 3 and fday 15 the slots read "15", "03" and "24".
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
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first, built from its third and fourth characters. Then the
                    ' month is padded into lblShowDay and the day is padded into lblShowMonth.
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
                ElseIf datesign = "月_年" Then
                    ' The padded month fills the first slot before the year test below, so it is
                    ' written even if the year write is skipped.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    ' In "月_年" the shortened year is the last part and goes into lblShowDay. A
                    ' year below 1000 leaves lblShowDay with its earlier text.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "日_月" Then
                    ' "日_月" does not involve the year and gives the same labels as the "日_月"
                    ' branch of case 2. For example, fday 9 and fmonth 12 give "09" and "12".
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
                End If

            ' Apart from the year handling, this case writes the same text as case 3 in every
            ' order.
            Case 7
                ' Two-digit year with month and day shown bare, so no threshold tests are needed
                ' for them.
                dateformatsign = "yymd"
                ' Under "年_月_日" with fyear 2024, fmonth 3 and fday 5 the slots read "24", "3" and
                ' "5".
                If datesign = "年_月_日" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' The month is written whether or not the year write above ran.
                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowDay.Text = fday
                ElseIf datesign = "年_月" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' The bare month goes to lblShowDay, the second and final part of "年_月".
                    Me.lblShowDay.Text = fmonth
                ElseIf datesign = "年" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "月_日" Then
                    ' Neither label here depends on fyear, so a year below 1000 makes no
                    ' difference in this order.
                    Me.lblShowYear.Text = fmonth
                    Me.lblShowDay.Text = fday
                ElseIf datesign = "日_月_年" Then
                    ' The two-character year goes to the last slot. If it is skipped for a small
                    ' year, lblShowDay still holds older text while the month and day are
                    ' refreshed.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowMonth.Text = fmonth
                    Me.lblShowYear.Text = fday
                ElseIf datesign = "年_日_月" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' In "年_日_月" the month is written to lblShowDay and the day to lblShowMonth,
                    ' both as bare digits.
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowMonth.Text = fday
                ElseIf datesign = "月_年" Then
                    ' The month opens the display, followed by the shortened year in lblShowDay
                    ' when fyear is 1000 or more.
                    Me.lblShowYear.Text = fmonth
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "日_月" Then
                    ' fmonth 10 and fday 1 give "10" in lblShowDay and "1" in lblShowYear.
                    Me.lblShowDay.Text = fmonth
                    Me.lblShowYear.Text = fday
                End If

            ' Relative to case 0, only the day arms change. The month padding and every slot
            ' assignment stay the same.
            Case 8
                ' Uppercase numerals with the month padded and the day not. Months 1 to 10 get
                ' "零", while the day arms below all write the bare numeral.
                dateformatsign = "bigyyyymmd"
                ' Example for "年_月_日": fmonth 10 and fday 20 give "零" plus the uppercase text for
                ' 10 in lblShowMonth, and the bare uppercase text for 20 in lblShowDay.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    ' Every arm of this day test writes the same text, so days 20 and 30 are not
                    ' marked in this style, unlike case 0.
                    If fday <= 10 Then
                        ' A day of 5 is written without a prefix here, whereas case 0 and case 9
                        ' both prefix it.
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' The padded month goes to lblShowDay, the only month write in this two-part
                    ' order.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    ' As in the other uppercase styles, the year is written with no prefix.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                ElseIf datesign = "月_日" Then
                    If fmonth <= 10 Then
                        ' The month takes the first slot, with its "零" prefix when it is 10 or
                        ' less.
                        Me.lblShowYear.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The year's uppercase text fills the last slot, the padded month the middle
                    ' slot and the unpadded day the first.
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first. The padded month lands in lblShowDay and the unpadded
                    ' day in lblShowMonth.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' For fmonth 7 the first slot gets "零" plus the uppercase text for 7, and the
                    ' year text follows in lblShowDay.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                ElseIf datesign = "日_月" Then
                    ' In "日_月" the month in lblShowDay is padded, while the day in lblShowYear
                    ' below is not.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                End If

            ' Relative to case 0, only the month arms change. Case 9 mirrors case 8, which pads
            ' the month and leaves the day bare.
            Case 9

                ' Uppercase numerals with the month bare and the day padded. The day follows the
                ' case 0 rule: 1 to 10, 20 and 30 get "零".
                dateformatsign = "bigyyyymdd"
                ' For fmonth 10 and fday 10 under "年_月_日", the month slot gets the bare uppercase
                ' text for 10 and the day slot gets "零" plus the same text.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        ' Both arms write the same text, so the month never carries "零" in this
                        ' style.
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        ' Days of 10 and below get the prefix here, and days 20 and 30 get it in
                        ' the two arms that follow.
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' The month is bare in this style, so "年_月" writes no prefix at all.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                ElseIf datesign = "月_日" Then
                    If fmonth <= 10 Then
                        ' The month opens the display unprefixed. Only the day in lblShowDay can
                        ' carry "零".
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' For fday 30 in this order the first slot reads "零" plus the uppercase text
                    ' for 30, and the year text sits in the last slot.
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The day's "零" rule is applied to the middle slot, lblShowMonth, and the bare
                    ' month goes to lblShowDay.
                    Me.lblShowYear.Text = Me.uppercase(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowMonth.Text = Me.uppercase(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' Under "月_年" nothing is prefixed, since the month is bare in this style and
                    ' the year is never prefixed.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fmonth)
                    End If
                    Me.lblShowDay.Text = Me.uppercase(fyear)
                ElseIf datesign = "日_月" Then
                    ' The bare month goes to lblShowDay. The day, which may carry "零", goes to
                    ' lblShowYear.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.uppercase(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "零" & Me.uppercase(fday)
                    Else
                        Me.lblShowYear.Text = Me.uppercase(fday)
                    End If
                End If

            ' This is case 2 with the day padding removed. The year and month are written exactly
            ' as there.
            Case 10
                ' Four-digit year with the month zero-padded below 10 and the day always bare.
                ' Both arms of each day test write the same value.
                dateformatsign = "yyyymmd"
                ' With fyear 2024, fmonth 3 and fday 5 this order gives "2024", "03" and "5".
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        ' Both arms write fday unchanged, so day 5 shows as "5".
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' "年_月" has no day, so its output is identical to the "年_月" branch of case 2.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = fyear
                ElseIf datesign = "月_日" Then
                    ' The month, padded below 10, goes to the first slot. fmonth 11 stays "11".
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The full year fills the last slot, the padded month the middle slot and the
                    ' bare day the first.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' Under "年_日_月", fmonth 2 and fday 25 give "02" in lblShowDay and "25" in
                    ' lblShowMonth.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                ElseIf datesign = "月_年" Then
                    ' This is identical to the "月_年" branch of case 2, since no day is involved.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    Me.lblShowDay.Text = fyear
                ElseIf datesign = "日_月" Then
                    ' The padded month fills lblShowDay, and the day in lblShowYear is written
                    ' bare.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                End If

            ' This is case 2 with the month padding removed, the counterpart of case 10.
            Case 11
                ' Four-digit year with the month always bare and the day zero-padded below 10,
                ' e.g. the 7th gives "07".
                dateformatsign = "yyyymdd"
                ' With fmonth 3 and fday 7 under "年_月_日", the middle slot reads "3" and the last
                ' slot "07".
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        ' Both arms assign fmonth unchanged.
                        Me.lblShowMonth.Text = fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        ' Only values below 10 are prefixed, so day 10 stays "10".
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' Only the day is padded in this style, so "年_月" writes the month bare,
                    ' matching case 3.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = fyear
                ElseIf datesign = "月_日" Then
                    If fmonth < 10 Then
                        ' The bare month opens the display, and the padded day ends it in
                        ' lblShowDay.
                        Me.lblShowYear.Text = fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The year goes in the last slot, the bare month in the middle and the padded
                    ' day in the first.
                    Me.lblShowDay.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' Under "年_日_月" the padded day sits in lblShowMonth and the bare month in
                    ' lblShowDay.
                    Me.lblShowYear.Text = fyear
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                ElseIf datesign = "月_年" Then
                    ' The output matches "月_年" in case 3, since that order has no day.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    Me.lblShowDay.Text = fyear
                ElseIf datesign = "日_月" Then
                    ' fmonth 1 and fday 1 give "1" in lblShowDay and "01" in lblShowYear.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                End If

            ' Relative to case 4, the day loses every marker while the month rule stays the same.
            Case 12
                ' Simplified numerals with months 1 to 10 marked by a leading "○". The day is
                ' never marked, because every arm of the day tests writes the bare numeral.
                dateformatsign = "bigsimpleyyyymmd"
                ' With fmonth 10 and fday 20, lblShowMonth gets "○" plus the upperChineseSimple
                ' text for 10, and lblShowDay gets the bare text for 20.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        ' fmonth 11 and 12 fail this test and are written bare below.
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        ' Days 20 and 30 reach their own arms but receive the same bare text as
                        ' every other day.
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' The month marker rule is applied to lblShowDay, the final slot in "年_月".
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "月_日" Then
                    If fmonth <= 10 Then
                        ' The marked month opens the display, and the day that follows in
                        ' lblShowDay is never marked.
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                    ' The Else arms in this order put their statement after a colon on the same
                    ' line. That form behaves the same as the separate-line Else used elsewhere.
                    If fmonth <= 10 Then
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else : Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    End If
                    ' The day in the first slot, lblShowYear, is written unmarked through every
                    ' arm.
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    Else : Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first, the marked month into lblShowDay and the unmarked day
                    ' into lblShowMonth.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    Else
                        Me.lblShowMonth.Text = Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' The month in the first slot can carry "○", but the year in the last slot
                    ' cannot.
                    If fmonth <= 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    End If
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "日_月" Then
                    ' In "日_月" the month in lblShowDay may be marked, while the day in lblShowYear
                    ' never is.
                    If fmonth <= 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fmonth)
                    Else
                        Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    End If
                    If fday <= 10 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    Else
                        Me.lblShowYear.Text = Me.upperChineseSimple(fday)
                    End If
                End If

            ' Relative to case 5, every day gains a leading "○". The month and the trailing rule
            ' for 10, 20 and 30 stay the same.
            Case 13
                ' Simplified numerals with the month never marked. Every day gets a leading "○",
                ' and days 10, 20 and 30 also get a trailing one.
                dateformatsign = "bigsimpleyyyymdd"
                ' Example: fday 20 gives "○", then the upperChineseSimple text for 20, then
                ' another "○". fday 3 gives only the leading one.
                If datesign = "年_月_日" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        ' Day 10 is matched by equality here, so it gets the marker on both sides,
                        ' unlike case 4, where it gets only the leading one.
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    Else
                        ' The leading "○" is added to every remaining day, two-digit days such as
                        ' 15 or 27 included, not only to single-digit ones.
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_月" Then
                    ' "年_月" has no day, so nothing is marked and the output equals the "年_月"
                    ' branch of case 5.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                ElseIf datesign = "年" Then
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "月_日" Then
                    ' The unmarked month goes to the first slot, and the day with its markers goes
                    ' to lblShowDay.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowDay.Text = "○" & Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The year and month are written without tests. The chain below places the
                    ' marked day in lblShowYear.
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowMonth.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first and the month last in lblShowDay. The marked day takes
                    ' the middle slot.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fyear)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    Else
                        Me.lblShowMonth.Text = "○" & Me.upperChineseSimple(fday)
                    End If
                ElseIf datesign = "月_年" Then
                    ' Like "年_月", this order has no day and writes two unmarked conversions.
                    Me.lblShowYear.Text = Me.upperChineseSimple(fmonth)
                    Me.lblShowDay.Text = Me.upperChineseSimple(fyear)
                ElseIf datesign = "日_月" Then
                    ' The month goes unmarked into lblShowDay, and the chain below marks the day
                    ' in lblShowYear.
                    Me.lblShowDay.Text = Me.upperChineseSimple(fmonth)
                    If fday = 10 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 20 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    ElseIf fday = 30 Then
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday) & "○"
                    Else
                        ' For fday 15 this gives "○" followed by the upperChineseSimple text for
                        ' 15 in the first slot.
                        Me.lblShowYear.Text = "○" & Me.upperChineseSimple(fday)
                    End If
                End If

            ' This is case 6 with the day padding removed. The year and month are handled exactly
            ' as there.
            Case 14
                ' Two-digit year with the month zero-padded below 10 and the day always bare.
                dateformatsign = "yymmd"
                ' With fyear 2024, fmonth 3 and fday 5 the slots read "24", "03" and "5".
                If datesign = "年_月_日" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        ' Both arms assign fday as it is.
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' The output matches the "年_月" branch of case 6, since that order has no day.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                ElseIf datesign = "年" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "月_日" Then
                    ' The padded month goes to the first slot and the bare day to the last. fyear
                    ' is not read.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowDay.Text = fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The shortened year goes to the last slot, while the padded month fills the
                    ' middle slot and the bare day the first.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowMonth.Text = "0" & fmonth
                    Else
                        Me.lblShowMonth.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first, the padded month into lblShowDay and the bare day into
                    ' lblShowMonth.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowMonth.Text = fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                ElseIf datesign = "月_年" Then
                    ' The padded month is written to lblShowYear before the guarded year write
                    ' into lblShowDay.
                    If fmonth < 10 Then
                        Me.lblShowYear.Text = "0" & fmonth
                    Else
                        Me.lblShowYear.Text = fmonth
                    End If
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "日_月" Then
                    ' fmonth 4 and fday 4 give "04" in lblShowDay and "4" in lblShowYear.
                    If fmonth < 10 Then
                        Me.lblShowDay.Text = "0" & fmonth
                    Else
                        Me.lblShowDay.Text = fmonth
                    End If
                    If fday < 10 Then
                        Me.lblShowYear.Text = fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                End If

            ' This is case 6 with the month padding removed, the counterpart of case 14.
            Case 15
                ' Two-digit year with the month bare and the day zero-padded below 10.
                dateformatsign = "yymdd"
                ' With fyear 1999, fmonth 3 and fday 7 the slots read "99", "3" and "07".
                If datesign = "年_月_日" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    ' The month is assigned without any test, so month 3 shows as "3" in this
                    ' style.
                    Me.lblShowMonth.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "年_月" Then
                    ' Only the year write can be skipped here. The bare month always reaches
                    ' lblShowDay.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowDay.Text = fmonth
                ElseIf datesign = "年" Then
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "月_日" Then
                    ' The bare month opens the display, and the padded day closes it in
                    ' lblShowDay.
                    Me.lblShowYear.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowDay.Text = "0" & fday
                    Else
                        Me.lblShowDay.Text = fday
                    End If
                ElseIf datesign = "日_月_年" Then
                    ' The two-character year goes into the last slot when fyear is 1000 or more.
                    ' The bare month and the padded day fill the middle and first slots.
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowMonth.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowYear.Text = "0" & fday
                    Else
                        Me.lblShowYear.Text = fday
                    End If
                ElseIf datesign = "年_日_月" Then
                    ' The year goes first, the bare month into lblShowDay and the padded day into
                    ' lblShowMonth.
                    If fyear >= 1000 Then
                        Me.lblShowYear.Text = CStr(fyear).Substring(2, 2)
                    End If
                    Me.lblShowDay.Text = fmonth
                    If fday < 10 Then
                        Me.lblShowMonth.Text = "0" & fday
                    Else
                        Me.lblShowMonth.Text = fday
                    End If
                ElseIf datesign = "月_年" Then
                    ' This matches the "月_年" branch of case 7, as this order has no day.
                    Me.lblShowYear.Text = fmonth
                    If fyear >= 1000 Then
                        Me.lblShowDay.Text = CStr(fyear).Substring(2, 2)
                    End If
                ElseIf datesign = "日_月" Then
                    ' fmonth 6 and fday 6 give "6" in lblShowDay and "06" in lblShowYear.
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
