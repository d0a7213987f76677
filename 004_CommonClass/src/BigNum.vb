''' <summary>
''' Turns a number into display text: Chinese uppercase numerals, Chinese currency wording, Chinese
''' digits read one by one, English amounts in words, per-mille text, or a plain Format pattern.
''' FormatString is the entry point and picks a converter from the format string. BigNumber, CmycurD
''' (reached through RMB) and RMBnum build Chinese text on Num_Str's digit table. EngishNumber
''' splits an amount into cents and three-digit groups and spells them with getfloat, getlong,
''' GetTens and getnum3. The module keeps no state between calls, and the functions wrapped in Try
''' log any exception through WriteErrorLogs and return an empty string.
''' </summary>
Public Module BigNum

    ''' <summary>
    ''' 注意：复合格式比如 0.000 千 ，须这样写 "0.000" & Trim(Lang.GetText("千")) 的方式，以便多语言使用。
    ''' </summary>
    ''' <param name="Value"></param>
    ''' <param name="mFormat"></param>
    ''' <param name="FormatPara"></param>
    ''' <param name="AddWord">人民币大写是否需要加文字："元","整"</param>
    ''' <remarks></remarks>
    Public Function FormatString(ByVal Value As Object, ByVal mFormat As String, ByVal FormatPara As Integer, Optional ByVal AddWord As Boolean = True) As String

        ' Any runtime error skips to the next statement, so a failing step leaves Value as it was,
        ' and whatever Value holds at the end is returned.
        On Error Resume Next
        Dim T As Integer
        Dim mvarValue, mvarFormat As String

        mvarValue = Val(Value)
        '数量小数位
        T = InStr(mvarValue, ".")
        If T > 0 Then
            T = IIf(Len(mvarValue) - T >= 3, Len(mvarValue) - T, 3)
            mvarFormat = "#0." & Replace(Space(T), " ", "0")
            mvarValue = Format(mvarValue, mvarFormat)
        Else
            mvarValue = mvarValue & ".000"
        End If
        T = InStr(mvarValue, ".")

        ' Multiplying by 10 and letting Format's percent multiply by 100 more gives per-mille:
        ' 0.0123 becomes 0.123, formats with "0.0%" as 12.3%, and is shown as 12.3‰.
        If InStr(mFormat, "‰") <> 0 Then
            '千分比
            Value = Val(Value) * 10
            mFormat = Replace(mFormat, "‰", "%")
            Value = Format(Value, mFormat)
            Value = Replace(Value, "%", "‰")
        Else
            ' The bracketed names choose a Chinese or English converter, and FormatPara is passed
            ' to each as its integer-digit width. For 人民币大写 it also sets isShort to True only when
            ' FormatPara is 1 or less.
            If mFormat = "<数字大写>" Then
                Value = BigNumber(Val(Value), FormatPara, True, True)
            ElseIf mFormat = "<人民币大写>" Then
                Value = RMB(Value, FormatPara, IIf(FormatPara > 1, False, True), AddWord, True)
            ElseIf mFormat = "<人民币大写(数字)>" Then
                Value = RMBnum(Value, FormatPara, True)
            ElseIf mFormat = "<英文大写金额>" Then
                Value = EngishNumber(Value, False)
            Else
                ' Any other text is an ordinary numeric pattern for Format, so "0.00" gives two
                ' decimals.
                Value = Format(Value, mFormat)
            End If

        End If
        FormatString = Value

    End Function


    ''' <summary>
    ''' 数字转大写：0＝零、百＝佰…
    ''' </summary>
    ''' <param name="num">浮点数</param>
    ''' <param name="iLen">小数位</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function BigNumber(ByRef num As Double, Optional ByRef iLen As Short = 0, Optional ByRef isShort As Boolean = True, Optional ByRef BigNum As Boolean = True) As String
        ' Builds the text as pairs of characters, each a digit from Num_Str followed by its place
        ' unit. When isShort is set it squeezes out the units of zero digits and repeated 零, then
        ' appends the fractional digits without units. For 1005 the pairs are 壹仟 零佰 零拾 伍点, the
        ' squeeze gives 壹仟零伍点, and dropping the final 点 leaves 壹仟零伍.
        Try
            Dim Sl As String
            Dim Cifs As Short
            Dim dblDecimal As Double
            Dim Lsl As String
            Dim str As String

            str = ""
            ' A positive iLen pads the integer part with leading zeros to at least iLen digits, so
            ' num 5 with iLen 4 becomes 零仟零佰零拾伍点, which the squeeze reduces to 零伍.
            If iLen > 0 Then
                Sl = New String("0", iLen)
                Lsl = Format(Int(num), Sl)
            Else
                Lsl = Int(num)
            End If

            '零到99999999999
            If Len(Lsl) > 12 Then BigNumber = "" : Exit Function
            For Cifs = 1 To Len(Lsl)
                str = str & Num_Str(Mid(Lsl, Cifs, 1), BigNum)
                ' The unit depends on the digit's place counted from the right. Place 1 gets 点 as
                ' the separator before any decimals, places 5 and 9 get 万 and 亿, and the others
                ' cycle through 拾, 佰 and 仟.
                Select Case Len(Lsl) - Cifs + 1
                    Case 1
                        str = str & "点"
                    Case 2, 6, 10
                        str = str & "拾"
                    Case 3, 7, 11
                        str = str & "佰"
                    Case 4, 8, 12
                        str = str & "仟"
                    Case 5
                        str = str & "万"
                    Case 9
                        str = str & "亿"
                End Select
            Next Cifs
            '替换
            If isShort Then
                ' Pairs start at odd positions, so stepping by 2 visits only digit characters. A 零
                ' keeps its unit only when that unit is 亿, 万 or 点, and otherwise becomes 零零. The
                ' last pair, the units digit with 点, is never visited.
                For Cifs = 1 To Len(str) - 2 Step 2
                    If Mid(str, Cifs, 1) = "零" Then
                        If InStr(Mid(str, Cifs, 2), "亿") > 0 Then
                            Mid(str, Cifs, 2) = "零亿"
                        ElseIf InStr(Mid(str, Cifs, 2), "万") > 0 Then
                            Mid(str, Cifs, 2) = "零万"
                        ElseIf InStr(Mid(str, Cifs, 2), "点") > 0 Then
                            Mid(str, Cifs, 2) = "零点"
                        Else
                            Mid(str, Cifs, 2) = "零零"
                        End If
                    End If
                Next Cifs
                ' Collapsing runs of 零, moving 零 behind 亿 and 万, and collapsing again leaves at
                ' most one 零 between nonzero digits. A 零 just before 点 is then removed.
                While InStr(str, "零零") <> 0
                    str = Replace(str, "零零", "零")
                End While
                str = Replace(str, "零亿", "亿零")
                str = Replace(str, "零万", "万零")
                While InStr(str, "零零") <> 0
                    str = Replace(str, "零零", "零")
                End While
                While InStr(str, "零点") <> 0
                    str = Replace(str, "零点", "点")
                End While
                str = Replace(str, "零整", "整")
                ' An all-zero 万 group leaves 亿万 behind: 100000000 squeezes to 壹亿万点, becomes 壹亿点
                ' here, and ends as 壹亿.
                str = Replace(str, "亿万", "亿")
                str = Replace(str, "亿零万", "亿")

                ' Zero comes out of the squeeze as a lone 点 and is restored to 零点. The later strip
                ' of the trailing 点 leaves 零.
                If str = "点" Then str = "零点"
            End If
            '计算小数位
            dblDecimal = num - Int(num)
            If dblDecimal > 0.0000000001 Then
                Lsl = Format(dblDecimal, "0." & New String("#", Len(Trim(Str(num))) - InStr(1, Trim(Str(num)), ".")))
                For Cifs = 3 To Len(Lsl)
                    str = str & Num_Str(Mid(Lsl, Cifs, 1), BigNum)
                Next Cifs
            End If
            ' A whole number has nothing after the separator, so the 点 left at the end is dropped.
            If Right(str, 1) = "点" Then
                str = Left(str, Len(str) - 1)
            End If
            ' With num 10 and iLen 2 the result 壹拾 is two characters ending in 拾, so it becomes
            ' 零壹拾.
            If Len(str) = 2 And Right(str, 1) = "拾" And iLen = 2 Then str = "零" & str

            ' Num_Str returns 零 in both tables, so lowercase output swaps it for ○ here, while the
            ' place units keep their uppercase forms.
            If BigNum Then
                BigNumber = str
            Else
                BigNumber = Replace(str, "零", "○", 1, -1, vbBinaryCompare)
            End If
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            BigNumber = ""
        End Try
    End Function

    ''' <summary>
    ''' Spells a currency amount by walking the amount in fen as a digit string and pairing each
    ''' digit with a unit from the tail of BasicWord. The counter i tracks how many zeros have been
    ''' passed, so a single 零 is written before the next nonzero digit. Negative input is prefixed
    ''' with 负 and is otherwise handled by its absolute value.
    ''' </summary>
    Private Function CmycurD(ByVal num As Double, ByRef _AddWord As Boolean) As String
        Dim BasicNum As String = "零壹贰叁肆伍陆柒捌玖"
        Dim BasicWord As String = "万仟佰拾亿仟佰拾万仟佰拾元角分"
        Dim Lsl As String = ""
        Dim Right As String = ""
        Dim sText As String = ""
        Dim LastLen As String = ""
        Dim Cifs As String = ""
        Dim i As Integer = 0, ii As Integer, iLength As Integer
        Dim num2 As Integer
        Dim strResult As String = ""

        If num < 0 Then strResult = "负"
        num = Math.Round(Math.Abs(num), 2) '先转成正数，与整型以兼容负数

        ' Rounding to two places and multiplying by 100 gives the amount in fen. The last two
        ' digits are then 角 and 分 and the third from the end is 元, so 12.5 becomes "1250".
        Right = CStr(num * 100)
        iLength = Right.Length
        ' BasicWord holds 15 units, up to the 万 above 亿, so a longer digit string cannot be
        ' labelled and 溢出 is returned.
        If iLength > 15 Then Return "溢出"
        ' Keeping only the last iLength units aligns unit ii with digit ii, so "1250" is labelled
        ' 拾元角分.
        BasicWord = BasicWord.Substring(15 - iLength)
        ii = 0
        While ii < iLength
            Lsl = Right.Substring(ii, 1)
            ' Positions iLength-3, -7, -11 and -15 hold 元, 万, 亿 and the top 万. Elsewhere a zero
            ' writes nothing and only increments i, and a nonzero digit after zeros is written as
            ' 零 plus the digit and its unit.
            num2 = Convert.ToInt32(Lsl)
            '当不是亿位万位个位的时候

            If ii <> iLength - 3 AndAlso ii <> iLength - 7 AndAlso ii <> iLength - 11 AndAlso ii <> iLength - 15 Then
                '如果数字是零,则LastLen为空,继续循环
                If Lsl = "0" Then
                    LastLen = ""
                    Cifs = ""
                    ' 加上以连续是零的次数
                    i += 1
                Else
                    '当数字不是零,但是前面有零的时候,则加上“零”
                    If Lsl <> "0" AndAlso i <> 0 Then
                        LastLen = ("零" + BasicNum.Substring(num2 * 1, 1))
                        Cifs = BasicWord.Substring(ii, 1)
                        ' 清零
                        i = 0
                    Else
                        '数字不是零,前面也不是零
                        LastLen = BasicNum.Substring(num2 * 1, 1)
                        Cifs = BasicWord.Substring(ii, 1)
                        ' 清零
                        i = 0
                    End If
                End If
            Else
                '当是亿位,万位或者个位的时候
                If Lsl <> "0" AndAlso i <> 0 Then
                    ' At these positions a nonzero digit is written as elsewhere. A zero writes
                    ' its unit unless three or more zeros precede it, which keeps an empty 万 group
                    ' out of the text.
                    LastLen = ("零" + BasicNum.Substring(num2 * 1, 1))
                    Cifs = BasicWord.Substring(ii, 1)
                    ' 清零
                    i = 0
                ElseIf Lsl <> "0" AndAlso i = 0 Then
                    LastLen = BasicNum.Substring(num2 * 1, 1)
                    Cifs = BasicWord.Substring(ii, 1)
                    ' 清零
                    i = 0
                ElseIf Lsl = "0" AndAlso i >= 3 Then
                    '如果数字是零,则LastLen为空,SText加上单位,是处理多个零的情况
                    LastLen = ""
                    Cifs = ""
                    ' 加上以连续是零的次数
                    i += 1
                ElseIf iLength >= 11 Then
                    '是处理亿和万的转换问题，只有连续是零超过3个时才会进行单
                    LastLen = ""
                    Cifs = BasicWord.Substring(ii, 1)
                    ' 加上以连续是零的次数
                    i += 1
                Else
                    LastLen = ""
                    Cifs = BasicWord.Substring(ii, 1)
                    ' 加上以连续是零的次数
                    i += 1
                End If
            End If
            '亿位和万位的处理
            If ii = iLength - 11 OrElse ii = iLength - 3 Then Cifs = BasicWord.Substring(ii, 1)
            sText = (sText + LastLen + Cifs)
            '结束了,看到最后.如果数字是 0 需要加上"整"
            If ii = iLength - 1 AndAlso Lsl = "0" Then
                sText = (sText + "整")
            End If
            ' Only advances ii by one; the value returned by Math.Max is discarded.
            Math.Max(Threading.Interlocked.Increment(ii), ii - 1)

        End While

        ' For zero the loop writes only 整, so the text is replaced outright with 零元整.
        If num = 0 Then
            sText = "零元整"
        End If

        ' With AddWord off an amount ending in 角 drops the 整, giving 壹拾贰元伍角 for 12.5. Amounts
        ' ending in 元整 keep it.
        If Not _AddWord AndAlso InStr(sText, "角整") > 0 Then
            sText = Replace(sText, "角整", "角")
        End If

        CmycurD = strResult & sText

    End Function

    ''' <summary>
    ''' 人民币大写
    ''' </summary>
    ''' <param name="num">浮点数</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function RMB(ByVal num As String, Optional ByRef iLen As Short = 0, Optional ByRef isShort As Boolean = False, Optional ByVal AddWord As Boolean = True, Optional ByRef BigNum As Boolean = True) As String
        Try

            If num.Trim = "" Then
                RMB = ""
                Exit Function
            End If
            RMB = CmycurD(Convert.ToDouble(num), AddWord)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            RMB = ""
        End Try
    End Function

    ''' <summary>
    ''' 数字转大写：0＝零、百＝佰…，最多保留两位小数，隐藏位是零的部分
    ''' </summary>
    ''' <param name="num">数字</param>
    ''' <param name="iLen">小数位</param>
    ''' <returns> </returns>
    ''' <remarks></remarks>
    Public Function RMBnum(ByRef num As String, Optional ByRef iLen As Short = 0, Optional ByRef BigNum As Boolean = True) As String
        ' Reads the amount digit by digit with no place units, writes 点 for the decimal point, and
        ' drops a decimal part of .00 entirely.
        Try

            If num.Trim = "" Then
                RMBnum = ""
                Exit Function
            End If
            ' Any value that Val reads as zero, including text that does not start with a number,
            ' returns 零 before formatting.
            If Val(num) = 0 Then
                RMBnum = "零"
                Exit Function
            End If
            Dim Sl As String
            Dim Cifs As Short
            Dim str As String
            Dim Lsl As String
            Dim temp As Short

            Lsl = String.Empty
            str = String.Empty
            ' The pattern pads the integer part with zeros to at least iLen digits and always
            ' shows two decimals, so 7 with iLen 3 becomes 007.00.
            If iLen < 1 Then
                Sl = "0.00"
            Else
                Sl = New String("0", iLen) & ".00"
            End If
            Lsl = Format(Val(num), Sl)
            Lsl = Left(Lsl, Len(Lsl) - 3) & Right(Lsl, 3)
            '零到99999999999
            If Len(Lsl) > 14 Then RMBnum = "" : Exit Function
            For Cifs = 1 To Len(Lsl)
                If Mid(Lsl, Cifs, 1) = "." Then
                    str = str & "点"
                Else
                    ' Every character other than the point is converted into the Short temp before
                    ' Num_Str looks it up. A minus sign fails here and ends in the catch, which
                    ' logs it, shows message 02001 and returns an empty string.
                    temp = Mid(Lsl, Cifs, 1)
                    str = str & Num_Str(temp, BigNum)
                End If
            Next Cifs
            ' Whole amounts end in 点零零, which becomes a space and is trimmed away. So 007.00 reads
            ' 零零柒, while 12.50 keeps its tail as 壹贰点伍零.
            str = Replace(str, "点零零", " ")

            If BigNum Then
                RMBnum = str.Trim
            Else
                RMBnum = Replace(str.Trim, "零", "○")
            End If
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "02001", "转换格式错误", "")
            RMBnum = ""
        End Try
    End Function

    ''' <summary>
    ''' 数字逐个转换为大写
    ''' </summary>
    ''' <param name="Num"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Num_Strs(ByRef num As Integer, Optional ByRef BigNum As Boolean = True) As String
        ' Reads num's decimal digits from left to right and joins their Num_Str numerals without
        ' units, so 105 gives 壹零伍.
        Try
            Dim Cifs As Integer
            Dim str As String

            str = ""
            For Cifs = 1 To Len(num.ToString)
                str = str & Num_Str(Val(Mid(num.ToString, Cifs, 1)), BigNum)

            Next Cifs

            Num_Strs = str
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Num_Strs = ""
        End Try

    End Function

    ''' <summary>
    ''' Maps one digit from 0 to 9 to its uppercase financial numeral when BigNum is set, or to its
    ''' plain numeral otherwise. Any other value keeps the initial empty string.
    ''' </summary>
    Private Function Num_Str(ByRef num As Short, Optional ByRef BigNum As Boolean = True) As String
        Try

            Num_Str = ""

            If BigNum Then
                Select Case num
                    Case 0
                        Num_Str = "零"
                    Case 9
                        Num_Str = "玖"
                    Case 8
                        Num_Str = "捌"
                    Case 7
                        Num_Str = "柒"
                    Case 6
                        Num_Str = "陆"
                    Case 5
                        Num_Str = "伍"
                    Case 4
                        Num_Str = "肆"
                    Case 3
                        Num_Str = "叁"
                    Case 2
                        Num_Str = "贰"
                    Case 1
                        Num_Str = "壹"
                End Select
            Else
                Select Case num
                    Case 0
                        Num_Str = "零"
                    Case 1
                        Num_Str = "一"
                    Case 2
                        Num_Str = "二"
                    Case 3
                        Num_Str = "三"
                    Case 4
                        Num_Str = "四"
                    Case 5
                        Num_Str = "五"
                    Case 6
                        Num_Str = "六"
                    Case 7
                        Num_Str = "七"
                    Case 8
                        Num_Str = "八"
                    Case 9
                        Num_Str = "九"

                End Select

            End If

            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Num_Str = ""
        End Try
    End Function

    ''' <summary>
    ''' Builds the English amount from two pieces. The cents come from the two decimal digits
    ''' getfloat returns. The integer part is split into three-digit groups, stored lowest first in
    ''' n2l, each spelled by getnum3 and tagged with Thousand, Million, Billion or Trillion.
    ''' </summary>
    Public Function EngishNumber(ByVal n As String, Optional ByRef BigText As Boolean = False) As String
        Try

            '*********************************************
            '* Convert the cents in the style of english *
            '*********************************************
            Dim Cents As String
            Dim dx As String
            dx = getfloat(n)
            ' GetTens turns the two cent digits into words: 05 gives Five, 50 gives Fifty, and 00
            ' gives an empty string, which adds no cents phrase.
            Cents = GetTens(dx)
            Dim and_ As String
            and_ = " And "
            Select Case Cents
                Case ""
                Case "One"
                    Cents = and_ + "One Cents"
                Case Else
                    Cents = and_ + Cents + " Cents"
            End Select
            ' Only is appended in every case, including a zero amount.
            Cents = Cents + " Only "

            '************************************************
            '* Convert the numbers part in the style of eng *
            '************************************************
            Dim n2l(6) As String
            Dim i, n2i As Long
            Dim n2 As Double
            n2 = Double.Parse(n)
            ' An integer part of 0 leaves the words to the cents alone, so 0.54 reads Fifty Four
            ' Cents Only once the leading And is cut.
            If getlong(n) = "0" Then
                n2l(0) = "" 'we won't ignore 0.xx, such as 0.54
            Else
                ' Each pass spells the lowest remaining three digits into n2l(i) and divides by
                ' 1000. If the rest is below 1000, it is spelled in front with the scale word for
                ' index i; otherwise only the scale word is added and the next pass spells that
                ' group. For 1234.56, 234 gives Two Hundred And Thirty Four, and 1.23456 adds One
                ' Thousand in front.
                Do
                    n2i = Long.Parse(getlong(n2.ToString)) Mod 1000
                    n2l(i) = getnum3(n2i)
                    n2 = n2 / 1000
                    If Long.Parse(getlong(n2.ToString)) < 1000 And Long.Parse(getlong(n2.ToString)) > 0 Then
                        Select Case i
                            Case 0
                                n2l(i) = getnum3(Long.Parse(getlong(n2.ToString))) + " Thousand " + n2l(i)
                            Case 1
                                n2l(i) = getnum3(Long.Parse(getlong(n2.ToString))) + " Million " + n2l(i)
                            Case 2
                                n2l(i) = getnum3(Long.Parse(getlong(n2.ToString))) + " Billion " + n2l(i)
                            Case 3
                                n2l(i) = getnum3(Long.Parse(getlong(n2.ToString))) + " Trillion " + n2l(i)
                            ' No scale word exists beyond index 3, so the group is marked and the
                            ' whole result is blanked further down.
                            Case Else
                                n2l(i) = " the number is too large!!!"
                        End Select
                    ElseIf Long.Parse(getlong(n2.ToString)) >= 1000 Then
                        Select Case i
                            Case 0
                                n2l(i) = " Thousand " + n2l(i)
                            Case 1
                                n2l(i) = " Million " + n2l(i)
                            Case 2
                                n2l(i) = " Billion " + n2l(i)
                            Case 3
                                n2l(i) = " Trillion " + n2l(i)
                            Case Else
                                n2l(i) = " the number is too large!!!"

                        End Select
                    End If
                    ' Advances i by one; the value returned by Math.Max is discarded.
                    Math.Max(Threading.Interlocked.Increment(i), i - 1)
                Loop While n2 >= 1000
            End If
            Dim str As String
            ' Groups are joined from highest to lowest. One pass of replacing double spaces with
            ' single ones closes the gaps left by getnum3's padded words, and LTrim removes the
            ' leading space.
            str = LTrim(Replace(n2l(5) + n2l(4) + n2l(3) + n2l(2) + n2l(1) + n2l(0) + Cents, "  ", " "))

            If InStr(str, " the number is too large!!!") > 0 Then str = ""
            ' A zero amount leaves only Only, which becomes Zero Only.
            If str.Trim = "Only" And Val(n) = 0 Then str = "Zero Only"

            ' With no integer words the text starts with the cents' And, so its three letters are
            ' cut and the following space stays.
            If Microsoft.VisualBasic.Left(str, 3).Trim = "And" Then
                str = Microsoft.VisualBasic.Right(str, Len(str) - 3)
            End If
            If BigText Then str = UCase(str)
            EngishNumber = str
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            EngishNumber = ""
        End Try

    End Function


    ''' <summary>
    ''' Spells one group from 0 to 999 by replacing digit characters with words: 305 gives Three
    ''' Hundred And Five, 17 gives Seventeen, and 0 gives an empty string. And is written only after
    ''' a hundreds digit, and values outside 0 to 999 give an empty string.
    ''' </summary>
    Private Function getnum3(ByVal n As Integer) As String

        Dim str As String
        str = n.ToString
        Dim hundred(3) As String
        Dim hs As String
        hs = ""
        If n >= 100 And n < 1000 Then
            hundred(0) = (str.Substring(0, 1)).Replace("0", "").Replace("1", "One Hundred ").Replace("2", "Two Hundred ").Replace("3", "Three Hundred ").Replace("4", "Four Hundred ").Replace("5", "Five Hundred ").Replace("6", "Six Hundred ").Replace("7", "Seven Hundred ").Replace("8", "Eight Hundred ").Replace("9", "Nine Hundred ")

            If str.Substring(1, 1) = "1" Then
                hs = (str.Substring(1, 2)).Replace("10", "And Ten ").Replace("11", "And Eleven ").Replace("12", "And Twelve ").Replace("13", "And Thirteen ").Replace("14", "And Fourteen ").Replace("15", "And Fifteen ").Replace("16", "And Sixteen ").Replace("17", "And Seventeen ").Replace("18", "And Eighteen ").Replace("19", "And Nineteen ")
            ElseIf str.Substring(1, 1) = "0" Then
                hs = (str.Substring(1, 2)).Replace("00", "").Replace("01", "And One ").Replace("02", "And Two ").Replace("03", "And Three ").Replace("04", "And Four ").Replace("05", "And Five ").Replace("06", "And Six ").Replace("07", "And Seven ").Replace("08", "And Eight ").Replace("09", "And Nine ")
            Else
                hundred(1) = (str.Substring(1, 1)).Replace("2", "And Twenty ").Replace("3", "And Thirty ").Replace("4", "And Forty ").Replace("5", "And Fifty ").Replace("6", "And Sixty ").Replace("7", "And Seventy ").Replace("8", "And Eighty ").Replace("9", "And Ninety ")
                hundred(2) = (str.Substring(2, 1)).Replace("0", "").Replace("1", " One ").Replace("2", " Two ").Replace("3", " Three ").Replace("4", " Four ").Replace("5", " Five ").Replace("6", " Six ").Replace("7", " Seven ").Replace("8", " Eight ").Replace("9", " Nine ")
                hs = hundred(1) + hundred(2)
            End If

        ElseIf n < 100 And n >= 10 Then
            hundred(0) = ""
            If str.Substring(0, 1) = "1" Then
                hs = (str.Substring(0, 2)).Replace("10", "Ten ").Replace("11", "Eleven ").Replace("12", "Twelve ").Replace("13", "Thirteen ").Replace("14", "Fourteen ").Replace("15", "Fifteen ").Replace("16", "Sixteen ").Replace("17", "Seventeen ").Replace("18", "Eighteen ").Replace("19", "Nineteen ")

            Else
                hundred(1) = (str.Substring(0, 1)).Replace("2", "Twenty ").Replace("3", "Thirty ").Replace("4", "Forty ").Replace("5", "Fifty ").Replace("6", "Sixty ").Replace("7", "Seventy ").Replace("8", "Eighty ").Replace("9", "Ninety ")
                hundred(2) = (str.Substring(1, 1)).Replace("0", "").Replace("1", " One ").Replace("2", " Two ").Replace("3", " Three ").Replace("4", " Four ").Replace("5", " Five ").Replace("6", " Six ").Replace("7", " Seven ").Replace("8", " Eight ").Replace("9", " Nine ")
                hs = hundred(1) + hundred(2)
            End If
        ElseIf n >= 0 And n < 10 Then
            hundred(0) = ""
            hundred(1) = ""
            hundred(2) = (str.Substring(0, 1)).Replace("0", "").Replace("1", " One ").Replace("2", " Two ").Replace("3", " Three ").Replace("4", " Four ").Replace("5", " Five ").Replace("6", " Six ").Replace("7", " Seven ").Replace("8", " Eight ").Replace("9", " Nine ")
            hs = hundred(1) + hundred(2)
        End If
        getnum3 = hundred(0) + hs


    End Function


    ''' <summary>
    ''' Returns the text before the first point without rounding, or the whole text when there is no
    ''' point, so 1234.56 gives 1234.
    ''' </summary>
    Private Function getlong(ByVal n As String) As String
        Dim C As String
        Dim s As String()
        C = n
        s = C.Split(".")
        getlong = s(0)
    End Function

    Public Function GetHundreds(ByVal MyNumber As String) As String
        ' Spells up to three digits. Zero gives an empty string, shorter text is left-padded with
        ' zeros, and longer text keeps only its last three characters. So 45 gives Forty Five and
        ' 7 gives Seven.
        Try

            Dim Result As String = ""
            ' Convert the hundreds place.
            If Val(MyNumber) = 0 Then GetHundreds = "" : Exit Function
            MyNumber = Right("000" & MyNumber, 3)
            ' Convert the hundreds place.
            If Mid(MyNumber, 1, 1) <> "0" Then
                Result = GetDigit(CDbl(Mid(MyNumber, 1, 1))) & " Hundred "
            End If

            ' Convert the tens and ones place.
            If Mid(MyNumber, 2, 1) <> "0" Then
                Result = Result & GetTens(Mid(MyNumber, 2))
            Else
                Result = Result & GetDigit(CDbl(Mid(MyNumber, 3)))
            End If
            GetHundreds = Result
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            GetHundreds = ""
        End Try
    End Function

    ''' <summary>
    ''' Returns the two digits after the point once the ###0.00 pattern has rounded the value to two
    ''' places, so 12.5 gives 50 and 7 gives 00. Text made only of digits first gets .00 appended.
    ''' </summary>
    Private Function getfloat(ByVal n As String) As String
        If n.Replace("0", "").Replace("1", "").Replace("2", "").Replace("3", "").Replace("4", "").Replace("5", "").Replace("6", "").Replace("7", "").Replace("8", "").Replace("9", "") = "" Then
            n = n + ".00"
        End If
        n = Format(Val(n), "###0.00")
        Dim C As String
        Dim s As String()
        C = n
        s = C.Split(".")
        getfloat = Mid(s(1), 1, 2)
    End Function

    Public Function GetTens(ByVal TensText As String) As String
        ' Expects two characters. A leading 1 selects the teen word for the whole value; otherwise
        ' the tens word is followed by GetDigit of the last character. So 05 gives Five and 50
        ' gives Fifty with a trailing space.
        Try

            Dim Result As String

            Result = ""           ' Initialize result to a zero string.
            ' Test if Tens value is between 10 and 19.
            If Val(Microsoft.VisualBasic.Left(TensText, 1)) = 1 Then
                Select Case Val(TensText)
                    Case 10 : Result = "Ten"
                    Case 11 : Result = "Eleven"
                    Case 12 : Result = "Twelve"
                    Case 13 : Result = "Thirteen"
                    Case 14 : Result = "Fourteen"
                    Case 15 : Result = "Fifteen"
                    Case 16 : Result = "Sixteen"
                    Case 17 : Result = "Seventeen"
                    Case 18 : Result = "Eighteen"
                    Case 19 : Result = "Nineteen"
                    Case Else
                End Select
            Else
                ' If value between 20-99...
                Select Case Val(Microsoft.VisualBasic.Left(TensText, 1))
                    Case 2 : Result = "Twenty "
                    Case 3 : Result = "Thirty "
                    Case 4 : Result = "Forty "
                    Case 5 : Result = "Fifty "
                    Case 6 : Result = "Sixty "
                    Case 7 : Result = "Seventy "
                    Case 8 : Result = "Eighty "
                    Case 9 : Result = "Ninety "
                    Case Else
                End Select
                Result = Result & GetDigit(Val(Microsoft.VisualBasic.Right(TensText, 1)))
                ' Retrieve ones place.
            End If
            GetTens = Result
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            GetTens = ""
        End Try
    End Function


    Public Function GetDigit(ByVal Digit As Double) As String
        ' Any value other than 1 to 9, including 0, gives an empty string, which lets callers
        ' leave out a zero ones digit.
        Try

            Dim Result As String

            Result = ""           ' Initialize result to a zero string.
            Select Case Val(Digit)
                Case 1 : Result = "One"
                Case 2 : Result = "Two"
                Case 3 : Result = "Three"
                Case 4 : Result = "Four"
                Case 5 : Result = "Five"
                Case 6 : Result = "Six"
                Case 7 : Result = "Seven"
                Case 8 : Result = "Eight"
                Case 9 : Result = "Nine"
                Case Else
                    Result = ""
            End Select
            GetDigit = Result
            Exit Function
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            GetDigit = ""
        End Try
    End Function

End Module
