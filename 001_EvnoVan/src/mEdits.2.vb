' An editing control with two faces: a RichTextBox (rbMyTextBox) takes input, and a label
' (lblmyHideLabel) shows the formatted result. The two swap visibility as the user clicks in and
' commits. Clicking the label calls hideClick, which shows and focuses the text box; while the
' user types, TextChanged filters characters according to showMode. Pressing Enter or leaving the
' box runs getMyTextBoxEvents, which rounds and formats the number, optionally converts it through
' BigNum, adds prefix and postfix, and shows the label again; when FExpression is empty it also
' stores the plain value in Fun.tActEdit(Me.Tag). Property setters turn enums into string codes in
' private fields (getModes, getChanges, choseType) that those handlers compare against, and every
' change of label text re-applies the mFonts base font before any shrinking.
Imports CommonClass

Public Class mEdits

    Private Enum FormatType
        f0
        f1
        f2
        f3
        f4
        f5
        f6
        f7
        f8
        f9
    End Enum
    Private Enum AlignH
        Left
        Center
        Right
    End Enum
    Private Enum AlignV
        Top
        Minddle
        Bottom
    End Enum
    Private Enum RType
        r0
        r1
        r2
        r3
        r4
    End Enum
    ''' <summary>
    ''' Holds eight Format patterns; ReturnRoundValue fills s0 to s7, and getFormatVal maps FFormats
    ''' 2 to s0 through 9 to s7, so the field order must follow the FFormats numbering.
    ''' </summary>
    Private Structure FormatStyle
        Dim s0 As String
        Dim s1 As String
        Dim s2 As String
        Dim s3 As String
        Dim s4 As String
        Dim s5 As String
        Dim s6 As String
        Dim s7 As String
    End Structure
    ''' <summary>
    ''' 数值改变后事件
    ''' </summary>
    ''' <remarks></remarks>
    Public Event ValueChanged As EventHandler
    ''' <summary>
    ''' Raised both when the label is clicked and when the text box gains focus.
    ''' </summary>
    Public Event MonthCalVisible As EventHandler
    ''' <summary>
    ''' 显示模式
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum modes As Integer
        none = 0
        money = 1
        num = 2
        Englishword = 3
    End Enum
    ''' <summary>
    ''' 文字模式
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum moneyChanges As Integer
        none = 0
        ChineseBig = 1
        NumBig = 2
        EnglishBig = 3
        ChineseBigNum = 4
    End Enum
    ''' <summary>
    ''' 前缀显示类型
    ''' </summary>
    ''' <remarks></remarks>
    Public Enum prefixType As Integer
        none = 0
        RMBsign = 1
        Dollorsign = 2
        RMBword = 3
        Dollorword = 4
        Poundsign = 5
        Poundword = 6
        RMBBigWord = 7
        USDsign = 8
        GBPsign = 9
        SGDsign = 10
        SGDword = 11
        JPYsign = 12
        JPYword = 13
        EURsign = 14
        EURword = 15
        HKDsign = 16
        HKDword = 17
        AUDsign = 18
        AUDword = 19
        SEKsign = 20
        SEKword = 21
    End Enum
    ''' <summary>
    ''' Yes (0) makes AddWord True and No (1) makes it False; AddWord reaches BigNum.FormatString
    ''' only in the CB money conversion.
    ''' </summary>
    Public Enum haveWords As Integer
        Yes = 0
        No = 1
    End Enum
    ''' <summary>
    ''' Read only in mEdits_Load: True starts with the text box hidden and the label disabled, while
    ''' False enables the text box and shows the label only when the text box lacks focus.
    ''' </summary>
    Public canEdit As Boolean = True
    Dim texts As String = ""
    ''' <summary>
    ''' Set by sMode: True for money and num modes, False for none and Englishword.
    ''' </summary>
    Public choose As Boolean
    ''' <summary>
    ''' Prefix text picked by sPrefix and matched literally by choosePre; "null" (prefixType.none)
    ''' and the initial empty value match no currency, which lets getDefine apply instead.
    ''' </summary>
    Dim choseType As String = ""
    ''' <summary>
    ''' Custom prefix, prepended by choosePre only when choseType matches none of the currency
    ''' texts.
    ''' </summary>
    Public getDefine As String = ""
    ''' <summary>
    ''' Appended to the label after the prefix, and only when the committed text is non-blank with a
    ''' non-zero Val.
    ''' </summary>
    Public getPostfix As String = ""
    ''' <summary>
    ''' Conversion code from sChange ("null", "CB", "NB", "EB", "CBN") read by gChanges; while it
    ''' stays empty, gChanges leaves the label alone.
    ''' </summary>
    Dim getChanges As String = ""
    ''' <summary>
    ''' Input filter code from sMode read by rbMyTextBox_TextChanged; empty or "null" means no
    ''' filtering.
    ''' </summary>
    Dim getModes As String = ""
    ''' <summary>
    ''' Passed unchanged as the third argument of each BigNum.FormatString call in gChanges.
    ''' </summary>
    Public BigNumPara As Integer = 0
    Dim AddWord As Boolean = True
    Private bColor As Color
    ''' <summary>
    ''' strmodes, strChange and strprefix keep the enum's number as text, and their getters turn it
    ''' back with CInt.
    ''' </summary>
    Dim strmodes As String
    Dim strChange As String
    Dim strprefix As String
    Dim strpostfix As String
    ''' <summary>
    ''' Two-digit alignment code, vertical digit first, then horizontal; 1 &amp; 1 concatenates to
    ''' "11", middle-center, but the label is aligned only when WordAlign is set, because aLocation
    ''' runs only from that setter.
    ''' </summary>
    Dim sLocation As String = 1 & 1
    Dim shaveWord As Integer
    ''' <summary>
    ''' Index into getNowFormatVal's patterns: F0 to F3 have no separators, F4 to F7 use hyphens;
    ''' even values pad month and day to two digits, odd values do not.
    ''' </summary>
    Public Enum eNowFmt As Integer
        F0 = 0
        F1 = 1
        F2 = 2
        F3 = 3
        F4 = 4
        F5 = 5
        F6 = 6
        F7 = 7
    End Enum
    Public Enum mlines As Integer
        lines = 0
        lineOne = 1
    End Enum
    ''' <summary>
    ''' 是否大段落
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsLock() As Boolean = False
    ''' <summary>
    ''' 	是否可触发主键
    ''' </summary>
    ''' <remarks></remarks>
    Public Property GID() As String = ""
    ''' <summary>
    ''' 输出对象名
    ''' </summary>
    ''' <remarks></remarks>
    Private _Name As String = ""
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    ''' <summary>
    ''' 取值表达式
    ''' </summary>
    ''' <remarks></remarks>
    Public Property FExpression() As String = ""
    ''' <summary>
    ''' 是否触发
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsTap() As Boolean

    ''' <summary>
    ''' 是否打印
    ''' </summary>
    ''' <remarks></remarks>
    Public Property IsPrint() As Boolean = True
    ''' <summary>
    ''' 内容
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property context() As String
        Get
            Return texts
        End Get
        Set(ByVal value As String)
            texts = value
            ' Assigning the text box text runs its TextChanged handler when the text differs, so
            ' the active input filter also applies to values set in code.
            ShowContext(value)
        End Set
    End Property
    ''' <summary>
    ''' 背景颜色
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property backgroudColor() As System.Drawing.Color
        Get
            Return bColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            bColor = value
            ' Only the label's BackColor is changed; the text box is not touched.
            backColors(value)
        End Set
    End Property
    ''' <summary>
    ''' 显示模式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property showMode() As modes
        Get
            Return CInt(strmodes)
        End Get
        Set(ByVal value As modes)
            ' Stores the enum's number as text; sMode then sets the getModes code that the
            ' TextChanged handler acts on.
            strmodes = value
            sMode(value)
        End Set
    End Property
    ''' <summary>
    ''' 金额转换
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property moneyChangeMode() As moneyChanges
        Get
            Return CInt(strChange)
        End Get
        Set(ByVal value As moneyChanges)
            strChange = value
            sChange(value)
        End Set
    End Property
    ''' <summary>
    ''' 签名类型
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property prefix() As prefixType
        Get
            Return CInt(strprefix)
        End Get
        Set(ByVal value As prefixType)
            strprefix = value
            sPrefix(value)
        End Set
    End Property
    ''' <summary>
    ''' 后缀
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property postfix() As String
        Get
            Return strpostfix
        End Get
        Set(ByVal value As String)
            strpostfix = value
            spostfix(value)
        End Set
    End Property
    ''' <summary>
    ''' 位置
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property WordAlign() As String
        Get
            Return sLocation
        End Get
        Set(ByVal value As String)
            ' Codes other than the nine two-digit pairs of 0 to 2 are stored, but they leave the
            ' label's alignment as it was.
            sLocation = value
            aLocation(value)
        End Set
    End Property
    Public Property haveWord() As haveWords
        Get
            Return shaveWord
        End Get
        Set(ByVal value As haveWords)
            shaveWord = value
            wordAdd(value)
        End Set
    End Property
    ''' <summary>
    ''' Values other than 0 and 1 leave AddWord unchanged.
    ''' </summary>
    Private Sub wordAdd(ByVal str As Integer)
        Select Case str
            Case 0
                AddWord = True
            Case 1
                AddWord = False
        End Select
    End Sub
    ''' <summary>
    ''' 取整范围
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _FRound As Integer
    ''' <summary>
    ''' Rounding mode read by ReturnRoundValue: 0 none, 1 half away from zero via ReturnRound, 2
    ''' ceiling, 3 floor, 4 ReturnBankRound; other values write back the comma-cleaned text without
    ''' rounding.
    ''' </summary>
    Public Property FRounds() As Integer
        Get
            Return _FRound
        End Get
        Set(ByVal value As Integer)
            _FRound = value
        End Set
    End Property
    ''' <summary>
    ''' 取整方式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _FFormat As Integer
    ''' <summary>
    ''' Output format read by ReturnRoundValue and getFormatVal: 0 and 1 give a whole number, 2 to 5
    ''' give one to four decimals, 6 to 9 give one to four decimals with thousands grouping; 6 to 9
    ''' also make rbMyTextBox_Num group the integer part while typing.
    ''' </summary>
    Public Property FFormats() As Integer
        Get
            Return _FFormat
        End Get
        Set(ByVal value As Integer)
            _FFormat = value
        End Set
    End Property
    ''' <summary>
    ''' 是否编号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _FAutoID As Boolean = False
    Public Property FAutoID() As Boolean
        Get
            Return _FAutoID
        End Get
        Set(ByVal value As Boolean)
            _FAutoID = value
        End Set
    End Property
    ''' <summary>
    ''' 是否自动缩放
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _IsFontAutoZoom As Boolean = False
    ''' <summary>
    ''' setFontZoom checks this before IsFontAutoFit, so it wins when both are True; it also stops
    ''' TextChanged from calling Fun.setRictTextBox and makes hideClick select all the text.
    ''' </summary>
    Public Property IsFontAutoZoom() As Boolean
        Get
            Return _IsFontAutoZoom
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoZoom = value
        End Set
    End Property
    ''' <summary>
    ''' 是否自动适应
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _IsFontAutoFit As Boolean = False
    ''' <summary>
    ''' Also decides in getMyTextBoxEvents whether the label text goes through Fun.ResetString or
    ''' only loses its line feeds.
    ''' </summary>
    Public Property IsFontAutoFit() As Boolean
        Get
            Return _IsFontAutoFit
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoFit = value
        End Set
    End Property
    ''' <summary>
    ''' 是否是当前日期时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _FNow As Boolean = False
    ''' <summary>
    ''' This setter and the FNowFormat setter both call ReturnFNow, so whichever is set last fills
    ''' the text using the current pair of values.
    ''' </summary>
    Public Property FNow() As Boolean
        Get
            Return _FNow
        End Get
        Set(ByVal value As Boolean)
            _FNow = value
            ReturnFNow()
        End Set
    End Property
    ''' <summary>
    ''' 当前日期时间格式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _FNowFormat As Integer
    Public Property FNowFormat() As Integer
        Get
            Return _FNowFormat
        End Get
        Set(ByVal value As Integer)
            _FNowFormat = value
            ReturnFNow()
        End Set
    End Property
    Private _FTab As Integer
    Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal value As Integer)
            _FTab = value
        End Set
    End Property
    ''' <summary>
    ''' Overwrites both the text box and the label with the formatted current date; while FNow is
    ''' False, format changes leave existing text alone.
    ''' </summary>
    Private Sub ReturnFNow()
        If _FNow Then
            rbMyTextBox.Text = getNowFormatVal(_FNowFormat)
            lblmyHideLabel.Text = rbMyTextBox.Text
        End If
    End Sub
    ''' <summary>
    ''' 获取当前时间格式化
    ''' </summary>
    ''' <param name="_t"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function getNowFormatVal(ByVal _t As eNowFmt) As String
        Try
            Dim s As String = ""
            ' Values outside F0 to F7 match no case and yield an empty string; the M and d
            ' patterns drop leading zeros, so month 3 and day 5 end F1 as "35" rather than "0305".
            Select Case _t
                Case eNowFmt.F0
                    s = Format(Now, "yyyyMMdd")
                Case eNowFmt.F1
                    s = Format(Now, "yyyyMd")
                Case eNowFmt.F2
                    s = Format(Now, "yyMMdd")
                Case eNowFmt.F3
                    s = Format(Now, "yyMd")
                Case eNowFmt.F4
                    s = Format(Now, "yyyy-MM-dd")
                Case eNowFmt.F5
                    s = Format(Now, "yyyy-M-d")
                Case eNowFmt.F6
                    s = Format(Now, "yy-MM-dd")
                Case eNowFmt.F7
                    s = Format(Now, "yy-M-d")
            End Select
            Return s
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' Called only after Ceiling or Floor, whose results are whole, so the decimals come from the
    ''' pattern alone: Floor of 1234.56 with FFormats 7 gives 1234, then "1,234.00". FFormats 0, 1
    ''' or above 9, and any Format failure, return r unchanged.
    ''' </summary>
    Private Function getFormatVal(ByVal r As String, ByVal _FType As FormatStyle) As String
        Try
            Select Case _FFormat
                Case 0, 1
                Case 2
                    r = Format(Val(r), _FType.s0)
                Case 3
                    r = Format(Val(r), _FType.s1)
                Case 4
                    r = Format(Val(r), _FType.s2)
                Case 5
                    r = Format(Val(r), _FType.s3)
                Case 6
                    r = Format(Val(r), _FType.s4)
                Case 7
                    r = Format(Val(r), _FType.s5)
                Case 8
                    r = Format(Val(r), _FType.s6)
                Case 9
                    r = Format(Val(r), _FType.s7)
            End Select
            Return r
        Catch ex As Exception
            Return r
        End Try
    End Function
    Public Sub ReturnRoundValue()
        Try
            Dim autoFormatedString As String = rbMyTextBox.Text
            ' Grouping commas are passed to Fun.StringCleaner before the numeric test; non-numeric
            ' text exits and leaves both controls as they are.
            autoFormatedString = Fun.StringCleaner(autoFormatedString, ",")
            If Not IsNumeric(autoFormatedString) Then Exit Sub

            ' Zero exits early, so "0" is never padded to a form such as "0.00".
            If Val(autoFormatedString) = 0 Then Exit Sub

            Dim tFormat As FormatStyle
            tFormat.s0 = "0.0"
            tFormat.s1 = "0.00"
            tFormat.s2 = "0.000"
            tFormat.s3 = "0.0000"
            tFormat.s4 = "#,##0.0"
            tFormat.s5 = "#,##0.00"
            tFormat.s6 = "#,##0.000"
            tFormat.s7 = "#,##0.0000"
            Select Case _FRound
                Case 0
                    ' With no rounding the cleaned copy is discarded, so any grouping commas stay
                    ' in the text box.
                    Exit Sub
                Case 1
                    Select Case _FFormat
                        Case 0, 1
                            ' ReturnRound with zero digits cuts the fraction to nothing but keeps
                            ' the point: 2.7 plus 0.5 is 3.2, giving "3."; that is why the result
                            ' is then passed to Fun.StringCleaner with ".". An exact half such as
                            ' 2.5 becomes 3, whose text has no point.
                            autoFormatedString = ReturnRound(Val(autoFormatedString), 0)
                            autoFormatedString = Fun.StringCleaner(autoFormatedString, ".")
                        Case 2
                            ' ReturnRound returns text cut to the digits, Val turns it back into a
                            ' number and Format pads it: 2.3 at FFormats 3 becomes 2.305, cut to
                            ' "2.30", then formatted "2.30".
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 1)), tFormat.s0)
                        Case 3
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 2)), tFormat.s1)
                        Case 4
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 3)), tFormat.s2)
                        Case 5
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 4)), tFormat.s3)
                        Case 6
                            ' FFormats 6 to 9 repeat 2 to 5 with grouped patterns: 1234.56 at
                            ' FFormats 6 becomes 1234.61, cut to "1234.6", then formatted
                            ' "1,234.6".
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 1)), tFormat.s4)
                        Case 7
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 2)), tFormat.s5)
                        Case 8
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 3)), tFormat.s6)
                        Case 9
                            autoFormatedString = Format(Val(ReturnRound(Val(autoFormatedString), 4)), tFormat.s7)
                    End Select
                Case 2
                    ' Ceiling moves toward positive infinity, so -2.5 becomes -2 here, while Floor
                    ' below gives -3; the Double result is turned into text before getFormatVal.
                    autoFormatedString = Math.Ceiling(Val(autoFormatedString))
                    autoFormatedString = getFormatVal(autoFormatedString, tFormat)
                Case 3
                    autoFormatedString = Math.Floor(Val(autoFormatedString))
                    autoFormatedString = getFormatVal(autoFormatedString, tFormat)
                Case 4
                    Select Case _FFormat
                        Case 0, 1
                            ' With FFormats 0 or 1, the plain ToString text of ReturnBankRound is
                            ' kept without any Format pattern.
                            autoFormatedString = ReturnBankRound(Val(autoFormatedString), 0)
                        Case 2
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 1)), tFormat.s0)
                        Case 3
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 2)), tFormat.s1)
                        Case 4
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 3)), tFormat.s2)
                        Case 5
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 4)), tFormat.s3)
                        Case 6
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 1)), tFormat.s4)
                        Case 7
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 2)), tFormat.s5)
                        Case 8
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 3)), tFormat.s6)
                        Case 9
                            autoFormatedString = Format(Val(ReturnBankRound(Val(autoFormatedString), 4)), tFormat.s7)
                    End Select
            End Select


            ' Written to both controls; the text box assignment also runs the TextChanged filter
            ' on the result.
            rbMyTextBox.Text = autoFormatedString
            lblmyHideLabel.Text = autoFormatedString
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try

    End Sub

    ''' <summary>
    ''' Rounds half away from zero by adding plus or minus 5 at the digit after position i, then
    ''' cutting the decimal text to i digits without rounding again: d = -1.25, i = 1 gives -1.3,
    ''' whose fraction "3" already fits, so "-1.3" is returned.
    ''' </summary>
    Private Function ReturnRound(ByVal d As Double, ByVal i As Integer) As String
        Try
            Dim tFixed As Double = d
            If (tFixed >= 0.0) Then
                tFixed += 5.0 * Math.Pow(10.0, (-(CDbl(i + 1))))
            Else
                tFixed += (-5.0 * Math.Pow(10.0, (-(CDbl(i + 1)))))
            End If
            Dim tOriginalString As String = tFixed.ToString()
            Dim tSplitArray() As String = tOriginalString.Split(New Char() {"."c})
            ' Only "." is taken as the decimal point in the ToString text; a result with none,
            ' such as a whole number, is returned as it stands.
            If (tSplitArray.Length = 1) Then
                Return tOriginalString
            End If
            Dim tPosition As Integer = tOriginalString.IndexOf("."c)
            Dim tIntegerPart As String = tSplitArray(0)
            Dim tFractionPart As String = tSplitArray(1)
            If (tFractionPart.Length > i) Then
                tFractionPart = tOriginalString.Substring((tPosition + 1), i)
            End If
            Return (tIntegerPart + ("." + tFractionPart))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ' On failure the unrounded input is returned, converted to text.
            Return d
        End Try
    End Function
    ''' <summary>
    ''' Positive values round midpoints away from zero. Negative values round midpoints up, toward
    ''' zero, and other values to the nearest unit. For example, -2.45 at one decimal gives -2.4.
    ''' </summary>
    Private Function ReturnBankRound(ByVal value As Double, ByVal decimals As Integer) As String
        Try
            If value < 0 Then

                ' Worked example: -2.46 at one decimal gives -24.6 + 0.5 = -24.1, which floors to
                ' -25 and divides back to -2.5.
                Return (Math.Floor(value * (10 ^ decimals) + 0.5) / (10 ^ decimals)).ToString()
            Else
                Return Math.Round(value, decimals, MidpointRounding.AwayFromZero).ToString()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ' On failure the unrounded value is returned, converted to text.
            Return value
        End Try
    End Function
    ''' <summary>
    ''' 位置
    ''' </summary>
    ''' <param name="V"></param>
    ''' <remarks></remarks>
    Private Sub aLocation(ByVal V As String)
        ' The first character picks the row (0 top, 1 middle, 2 bottom) and the second picks the
        ' column (0 left, 1 center, 2 right); each Case such as 2 & 1 concatenates to the string
        ' "21", here BottomCenter.
        Select Case V
            Case 0 & 0
                lblmyHideLabel.TextAlign = ContentAlignment.TopLeft
            Case 0 & 1
                lblmyHideLabel.TextAlign = ContentAlignment.TopCenter
            Case 0 & 2
                lblmyHideLabel.TextAlign = ContentAlignment.TopRight
            Case 1 & 0
                lblmyHideLabel.TextAlign = ContentAlignment.MiddleLeft
            Case 1 & 1
                lblmyHideLabel.TextAlign = ContentAlignment.MiddleCenter
            Case 1 & 2
                lblmyHideLabel.TextAlign = ContentAlignment.MiddleRight
            Case 2 & 0
                lblmyHideLabel.TextAlign = ContentAlignment.BottomLeft
            Case 2 & 1
                lblmyHideLabel.TextAlign = ContentAlignment.BottomCenter
            Case 2 & 2
                lblmyHideLabel.TextAlign = ContentAlignment.BottomRight

        End Select
    End Sub
    ''' <summary>
    ''' 后缀
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub spostfix(ByVal str As String)
        getPostfix = str
    End Sub
    ''' <summary>
    ''' 签名类型
    ''' </summary>
    ''' <param name="_type"></param>
    ''' <remarks></remarks>
    Private Sub sPrefix(ByVal _type As prefixType)
        ' choosePre tests these same literals again, so a text changed here must be changed there
        ' too, or that prefix will fall through to getDefine.
        Select Case _type
            Case prefixType.RMBsign
                choseType = "￥"
            Case prefixType.RMBword
                choseType = "RMB"
            Case prefixType.RMBBigWord
                choseType = "人民币"
            Case prefixType.Dollorsign
                choseType = "$"
            Case prefixType.Dollorword
                choseType = "美元"
            Case prefixType.Poundsign
                choseType = "￡"
            Case prefixType.Poundword
                choseType = "英镑"
            Case prefixType.USDsign
                choseType = "USD"
            Case prefixType.GBPsign
                choseType = "GBP"
            Case prefixType.SGDsign
                choseType = "SGD"
            Case prefixType.SGDword
                choseType = "新加坡元"
            Case prefixType.JPYsign
                choseType = "JPY"
            Case prefixType.JPYword
                choseType = "日元"
            Case prefixType.EURsign
                choseType = "EUR"
            Case prefixType.EURword
                choseType = "欧元"
            Case prefixType.HKDsign
                choseType = "HKD"
            Case prefixType.HKDword
                choseType = "港币"
            Case prefixType.AUDsign
                choseType = "AUD"
            Case prefixType.AUDword
                choseType = "澳大利亚元"
            Case prefixType.SEKsign
                choseType = "SEK"
            Case prefixType.SEKword
                choseType = "瑞典克朗"
            Case prefixType.none
                choseType = "null"

        End Select
    End Sub
    ''' <summary>
    ''' 显示模式
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub sMode(ByVal str As Integer)
        ' money and num share one filter; values outside 0 to 3 keep the previous mode.
        Select Case str
            Case 0
                choose = False
                getModes = "null"
            Case 1
                choose = True
                getModes = "money"
            Case 2
                choose = True
                getModes = "num"
            Case 3
                choose = False
                getModes = "Englishword"

        End Select
    End Sub
    ''' <summary>
    ''' 数值显示模式
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub rbMyTextBox_Num()
        Try
            ' Keeps digits, ".", "-" and ","; every other character is overwritten with Chr(0)
            ' rather than removed, so the array keeps its length.
            Dim charArray As Char() = rbMyTextBox.Text.ToCharArray()
            Dim firstNum As Integer
            Dim k As Integer
            Dim resultString As String = ""
            Dim addFlag As Boolean = True
            For k = 0 To charArray.Length - 1
                Dim num As Integer = AscW(charArray(k))
                ' firstNum is read again on each pass; a leading "." is overwritten with Chr(0) on
                ' the first pass, after which firstNum is 0 and the normal checks cover the
                ' remaining characters.
                firstNum = AscW(charArray(0))
                If firstNum = 46 Then
                    charArray(0) = Convert.ToChar(0)
                Else
                    If (((num < 48) _
                                OrElse (num > 57)) _
                                AndAlso (num <> 46) _
                                AndAlso (num <> 45)) AndAlso (num <> 44) Then
                        charArray(k) = CChar(ChrW(0))
                    ElseIf (num = 46) Then
                        ' A second "." or "-" anywhere clears addFlag, and addFlag is never set
                        ' back, so that character and every one after it become Chr(0): "1.2.3"
                        ' keeps only "1.2". A single "-" is accepted in any position.
                        If (InStr(resultString, ".") > 0) Then
                            addFlag = False
                        End If
                    ElseIf (num = 45) Then
                        If (InStr(resultString, "-") > 0) Then
                            addFlag = False
                        End If
                    End If
                End If
                If Not addFlag Then
                    charArray(k) = CChar(ChrW(0))
                End If

                resultString = (resultString + charArray(k).ToString())
            Next
            '分割
            If FFormats = 6 Or FFormats = 7 Or FFormats = 8 Or FFormats = 9 Then
                ' Chr(0) and commas are passed to Fun.StringCleaner so the grouping starts from
                ' bare digits, and a second pass over already grouped text gives the same result.
                resultString = Fun.StringCleaner(resultString, Chr(0))
                resultString = Fun.StringCleaner(resultString, ",")
                ' Only the part before the first "." is grouped; s(1) is added back unchanged at
                ' the end.
                Dim s() As String = resultString.Split(".")
                If s.Length > 0 Then resultString = s(0)
                Dim j As Integer = 0
                Dim sign As String = ""
                ' The sign is taken off so it is not counted as a digit, then put back in front
                ' after grouping.
                If resultString.StartsWith("-") Then
                    sign = "-"
                    resultString = resultString.Substring(1)
                End If
                resultString = StrReverse(resultString)
                ' Works on the reversed digits: (j + 1) * 3 + j skips three digits per group plus
                ' the j commas already inserted. "1234567" reversed is "7654321"; j = 0 inserts at
                ' 3 ("765,4321"), j = 1 at 7 ("765,432,1"), and j = 2 would need index 11 against
                ' length 9, so the loop stops and reversing gives "1,234,567".
                Do While (resultString.Length - ((j + 1) * 3 + j)) > 0
                    resultString = resultString.Insert((j + 1) * 3 + j, ",")
                    j += 1
                Loop
                resultString = sign & StrReverse(resultString)
                If s.Length > 1 Then resultString = resultString & "." & s(1)
            End If
            ' When this changes the text, TextChanged runs this routine again on its own output,
            ' which is accepted unchanged; the caret is then put at the end.
            rbMyTextBox.Text = resultString
            rbMyTextBox.SelectionStart = resultString.Length
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "11001", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' 英文模式
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub rbmyTextBox_Word()
        Try
            Dim charArray As Char() = rbMyTextBox.Text.ToCharArray()
            Dim i As Integer
            Dim resultString As String = ""
            For i = 0 To charArray.Length - 1
                Dim num As Integer = AscW(charArray(i))
                ' Code 57 or below covers digits, the ASCII punctuation before "0" and control
                ' characters such as line feed, all overwritten with Chr(0) except space; letters
                ' and higher codes pass.
                If (num <= 57) AndAlso (num <> 32) Then
                    charArray(i) = CChar(ChrW(0))
                End If

                resultString = (resultString + charArray(i).ToString())
            Next

            rbMyTextBox.Text = resultString
            rbMyTextBox.SelectionStart = resultString.Length
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "11002", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' 金额模式
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub sChange(ByVal str As Integer)
        ' Values outside 0 to 4 keep the previous code.
        Select Case str
            Case 0
                getChanges = "null"
            Case 1
                getChanges = "CB"
            Case 4
                getChanges = "CBN"
            Case 3
                getChanges = "EB"
            Case 2
                getChanges = "NB"
        End Select
    End Sub
    ''' <summary>
    ''' 显示文字
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub ShowContext(ByVal str As String)
        rbMyTextBox.Text = str
    End Sub
    ''' <summary>
    ''' 背景颜色
    ''' </summary>
    ''' <param name="str"></param>
    ''' <remarks></remarks>
    Private Sub backColors(ByVal str As Color)
        lblmyHideLabel.BackColor = str
    End Sub
    Private _Fonts As Font
    ''' <summary>
    ''' Base font: setFontZoom re-applies it to the label before any shrinking, so repeated shrinks
    ''' start from this size instead of compounding.
    ''' </summary>
    Public Property mFonts() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As Font)
            _Fonts = value
            lblmyHideLabel.Font = value
        End Set
    End Property
    ''' <summary>
    ''' 是否是文字对象
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _IsWord As String = ""
    Public Property IsWord() As String
        Get
            Return _IsWord
        End Get
        Set(ByVal value As String)
            _IsWord = value
        End Set
    End Property

    Private Sub mEdits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' IME is set to half-width, and the background uses alpha 60 over Color.Transparent's
            ' colour channels.
            Me.ImeModeBase = ImeMode.OnHalf
            Me.BackColor = Color.FromArgb(60, Color.Transparent)
            If canEdit Then
                rbMyTextBox.Visible = False
                lblmyHideLabel.Visible = True
                lblmyHideLabel.Size = Me.Size
                lblmyHideLabel.Location = New Point(rbMyTextBox.Location.X, rbMyTextBox.Location.Y)
                ' The label starts with the text box's trimmed text as laid out by Fun.ResetString
                ' for the label.
                lblmyHideLabel.Text = Fun.ResetString(rbMyTextBox.Text.Trim(), lblmyHideLabel).Trim()
                API.SetControlEnabled(lblmyHideLabel, False)
            Else
                API.SetControlEnabled(rbMyTextBox, True)
                ' With canEdit False, the label takes over only when the text box does not already
                ' have focus.
                If rbMyTextBox.Focused = False Then
                    rbMyTextBox.Visible = False
                    lblmyHideLabel.Visible = True
                    lblmyHideLabel.Size = Me.Size
                    lblmyHideLabel.Location = New Point(rbMyTextBox.Location.X, rbMyTextBox.Location.Y)
                    lblmyHideLabel.Text = Fun.ResetString(rbMyTextBox.Text.Trim(), lblmyHideLabel).Trim()
                End If
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "11004", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' 显示日期控件事件
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub lblmyHideLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmyHideLabel.Click
        ' hideClick then focuses the text box, whose GotFocus raises MonthCalVisible again, so one
        ' click can raise it twice.
        RaiseEvent MonthCalVisible(sender, e)
        hideClick()

    End Sub
    Public Sub hideClick()
        ' IsTap marks editing in progress until getMyTextBoxEvents sets it False.
        IsTap = True
        rbMyTextBox.Visible = True
        rbMyTextBox.Enabled = True
        lblmyHideLabel.Visible = False
        If (rbMyTextBox.Text.Length <> 0) Then
            rbMyTextBox.SelectionStart = 0
            ' In zoom or filtered modes all the text is selected so typing replaces it; otherwise
            ' the selection starts at 0 and, when the text ends in a line feed, covers everything
            ' except that line feed.
            If (IsFontAutoZoom Or showMode <> modes.none) Then
                rbMyTextBox.SelectionLength = rbMyTextBox.Text.Length
            Else
                If rbMyTextBox.Text.EndsWith(vbLf) Then
                    rbMyTextBox.SelectionLength = rbMyTextBox.Text.Length - 1
                End If
            End If
        End If
        rbMyTextBox.Focus()
    End Sub
    ''' <summary>
    ''' Prepends to whatever gChanges left in the label, so it must run after gChanges; an unmatched
    ''' choseType, including "null", falls back to getDefine, and an empty getDefine adds nothing.
    ''' </summary>
    Public Sub choosePre()
        If choseType = "￥" Then
            lblmyHideLabel.Text = "￥" & lblmyHideLabel.Text
        ElseIf choseType = "RMB" Then
            lblmyHideLabel.Text = "RMB" & lblmyHideLabel.Text
        ElseIf choseType = "人民币" Then
            lblmyHideLabel.Text = "人民币" & lblmyHideLabel.Text
        ElseIf choseType = "$" Then
            lblmyHideLabel.Text = "$" & lblmyHideLabel.Text
        ElseIf choseType = "美元" Then
            lblmyHideLabel.Text = "美元" & lblmyHideLabel.Text
        ElseIf choseType = "￡" Then
            lblmyHideLabel.Text = "￡" & lblmyHideLabel.Text
        ElseIf choseType = "英镑" Then
            lblmyHideLabel.Text = "英镑" & lblmyHideLabel.Text
        ElseIf choseType = "USD" Then
            lblmyHideLabel.Text = "USD" & lblmyHideLabel.Text
        ElseIf choseType = "GBP" Then
            lblmyHideLabel.Text = "GBP" & lblmyHideLabel.Text
        ElseIf choseType = "SGD" Then
            lblmyHideLabel.Text = "SGD" & lblmyHideLabel.Text
        ElseIf choseType = "新加坡元" Then
            lblmyHideLabel.Text = "新加坡元" & lblmyHideLabel.Text
        ElseIf choseType = "JPY" Then
            lblmyHideLabel.Text = "JPY" & lblmyHideLabel.Text
        ElseIf choseType = "日元" Then
            lblmyHideLabel.Text = "日元" & lblmyHideLabel.Text
        ElseIf choseType = "EUR" Then
            lblmyHideLabel.Text = "EUR" & lblmyHideLabel.Text
        ElseIf choseType = "欧元" Then
            lblmyHideLabel.Text = "欧元" & lblmyHideLabel.Text
        ElseIf choseType = "HKD" Then
            lblmyHideLabel.Text = "HKD" & lblmyHideLabel.Text
        ElseIf choseType = "港币" Then
            lblmyHideLabel.Text = "港币" & lblmyHideLabel.Text
        ElseIf choseType = "AUD" Then
            lblmyHideLabel.Text = "AUD" & lblmyHideLabel.Text
        ElseIf choseType = "澳大利亚元" Then
            lblmyHideLabel.Text = "澳大利亚元" & lblmyHideLabel.Text
        ElseIf choseType = "瑞典克朗" Then
            lblmyHideLabel.Text = "瑞典克朗" & lblmyHideLabel.Text
        ElseIf choseType = "SEK" Then
            lblmyHideLabel.Text = "SEK" & lblmyHideLabel.Text

        ElseIf getDefine <> "" Then
            lblmyHideLabel.Text = getDefine & lblmyHideLabel.Text
        End If
    End Sub
    Public Sub gChanges()
        Dim tmp As String = rbMyTextBox.Text
        tmp = Fun.StringCleaner(tmp, ",")
        ' Setting context rewrites the text box with the comma-cleaned text, which runs the input
        ' filter again; in money or num mode with FFormats 6 to 9, that filter groups the digits
        ' again.
        Me.context = tmp
        ' "null" copies the text box as it stands after that filter, so commas may show, while the
        ' BigNum branches get the comma-free context. Only CB passes AddWord; the others pass
        ' True. An empty getChanges matches no branch and leaves the label unchanged.
        If getChanges = "null" Then
            lblmyHideLabel.Text = rbMyTextBox.Text
        ElseIf getChanges = "CB" Then
            lblmyHideLabel.Text = BigNum.FormatString(context, "<人民币大写>", BigNumPara, AddWord)
        ElseIf getChanges = "CBN" Then
            lblmyHideLabel.Text = BigNum.FormatString(context, "<人民币大写(数字)>", BigNumPara, True)
        ElseIf getChanges = "EB" Then
            lblmyHideLabel.Text = BigNum.FormatString(context, "<英文大写金额>", BigNumPara, True)
        ElseIf getChanges = "NB" Then
            lblmyHideLabel.Text = BigNum.FormatString(context, "<数字大写>", BigNumPara, True)
        End If
    End Sub

    Private Sub rbMyTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.GotFocus

        Try
            ' Raised on every focus gain, including the one caused by hideClick.
            RaiseEvent MonthCalVisible(sender, e)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub rbMyTextBox_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbMyTextBox.KeyDown
        Try
            ' e.Control True is -1, and -1 And Keys.Enter (13) gives 13, which is non-zero, so any
            ' key with Ctrl held returns here and Ctrl+Enter is left to the text box; without
            ' Ctrl, False gives 0 and the check falls through.
            If e.Control And Keys.Enter Then Exit Sub
            If (e.KeyCode = Keys.Enter) Then
                e.Handled = True
                e.SuppressKeyPress = True
                ' Committing hides the text box, which can move focus and raise Leave; the flag
                ' makes Leave skip so the commit and ValueChanged do not happen twice.
                enterCommit = True
                getMyTextBoxEvents()
                enterCommit = False
                RaiseEvent ValueChanged(sender, e)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "11004", "", "")
        End Try

    End Sub
    Private Sub rbMyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.TextChanged
        Try
            ' The filter routines assign Text themselves, so this handler can run again once for
            ' each change they make.
            If IsFontAutoZoom = False Then Fun.setRictTextBox(rbMyTextBox, "Edit")
            If getModes = "null" Then

            ElseIf getModes = "money" Then
                rbMyTextBox_Num()
            ElseIf getModes = "num" Then
                rbMyTextBox_Num()
            ElseIf getModes = "Englishword" Then
                rbmyTextBox_Word()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' 失去焦点后，刷新显示结果
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub getMyTextBoxEvents()
        Try
            ' The order matters: rounding fixes the text box first, gChanges then replaces the
            ' label text, and only after that are prefix and postfix added to the label.
            ReturnRoundValue()
            gChanges()
            ' Val stops at the first comma, so "1,234" counts as 1 and still gets a prefix, while
            ' "0", "0.00" or a lone "-" get neither prefix nor postfix.
            If rbMyTextBox.Text.Trim <> "" And Not Val(rbMyTextBox.Text) = 0 Then
                choosePre()
                If getPostfix <> "" Then
                    lblmyHideLabel.Text &= getPostfix
                End If
            End If
            ' Taken after prefix and postfix are in place, with every line feed removed.
            Dim tmp As String = lblmyHideLabel.Text.Trim().Replace(vbLf, "")
            If IsFontAutoFit Then
                lblmyHideLabel.Text = Fun.ResetString(lblmyHideLabel.Text, lblmyHideLabel).Trim()
            Else '取消默认换行
                lblmyHideLabel.Text = tmp
            End If
            rbMyTextBox.Visible = False
            lblmyHideLabel.Visible = True
            ' The stored value is the text box text with commas cleaned, not the label text with
            ' prefix, postfix or BigNum wording; when FExpression is set, nothing is written here.
            If FExpression = "" Then Fun.tActEdit(Me.Tag).Value = Fun.StringCleaner(rbMyTextBox.Text.Trim(), ",")
            IsTap = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' True only while the Enter handler commits; Leave checks it.
    ''' </summary>
    Private enterCommit As Boolean = False
    Private Sub rbMyTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.Leave
        If enterCommit Then Exit Sub
        getMyTextBoxEvents()
        RaiseEvent ValueChanged(sender, e)
    End Sub

    Private Sub rbMyTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbMyTextBox.KeyPress
        Try
            ' Typed apostrophes are swallowed; text inserted by paste_Click does not pass through
            ' this handler.
            If e.KeyChar = "'" Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub mEdits_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        ' Keeps the label covering the whole control.
        lblmyHideLabel.Width = Me.Width
        lblmyHideLabel.Height = Me.Height
    End Sub

    Private Sub rbMyTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.LostFocus

        API.SetControlEnabled(Me, False)
    End Sub
    ''' <summary>
    ''' Scratch font size shared by setFont and setFontAutoFit; each reloads it from the control's
    ''' current font before use, so no value carries over between calls.
    ''' </summary>
    Private _i As Single = 0.0
    ''' <summary>
    ''' 自动缩放字体大小
    ''' </summary>
    ''' <param name="_control"></param>
    ''' <param name="_len"></param>
    ''' <param name="_hei"></param>
    ''' <remarks></remarks>
    Private Sub setFont(ByVal _control As Control, ByVal _len As Integer, ByVal _hei As Integer)
        ' Shrinks the font by 0.1 point per recursive call until the measured text plus a 5-pixel
        ' margin is below both _len and _hei, so a font 2 points too large takes about 20 nested
        ' calls. Line feeds are removed first, so the text is measured as one line; if the size
        ' reaches zero, the Font constructor throws and the catch ends the recursion.
        Try
            Dim tmp As String = _control.Text
            tmp = tmp.Replace(vbLf, "")
            Using graphic As System.Drawing.Graphics = Me.CreateGraphics
            Dim sizes As System.Drawing.SizeF = graphic.MeasureString(tmp, _control.Font)
            _i = _control.Font.SizeInPoints
            If (CInt(sizes.Width) + 5 >= _len Or CInt(sizes.Height) + 5 >= _hei) Then
                _i = _control.Font.SizeInPoints
                _i = _i - 0.1
                _control.Font = New System.Drawing.Font(_control.Font.Name, _i, _control.Font.Style)
                sizes = graphic.MeasureString(tmp, _control.Font)
                setFont(_control, _len, _hei)
            End If
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' 自动缩放字体大小
    ''' </summary>
    ''' <param name="_control"></param>
    ''' <param name="_h"></param>
    ''' <param name="_outControl"></param>
    ''' <remarks></remarks>
    Private Sub setFontAutoFit(ByVal _control As RichTextBox, ByVal _h As Integer, ByVal _outControl As Control)
        ' Measures the text as Fun.ResetString lays it out for the label and compares only its
        ' height with this control's Height, shrinking 0.1 point per recursive call until it fits;
        ' width is not tested here.
        Try
            Dim g As System.Drawing.Graphics = Me.CreateGraphics
            Dim tmp As String = _control.Text.Trim()
            tmp = Fun.ResetString(tmp, _outControl).Trim()
            Dim size As System.Drawing.SizeF = g.MeasureString(tmp, _outControl.Font)
            g.Dispose()
            If CInt(size.Height) > Me.Height Then
                _i = _outControl.Font.SizeInPoints
                _i = _i - 0.1
                _outControl.Font = New System.Drawing.Font(_outControl.Font.Name, _i, _outControl.Font.Style)
                setFontAutoFit(_control, _h, _outControl)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' 控件大小缩放
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub setFontZoom()
        Try
            lblmyHideLabel.Font = mFonts
            ' Auto zoom takes precedence; with neither flag set, the label simply keeps the base
            ' font.
            If IsFontAutoZoom Then
                setFont(lblmyHideLabel, lblmyHideLabel.Width, lblmyHideLabel.Height)
            ElseIf IsFontAutoFit Then
                setFontAutoFit(rbMyTextBox, Me.Height, lblmyHideLabel)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub lblmyHideLabel_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblmyHideLabel.TextChanged
        ' Runs on every change of label text, so getMyTextBoxEvents, which sets the label several
        ' times, fits the font again each time.
        setFontZoom()

    End Sub
    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        rbMyTextBox.Copy()
    End Sub

    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        If rbMyTextBox.CanUndo Then
            rbMyTextBox.Undo()
        End If
    End Sub

    Private Sub selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectall.Click
        rbMyTextBox.SelectAll()
    End Sub

    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        ' Clears the whole text, not only the selection.
        rbMyTextBox.Clear()
    End Sub

    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click
        ' Answering No moves the caret to the end of the selection and clears it, so the paste
        ' goes after the selected text instead of replacing it.
        If rbMyTextBox.SelectionLength > 0 Then
            If MessageBox.Show("是否覆盖选中的文本?", "覆盖", MessageBoxButtons.YesNo) = DialogResult.No Then
                rbMyTextBox.SelectionStart = rbMyTextBox.SelectionStart + rbMyTextBox.SelectionLength
                rbMyTextBox.SelectionLength = 0
            End If
        End If
        rbMyTextBox.Paste()
    End Sub

    Private Sub clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clip.Click
        rbMyTextBox.Cut()
    End Sub

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click
        If rbMyTextBox.CanRedo Then
            rbMyTextBox.Redo()
        End If
    End Sub

    Private Sub rbMyTextBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rbMyTextBox.MouseUp
        Try
            ' Items are enabled to match the undo and redo state, the selection and whether the
            ' clipboard holds text, just before the menu opens at the click point.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If rbMyTextBox.CanRedo Then
                    redo.Enabled = True
                Else
                    redo.Enabled = False
                End If
                If rbMyTextBox.CanUndo Then
                    undo.Enabled = True
                Else
                    undo.Enabled = False
                End If
                If rbMyTextBox.SelectionLength > 0 Then
                    copy.Enabled = True
                    clip.Enabled = True
                Else
                    copy.Enabled = False
                    clip.Enabled = False
                End If

                If Clipboard.GetDataObject.GetDataPresent(DataFormats.Text) Then
                    paste.Enabled = True
                Else
                    paste.Enabled = False
                End If
                ContextMenuStrip1.Show(rbMyTextBox, New Point(e.X, e.Y))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

End Class
