' Implements a WinForms user control that shows a value in a label and swaps in a rich text box
' while the value is being edited. Clicking the label calls hideClick to show and focus the text
' box. While the user types, TextChanged filters characters according to the mode chosen through
' showMode. Pressing Enter or leaving the box runs getMyTextBoxEvents, which rounds and formats
' the number, turns it into label text through gChanges, adds the prefix and postfix, hides the
' text box, stores the value in Fun.tActEdit and raises ValueChanged. Several setters translate
' enum choices into string codes (getModes, getChanges, choseType) that these later steps switch
' on, so a property has to be set before the commit that depends on it.
Imports CommonClass

''' <summary>
''' 用于数值输入和显示的自定义控件
''' </summary>
''' <remarks></remarks>
Public Class mEdits

#Region "声明"

    ''' <summary>
    ''' Raised after each commit, from either Enter or leaving the text box, once the label and the
    ''' stored value have been updated.
    ''' </summary>
    Public Event ValueChanged As EventHandler
    ''' <summary>
    ''' Raised when the label is clicked and again whenever the text box gets focus, before any
    ''' editing starts.
    ''' </summary>
    Public Event MonthCalVisible As EventHandler

    ''' <summary>
    ''' When True, the Load handler starts with the text box hidden, the label shown, and the label
    ''' passed to API.SetControlEnabled with False. When False, the label is shown only if the text
    ''' box lacks focus.
    ''' </summary>
    Public canEdit As Boolean = True
    ''' <summary>
    ''' Backing text for context; gChanges also resets it to the committed text box text.
    ''' </summary>
    Private texts As String = ""

    ''' <summary>
    ''' Set to True by sMode for the money and num modes, and to False for none and Englishword.
    ''' </summary>
    Public choose As Boolean
    ''' <summary>
    ''' Prefix text chosen by sPrefix. choosePre switches on this exact string, so both select lists
    ''' must stay in step. prefixType.none stores "null", which falls through to the custom
    ''' getDefine prefix.
    ''' </summary>
    Private choseType As String = ""

    ''' <summary>
    ''' getDefine is a free-text prefix, used only when choseType matches none of the known
    ''' prefixes. getPostfix is appended after the label text on commit when it is non-empty.
    ''' </summary>
    Public getDefine As String = "", getPostfix As String = ""

    ''' <summary>
    ''' Conversion code set by sChange ("null", "CB", "CBN", "EB" or "NB"). While it stays empty,
    ''' gChanges matches no case and leaves the label text as it was.
    ''' </summary>
    Private getChanges As String = ""
    ''' <summary>
    ''' Input filter code set by sMode. rbMyTextBox_TextChanged exits early on "null", and no filter
    ''' matches while it is still empty.
    ''' </summary>
    Private getModes As String = ""

    ''' <summary>
    ''' Passed unchanged as the third argument of every BigNum.FormatString call in gChanges.
    ''' </summary>
    Public BigNumPara As Integer = 0


    ''' <summary>
    ''' Set through haveWord. Only the "CB" conversion passes it to BigNum.FormatString; the other
    ''' conversions always pass True.
    ''' </summary>
    Private AddWord As Boolean = True


    Private bColor As System.Drawing.Color

    ''' <summary>
    ''' strmodes, strChange and strprefix are string backing fields. Their setters store the enum's
    ''' numeric value as text and their getters convert it back; e.g. showMode = modes.num stores
    ''' "2".
    ''' </summary>
    Private strmodes As String

    Private strChange As String
    Private strprefix As String
    Private strpostfix As String
    ''' <summary>
    ''' 1 &amp; 1 concatenates to "11", the row-then-column code that aLocation reads as middle
    ''' centre. The default is only stored; aLocation runs only when WordAlign is set.
    ''' </summary>
    Private sLocation As String = 1 & 1


    ''' <summary>
    ''' Numeric value of the haveWords choice; wordAdd turns it into AddWord.
    ''' </summary>
    Private shaveWord As Integer

    Private _IsLock As Boolean = False

   
#End Region

#Region "属性"
    Private _GID As String = ""
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    Private _Name As String = ""
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Private _FExpression As String = ""
    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

    Private _IsTap As Boolean
    Public Property IsTap() As Boolean
        Get
            Return _IsTap
        End Get
        Set(ByVal value As Boolean)
            _IsTap = value
        End Set
    End Property

    Private _IsPrint As Boolean = True
    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property

    ''' <summary>
    ''' Setting context also writes the text box, which raises TextChanged and so runs the current
    ''' mode filter over the new text.
    ''' </summary>
    Public Property context() As String
        Get
            Return texts
        End Get
        Set(ByVal str As String)
            texts = str
            ShowContext(str)
        End Set
    End Property

    ''' <summary>
    ''' Only the label's background changes; the text box keeps its own colour.
    ''' </summary>
    Public Property backgroudColor() As System.Drawing.Color
        Get
            Return bColor
        End Get
        Set(ByVal str As System.Drawing.Color)
            bColor = str
            backColors(str)
        End Set
    End Property

    ''' <summary>
    ''' Values 0 to 10 match FFormats. f2–f5 map to patterns with 1–4 decimals, f6–f9 to the same
    ''' with thousands grouping, and f10 to 10 grouped decimals. ReturnRoundValue also passes
    ''' members as plain decimal counts: f1 through f4 give 1 through 4 and f10 gives 10.
    ''' </summary>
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
        f10
    End Enum
    ''' <summary>
    ''' Values match FRounds: r0 means no rounding, r1 half away from zero via string truncation, r2
    ''' ceiling, r3 floor and r4 ReturnBankRound. aLocation reuses r0–r2 as the row digits 0–2.
    ''' </summary>
    Private Enum RType
        r0
        r1
        r2
        r3
        r4
    End Enum
    Private Enum AlignH
        Left
        Center
        Right
    End Enum
    ''' <summary>
    ''' aLocation uses the numeric values 0–2 as the second digit of the WordAlign code, choosing
    ''' left, centre or right.
    ''' </summary>
    Private Enum AlignV
        Top
        Minddle
        Bottom
    End Enum
    ''' <summary>
    ''' Holds the nine Format patterns filled in ReturnRoundValue: s0–s3 are "0.0" to "0.0000",
    ''' s4–s7 are the same with "#,##0", and s8 has ten grouped decimals.
    ''' </summary>
    Private Structure FormatStyle
        Public s0 As String
        Public s1 As String
        Public s2 As String
        Public s3 As String
        Public s4 As String
        Public s5 As String
        Public s6 As String
        Public s7 As String
        Public s8 As String
    End Structure

    Public Enum mlines
        lines
        lineOne
    End Enum

    Public Enum prefixType
        none
        RMBsign
        Dollorsign
        RMBword
        Dollorword
        Poundsign
        Poundword
        RMBBigWord
        USDsign
        GBPsign
        SGDsign
        SGDword
        JPYsign
        JPYword
        EURsign
        EURword
        HKDsign
        HKDword
        AUDsign
        AUDword
        SEKsign
        SEKword
        DEMsign
        DEMword
        NLGsign
        NLGword
        CHFsign
        CHFword
        FRFsign
        FRFword
        CADsign
        CADword
        ATSsign
        ATSword
        FIMsign
        FIMword
        BEFsign
        BEFword
        SURsign
        SURword
        ESPsign
        ESPword
        NZDsign
        NZDword
        PHPsign
        PHPword
        KRWsign
        KRWword
        THBsign
        THBword
        GBPword
    End Enum
    ''' <summary>
    ''' Selects the input filter run on every text change. money and num keep digits, one dot, one
    ''' minus and commas; Englishword blanks digits; none applies no filter.
    ''' </summary>
    Public Enum modes
        none
        money
        num
        Englishword
    End Enum
    ''' <summary>
    ''' Selects how gChanges turns the committed text into label text through BigNum.FormatString.
    ''' </summary>
    Public Enum moneyChanges
        none
        ChineseBig
        NumBig
        EnglishBig
        ChineseBigNum
    End Enum

    Public Enum eNowFmt
        F0 '="yyyyMMdd"
        F1 '="yyyyMd"
        F2 '="yyMMdd"
        F3 '="yyMd"
        F4 '="yyyy-MM-dd"
        F5 '="yyyy-M-d"
        F6 '="yy-MM-dd"
        F7 '="yy-M-d"
    End Enum
    ''' <summary>
    ''' Yes is 0 and No is 1; wordAdd maps them to AddWord.
    ''' </summary>
    Public Enum haveWords
        Yes
        No
    End Enum
    ''' <summary>
    ''' Setting runs sMode, which sets choose and the getModes code read by the text-change handler.
    ''' </summary>
    Public Property showMode() As modes
        Get
            Return strmodes
        End Get
        Set(ByVal value As modes)
            strmodes = value
            sMode(value)
        End Set
    End Property

    ''' <summary>
    ''' Setting runs sChange. Without it, a commit never rewrites the label from the text box.
    ''' </summary>
    Public Property moneyChangeMode() As moneyChanges
        Get
            Return strChange
        End Get
        Set(ByVal str As moneyChanges)
            strChange = str
            sChange(str)
        End Set
    End Property

    ''' <summary>
    ''' Setting resolves the prefix text immediately through sPrefix; choosePre applies it at
    ''' commit.
    ''' </summary>
    Public Property prefix() As prefixType
        Get
            Return strprefix
        End Get
        Set(ByVal str As prefixType)
            strprefix = str
            sPrefix(str)
        End Set
    End Property

    Public Property postfix() As String
        Get
            Return strpostfix
        End Get
        Set(ByVal str As String)
            strpostfix = str
            spostfix(str)
        End Set
    End Property

    ''' <summary>
    ''' Takes a two-digit code: the first digit is the vertical position and the second the
    ''' horizontal. For example, "20" gives BottomLeft and "12" gives MiddleRight. Codes outside
    ''' "00"–"22" leave the alignment unchanged.
    ''' </summary>
    Public Property WordAlign() As String
        Get
            Return sLocation
        End Get
        Set(ByVal str As String)
            sLocation = str
            aLocation(str)
        End Set
    End Property

    ''' <summary>
    ''' Setting stores the numeric choice and updates AddWord for the "CB" conversion.
    ''' </summary>
    Public Property haveWord() As haveWords
        Get
            Return shaveWord
        End Get
        Set(ByVal str As haveWords)
            shaveWord = str
            wordAdd(str)
        End Set
    End Property

    ''' <summary>
    ''' Integers other than 0 or 1 leave AddWord as it was.
    ''' </summary>
    Private Sub wordAdd(ByVal str As Integer)
        Select Case str
            Case haveWords.Yes
                AddWord = True
            Case haveWords.No
                AddWord = False
        End Select
    End Sub

    Private _FRound As Integer
    ''' <summary>
    ''' Rounding mode read by ReturnRoundValue; see RType for the values.
    ''' </summary>
    Public Property FRounds() As Integer
        Get
            Return _FRound
        End Get
        Set(ByVal value As Integer)
            _FRound = value
        End Set
    End Property

    Private _FFormat As Integer
    ''' <summary>
    ''' Display format index read by ReturnRoundValue, getFormatVal and the grouping step of
    ''' rbMyTextBox_Num; see FormatType.
    ''' </summary>
    Public Property FFormats() As Integer
        Get
            Return _FFormat
        End Get
        Set(ByVal value As Integer)
            _FFormat = value
        End Set
    End Property

    Private _FAutoID As Boolean = False
    Public Property FAutoID() As Boolean
        Get
            Return _FAutoID
        End Get
        Set(ByVal value As Boolean)
            _FAutoID = value
        End Set
    End Property

    Private _IsFontAutoZoom As Boolean = False
    Public Property IsFontAutoZoom() As Boolean
        Get
            Return _IsFontAutoZoom
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoZoom = value
        End Set
    End Property

    Private _IsFontAutoFit As Boolean = False
    Public Property IsFontAutoFit() As Boolean
        Get
            Return _IsFontAutoFit
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoFit = value
        End Set
    End Property


    Private _FNow As Boolean = False
    ''' <summary>
    ''' Both FNow and FNowFormat call ReturnFNow, so setting either one after the other refreshes
    ''' the date. While FNow is False, nothing is written.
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
#End Region

#Region "根据不同属性返回不同的值"

    ''' <summary>
    ''' Overwrites both the text box and the label with today's date in the chosen format.
    ''' </summary>
    Private Sub ReturnFNow()
        If _FNow = True Then
            rbMyTextBox.Text = getNowFormatVal(_FNowFormat)
            lblmyHideLabel.Text = rbMyTextBox.Text
        End If
    End Sub
    ''' <summary>
    ''' Builds today's date text for an eNowFmt value; e.g. F5 gives year, month and day without
    ''' zero padding, joined by dashes. A value outside F0–F7 matches no case and yields "".
    ''' </summary>
    Public Function getNowFormatVal(ByVal _t As eNowFmt) As String
        Try
            Dim rvalue As String = ""
            Select Case _t
                Case eNowFmt.F0
                    rvalue = Format(Now, "yyyyMMdd")
                Case eNowFmt.F1
                    rvalue = Format(Now, "yyyyMd")
                Case eNowFmt.F2
                    rvalue = Format(Now, "yyMMdd")
                Case eNowFmt.F3
                    rvalue = Format(Now, "yyMd")
                Case eNowFmt.F4
                    rvalue = Format(Now, "yyyy-MM-dd")
                Case eNowFmt.F5
                    rvalue = Format(Now, "yyyy-M-d")
                Case eNowFmt.F6
                    rvalue = Format(Now, "yy-MM-dd")
                Case eNowFmt.F7
                    rvalue = Format(Now, "yy-M-d")
            End Select
            Return rvalue
        Catch ex As Exception
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Applies the Format pattern selected by FFormats to the numeric value of r. f0, f1 and
    ''' indexes above 10 return r unchanged. It is used after ceiling and floor; e.g. with f3, the
    ''' value 3 becomes "3.00".
    ''' </summary>
    Private Function getFormatVal(ByVal r As String, ByVal _FType As FormatStyle) As String
        Try

            Select Case _FFormat
                Case FormatType.f0, FormatType.f1
                Case FormatType.f2
                    r = Format(Val(r), _FType.s0)
                Case FormatType.f3
                    r = Format(Val(r), _FType.s1)
                Case FormatType.f4
                    r = Format(Val(r), _FType.s2)
                Case FormatType.f5
                    r = Format(Val(r), _FType.s3)
                Case FormatType.f6
                    r = Format(Val(r), _FType.s4)
                Case FormatType.f7
                    r = Format(Val(r), _FType.s5)
                Case FormatType.f8
                    r = Format(Val(r), _FType.s6)
                Case FormatType.f9
                    r = Format(Val(r), _FType.s7)
                Case FormatType.f10
                    r = Format(Val(r), _FType.s8)
            End Select
            Return r
        Catch ex As Exception
            Return r
        End Try

    End Function


    ''' <summary>
    ''' Rounds and formats the text box value according to FRounds and FFormats, then writes the
    ''' result to both the text box and the label. It runs first in getMyTextBoxEvents so that the
    ''' conversion and prefix work on the rounded value.
    ''' </summary>
    Public Sub ReturnRoundValue()
        Try
            Dim _FType As FormatStyle
            Dim r As String = rbMyTextBox.Text
            ' Commas from the grouped formats are removed before parsing, so "1,234.5" is tested
            ' as "1234.5".
            r = Fun.StringCleaner(r, ",")
            ' Non-numeric text and zero leave both controls untouched, so "0" never becomes
            ' "0.00".
            If Not IsNumeric(r) Then Exit Sub
            If Val(r) = 0 Then Exit Sub
            _FType.s0 = "0.0"
            _FType.s1 = "0.00"
            _FType.s2 = "0.000"
            _FType.s3 = "0.0000"
            _FType.s4 = "#,##0.0"
            _FType.s5 = "#,##0.00"
            _FType.s6 = "#,##0.000"
            _FType.s7 = "#,##0.0000"
            _FType.s8 = "#,##0.0000000000"


            ' Example for r1 with f7: "1,234.5678" becomes 1234.5678, ReturnRound with 2 decimals
            ' gives "1234.57", and "#,##0.00" makes it "1,234.57". An FRounds above 4 matches
            ' nothing, so the comma-free text is written back.
            Select Case _FRound
                Case RType.r0
                    Exit Sub
                Case RType.r1
                    Select Case _FFormat
                        ' With zero decimals, ReturnRound can return text ending in a dot such as
                        ' "3."; that dot is cleaned out here.
                        Case FormatType.f0, FormatType.f1
                            r = ReturnRound(Val(r), 0)
                            r = Fun.StringCleaner(r, ".")
                        Case FormatType.f2
                            r = Format(Val(ReturnRound(Val(r), FormatType.f1)), _FType.s0)
                        Case FormatType.f3
                            r = Format(Val(ReturnRound(Val(r), FormatType.f2)), _FType.s1)
                        Case FormatType.f4
                            r = Format(Val(ReturnRound(Val(r), FormatType.f3)), _FType.s2)
                        Case FormatType.f5
                            r = Format(Val(ReturnRound(Val(r), FormatType.f4)), _FType.s3)
                        Case FormatType.f6
                            r = Format(Val(ReturnRound(Val(r), FormatType.f1)), _FType.s4)
                        Case FormatType.f7
                            r = Format(Val(ReturnRound(Val(r), FormatType.f2)), _FType.s5)
                        Case FormatType.f8
                            r = Format(Val(ReturnRound(Val(r), FormatType.f3)), _FType.s6)
                        Case FormatType.f9
                            r = Format(Val(ReturnRound(Val(r), FormatType.f4)), _FType.s7)
                        Case FormatType.f10
                            r = Format(Val(ReturnRound(Val(r), FormatType.f10)), _FType.s8)
                    End Select
                Case RType.r2
                    ' Takes the ceiling and then formats it; e.g. 2.1 with f5 gives "3.0000". The
                    ' r3 branch takes the floor the same way, so -2.1 becomes -3.
                    r = Math.Ceiling(Val(r))
                    r = getFormatVal(r, _FType)
                Case RType.r3
                    r = Math.Floor(Val(r))
                    r = getFormatVal(r, _FType)
                ' Uses the same decimal mapping as the r1 branch but goes through ReturnBankRound.
                ' For f0 and f1, the rounded number is used without a Format pattern.
                Case RType.r4
                    Select Case _FFormat
                        Case FormatType.f0, FormatType.f1
                            r = ReturnBankRound(Val(r), 0)
                        Case FormatType.f2
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f1)), _FType.s0)
                        Case FormatType.f3
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f2)), _FType.s1)
                        Case FormatType.f4
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f3)), _FType.s2)
                        Case FormatType.f5
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f4)), _FType.s3)
                        Case FormatType.f6
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f1)), _FType.s4)
                        Case FormatType.f7
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f2)), _FType.s5)
                        Case FormatType.f8
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f3)), _FType.s6)
                        Case FormatType.f9
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f4)), _FType.s7)
                        Case FormatType.f10
                            r = Format(Val(ReturnBankRound(Val(r), FormatType.f10)), _FType.s8)


                    End Select
            End Select

            ' Writing the text box raises TextChanged again, so the mode filter runs over the
            ' formatted result.
            rbMyTextBox.Text = r
            lblmyHideLabel.Text = r
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Rounds half away from zero by adding 5 at the first dropped decimal place, with the value's
    ''' sign, then cutting the decimal string to i digits instead of rounding again. Example: 1.25
    ''' with i = 1 becomes 1.3 and returns "1.3"; 2.5 with i = 0 becomes 3, whose text has no dot
    ''' and is returned as "3".
    ''' </summary>
    Private Function ReturnRound(ByVal d As Double, ByVal i As Integer) As String
        Try
            Dim ddd As Double = d
            If ddd >= 0 Then
                ddd = ddd + (5 * 10 ^ (-(i + 1)))
            Else
                ddd = ddd + (-5 * 10 ^ (-(i + 1)))
            End If

            Dim strp As String
            strp = ddd.ToString
            Dim strPoint As String()
            strPoint = strp.Split(".")
            ' A whole-number result has no dot in its text and is returned as it is.
            If strPoint.Length = 1 Then
                Return (strp)
            End If
            Dim k As Integer
            k = strp.IndexOf("."c)

            Dim strI As String = strPoint(0)
            Dim strd As String = strPoint(1)

            ' Shorter decimal parts are kept, not padded; the padding comes from the Format
            ' pattern in the caller.
            If strd.Length > i Then
                strd = strp.Substring(k + 1, i)
            End If

            Return (strI & "." & strd)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' On error, the unrounded input is returned, converted to text.
            Return d
        End Try
    End Function

    ''' <summary>
    ''' Rounds half away from zero. Negative values round to the nearest unit with midpoints
    ''' rounded up, so -2.5 with 0 decimals gives -2 and -2.6 gives -3, while 2.5 rounds to 3. On an
    ''' exception the input value is returned as text.
    ''' </summary>
    Private Function ReturnBankRound(ByVal value As Double, ByVal decimals As Integer) As String
        Try
            ' Worked case for the negative branch: -2.25 with 1 decimal gives Floor(-22.5 + 0.5) /
            ' 10 = -2.2.
            If value < 0 Then Return (Math.Floor(value * (10 ^ decimals) + 0.5) / (10 ^ decimals)).ToString
            Return Math.Round(value, decimals, MidpointRounding.AwayFromZero).ToString
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return value
        End Try
    End Function

    ''' <summary>
    ''' Maps the two-digit WordAlign code to the label's TextAlign. Each Case joins two enum values
    ''' with &amp;, which produces their numeric text; e.g. RType.r1 &amp; AlignV.Minddle is "11".
    ''' </summary>
    Private Sub aLocation(ByVal V As String)
        Select Case V
            Case RType.r0 & AlignV.Top
                Me.lblmyHideLabel.TextAlign = ContentAlignment.TopLeft
            Case RType.r0 & AlignV.Minddle
                Me.lblmyHideLabel.TextAlign = ContentAlignment.TopCenter
            Case RType.r0 & AlignV.Bottom
                Me.lblmyHideLabel.TextAlign = ContentAlignment.TopRight
            Case RType.r1 & AlignV.Top
                Me.lblmyHideLabel.TextAlign = ContentAlignment.MiddleLeft
            Case RType.r1 & AlignV.Minddle
                Me.lblmyHideLabel.TextAlign = ContentAlignment.MiddleCenter
            Case RType.r1 & AlignV.Bottom
                Me.lblmyHideLabel.TextAlign = ContentAlignment.MiddleRight
            Case RType.r2 & AlignV.Top
                Me.lblmyHideLabel.TextAlign = ContentAlignment.BottomLeft
            Case RType.r2 & AlignV.Minddle
                Me.lblmyHideLabel.TextAlign = ContentAlignment.BottomCenter
            Case RType.r2 & AlignV.Bottom
                Me.lblmyHideLabel.TextAlign = ContentAlignment.BottomRight


        End Select


    End Sub

    ''' <summary>
    ''' Only copies the postfix. getMyTextBoxEvents appends it when the committed value is non-empty
    ''' and non-zero.
    ''' </summary>
    Private Sub spostfix(ByVal str As String)
        Me.getPostfix = str
    End Sub

    ''' <summary>
    ''' Converts the prefix choice into the exact text that choosePre matches. prefixType.none
    ''' becomes "null", which choosePre treats as no known prefix so that getDefine can apply.
    ''' </summary>
    Private Sub sPrefix(ByVal _type As prefixType)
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
                choseType = "€"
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
            Case prefixType.DEMword
                choseType = "德国马克"
            Case prefixType.DEMsign
                choseType = "DEM"
            Case prefixType.NLGword
                choseType = "荷兰盾"
            Case prefixType.NLGsign
                choseType = "NLG"
            Case prefixType.CHFword
                choseType = "瑞士法郎"
            Case prefixType.CHFsign
                choseType = "CHF"
            Case prefixType.FRFword
                choseType = "法国法郎"
            Case prefixType.FRFsign
                choseType = "FRF"
            Case prefixType.CADword
                choseType = "加拿大元"
            Case prefixType.CADsign
                choseType = "CAD"
            Case prefixType.ATSword
                choseType = "奥地利先令"
            Case prefixType.ATSsign
                choseType = "ATS"
            Case prefixType.FIMword
                choseType = "芬兰马克"
            Case prefixType.FIMsign
                choseType = "FIM"
            Case prefixType.BEFword
                choseType = "比利时法郎"
            Case prefixType.BEFsign
                choseType = "BEF"
            Case prefixType.SURword
                choseType = "俄罗斯卢布"
            Case prefixType.SURsign
                choseType = "SUR"
            Case prefixType.ESPword
                choseType = "西班牙比塞塔"
            Case prefixType.ESPsign
                choseType = "ESP"
            Case prefixType.NZDword
                choseType = "新西兰元"
            Case prefixType.NZDsign
                choseType = "NZD"
            Case prefixType.PHPword
                choseType = "菲律宾比索"
            Case prefixType.PHPsign
                choseType = "PHP"
            Case prefixType.KRWword
                choseType = "韩国元"

            Case prefixType.KRWsign
                choseType = "KRW"
            Case prefixType.THBword
                choseType = "泰铢"
            Case prefixType.THBsign
                choseType = "THB"
            Case prefixType.GBPword
                choseType = "￡"
            Case prefixType.none
                choseType = "null"
        End Select
    End Sub

    ''' <summary>
    ''' Stores the filter code that rbMyTextBox_TextChanged switches on. An integer outside modes
    ''' leaves both fields unchanged.
    ''' </summary>
    Private Sub sMode(ByVal str As Integer)
        Select Case str
            Case modes.none
                choose = False
                getModes = "null"
                '默认模式
            Case modes.money
                choose = True
                getModes = "money"
                '金额模式
            Case modes.num
                choose = True
                getModes = "num"
                '数字模式
            Case modes.Englishword
                choose = False
                getModes = "Englishword"
                'english模式
        End Select
    End Sub

    ''' <summary>
    ''' Filters the text box down to a number. Digits and commas stay, a dot or minus stays only the
    ''' first time, and any other character is replaced by a null character that is stripped
    ''' afterwards. For f6–f9 the integer part is then regrouped with commas, and the caret moves to
    ''' the end.
    ''' </summary>
    Private Sub rbMyTextBox_Num()
        Try
            Dim data() As Char = rbMyTextBox.Text.ToCharArray 'data()数组检索字符
            Dim intLen As Integer '获名用户输入的字符串的长度
            ' Only the first character is checked here: a leading dot is blanked, so ".5" becomes
            ' "5".
            For i As Integer = 0 To data.Length - 1
                Dim iascL As Integer = AscW(data(i))
                Dim iasc0 As Integer = AscW(data(0))
                '首字或尾字是' 为无效字符，取消
                If iasc0 = 46 Then data(0) = Chr(0) '首个为.替换为无效字符
            Next
            Dim sreturn As String = ""
            Dim ible As Boolean = True
            Dim intLen1 As Integer = 0 '获得传递给中间变量srturn字符的长度
            While (intLen1 < data.Length)
                Dim ival As Integer = AscW(data(intLen1))
                If ival < 48 Or ival > 57 Then
                    If ival = 46 Then
                        ' Once a second dot or minus is seen, ible stays False and every later
                        ' character is blanked too; e.g. "1a2.3.4" ends as "12.3".
                        If InStr(sreturn, ".") > 0 Then ible = False
                    ElseIf ival = 45 Then
                        If InStr(sreturn, "-") > 0 Then ible = False
                    ElseIf ival <> 44 Then
                        data(intLen1) = Chr(0)
                    End If
                End If
                If ible = False Then
                    data(intLen1) = Chr(0)
                End If
                sreturn = sreturn & data(intLen1).ToString
                ' The increment returns the new index and the second argument reads the old one,
                ' so the Max is simply the index plus one.
                intLen1 = System.Math.Max(System.Threading.Interlocked.Increment(intLen1), intLen1 - 1)
            End While

            sreturn = Fun.StringCleaner(sreturn, vbNullChar)
            ' Example for f7: "1234567.8" keeps "1234567", which reversed is "7654321". Commas go
            ' in at positions 3 and 7 (three digits plus the commas already added), giving
            ' "765,432,1". Reversed again this is "1,234,567", and ".8" is appended.
            If FFormats = FormatType.f6 Or FFormats = FormatType.f7 Or FFormats = FormatType.f8 Or FFormats = FormatType.f9 Then
                '#,##0.0 "#,##0.00","#,##0.000","#,##0.0000"
                sreturn = Fun.StringCleaner(sreturn, vbNullChar)
                sreturn = Fun.StringCleaner(sreturn, ",")
                Dim sNum() As String = sreturn.Split(".")
                ' Split always returns at least one element, so this takes the integer part. Any
                ' text after a second dot was already removed by the filter.
                If sNum.Length > 0 Then
                    sreturn = sNum(0)
                End If
                Dim i As Integer = 0
                Dim sSign As String = ""
                ' The sign is taken off before reversing so that the grouping counts only digits.
                If sreturn.StartsWith("-") Then
                    sSign = "-"
                    sreturn = sreturn.Substring(1)
                End If
                sreturn = StrReverse(sreturn)
                While True
                    Dim ck As Integer = sreturn.Length - ((i + 1) * 3 + i)
                    If ck <= 0 Then
                        Exit While
                    End If
                    sreturn = sreturn.Insert((i + 1) * 3 + i, ",")
                    i += 1
                End While
                sreturn = sSign & StrReverse(sreturn)
                If sNum.Length > 1 Then
                    sreturn &= "." & sNum(1)
                End If
            End If

            rbMyTextBox.Text = sreturn
            rbMyTextBox.SelectionStart = sreturn.Length
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "11001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Keeps spaces and every character above code 57. Digits and the ASCII punctuation below '9'
    ''' are replaced by null characters before the text is written back and the caret is moved to
    ''' the end.
    ''' </summary>
    Private Sub rbmyTextBox_Word()
        Try
            Dim data() As Char = rbMyTextBox.Text.ToCharArray
            Dim sreturn As String = ""
            Dim intLen As Integer = 0
            While (intLen < data.Length) '用户只能输入字母。
                Dim ival As Integer = AscW(data(intLen))
                If ival <= 57 Then
                    If ival <> 32 Then
                        data(intLen) = Chr(0)
                    End If
                End If

                sreturn = sreturn & data(intLen).ToString
                intLen = System.Math.Max(System.Threading.Interlocked.Increment(intLen), intLen - 1)
            End While
            rbMyTextBox.Text = sreturn
            rbMyTextBox.SelectionStart = sreturn.Length
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "11002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Turns the conversion choice into the short code that gChanges switches on.
    ''' </summary>
    Private Sub sChange(ByVal str As Integer)
        Select Case str
            Case moneyChanges.none
                getChanges = "null"
            Case moneyChanges.ChineseBig

                getChanges = "CB"
            Case moneyChanges.ChineseBigNum
                getChanges = "CBN"
            Case moneyChanges.EnglishBig

                getChanges = "EB"
            Case moneyChanges.NumBig

                getChanges = "NB"
        End Select
    End Sub

    ''' <summary>
    ''' Writing the text box raises TextChanged, so the mode filter runs immediately.
    ''' </summary>
    Private Sub ShowContext(ByVal str As String)
        rbMyTextBox.Text = str
    End Sub

    Private Sub backColors(ByVal str As Drawing.Color)
        lblmyHideLabel.BackColor = str
    End Sub

    ''' <summary>
    ''' The base font for the label; setFontZoom restores it before any automatic shrinking.
    ''' </summary>
    Private _Fonts As Font
    Public Property mFonts() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As Font)
            _Fonts = value
            lblmyHideLabel.Font = value
        End Set
    End Property


    Private _IsWord As String = ""
    Public Property IsWord() As String
        Get
            Return _IsWord
        End Get
        Set(ByVal value As String)
            _IsWord = value
        End Set
    End Property

#End Region

#Region "控件事件们"

    ''' <summary>
    ''' Sets the input method and a white background with alpha 60 (built from the transparent
    ''' colour's RGB). It then starts in display mode, with the label sized and placed over the text
    ''' box and given the trimmed text after Fun.ResetString.
    ''' </summary>
    Private Sub mEdits_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.ImeMode = Windows.Forms.ImeMode.OnHalf

            Me.BackColor = Color.FromArgb(CType(60, Byte), System.Drawing.Color.Transparent)
            If canEdit Then
                rbMyTextBox.Visible = False
                lblmyHideLabel.Visible = True
                lblmyHideLabel.Size = Me.Size
                lblmyHideLabel.Location = New Point(rbMyTextBox.Location.X, rbMyTextBox.Location.Y)
                lblmyHideLabel.Text = Fun.ResetString(rbMyTextBox.Text.Trim, lblmyHideLabel).Trim
                API.SetControlEnabled(lblmyHideLabel, False)
            Else
                API.SetControlEnabled(rbMyTextBox, True)
                If Not rbMyTextBox.Focused Then
                    rbMyTextBox.Visible = False
                    lblmyHideLabel.Visible = True
                    lblmyHideLabel.Size = Me.Size
                    lblmyHideLabel.Location = New Point(rbMyTextBox.Location.X, rbMyTextBox.Location.Y)
                    lblmyHideLabel.Text = Fun.ResetString(rbMyTextBox.Text.Trim, lblmyHideLabel).Trim
                End If
            End If


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "11004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Clicking the label switches to editing, but MonthCalVisible is raised first.
    ''' </summary>
    Private Sub lblmyHideLabel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmyHideLabel.Click

        RaiseEvent MonthCalVisible(sender, e)
        hideClick()
    End Sub

#Region ""


    ''' <summary>
    ''' Switches to editing: sets IsTap, shows and focuses the text box, and hides the label. Text
    ''' is fully selected when auto zoom is on or a mode is set. Otherwise a trailing line feed is
    ''' left out of the selection, and text without one gets no selection.
    ''' </summary>
    Public Sub hideClick()
        IsTap = True
        rbMyTextBox.Visible = True
        rbMyTextBox.Enabled = True
        lblmyHideLabel.Visible = False
        If rbMyTextBox.Text.Length <> 0 Then
            rbMyTextBox.SelectionStart = 0
            If Me.IsFontAutoZoom Or Not Me.showMode = mEdits.modes.none Then
                rbMyTextBox.SelectionLength = rbMyTextBox.Text.Length
            ElseIf rbMyTextBox.Text.EndsWith(vbLf) Then
                rbMyTextBox.SelectionLength = rbMyTextBox.Text.Length - 1
            End If
        End If
        rbMyTextBox.Focus()
    End Sub

    ''' <summary>
    ''' Prepends the prefix text resolved by sPrefix to the label. Most prefixes get a separating
    ''' space, but "￥", "RMB" and "人民币" are joined directly; e.g. 100 becomes "￥100" but "USD 100".
    ''' </summary>
    Public Sub choosePre()
        Select Case choseType
            Case "￥"
                lblmyHideLabel.Text = "￥" & lblmyHideLabel.Text
            Case "RMB"
                lblmyHideLabel.Text = "RMB" & lblmyHideLabel.Text
            Case "人民币"
                lblmyHideLabel.Text = "人民币" & lblmyHideLabel.Text
            Case "$"
                lblmyHideLabel.Text = "$ " & lblmyHideLabel.Text
            Case "美元"
                lblmyHideLabel.Text = "美元 " & lblmyHideLabel.Text
            Case "€"
                lblmyHideLabel.Text = "€ " & lblmyHideLabel.Text
            Case "英镑"
                lblmyHideLabel.Text = "英镑 " & lblmyHideLabel.Text
            Case "USD"
                lblmyHideLabel.Text = "USD " & lblmyHideLabel.Text
            Case "GBP"
                lblmyHideLabel.Text = "GBP " & lblmyHideLabel.Text
            Case "SGD"
                lblmyHideLabel.Text = "SGD " & lblmyHideLabel.Text
            Case "新加坡元"
                lblmyHideLabel.Text = "新加坡元 " & lblmyHideLabel.Text
            Case "JPY"
                lblmyHideLabel.Text = "JPY " & lblmyHideLabel.Text
            Case "日元"
                lblmyHideLabel.Text = "日元 " & lblmyHideLabel.Text
            Case "EUR"
                lblmyHideLabel.Text = "EUR " & lblmyHideLabel.Text
            Case "欧元"
                lblmyHideLabel.Text = "欧元 " & lblmyHideLabel.Text
            Case "HKD"
                lblmyHideLabel.Text = "HKD " & lblmyHideLabel.Text
            Case "港币"
                lblmyHideLabel.Text = "港币 " & lblmyHideLabel.Text
            Case "AUD"
                lblmyHideLabel.Text = "AUD " & lblmyHideLabel.Text
            Case "澳大利亚元"
                lblmyHideLabel.Text = "澳大利亚元 " & lblmyHideLabel.Text
            Case "瑞典克朗"
                lblmyHideLabel.Text = "瑞典克朗 " & lblmyHideLabel.Text
            Case "SEK"
                lblmyHideLabel.Text = "SEK " & lblmyHideLabel.Text
            Case "德国马克"
                lblmyHideLabel.Text = "德国马克 " & lblmyHideLabel.Text
            Case "DEM"
                lblmyHideLabel.Text = "DEM " & lblmyHideLabel.Text
            Case "荷兰盾"
                lblmyHideLabel.Text = "荷兰盾 " & lblmyHideLabel.Text
            Case "NLG"
                lblmyHideLabel.Text = "NLG " & lblmyHideLabel.Text
            Case "瑞士法郎"
                lblmyHideLabel.Text = "瑞士法郎 " & lblmyHideLabel.Text
            Case "CHF"
                lblmyHideLabel.Text = "CHF " & lblmyHideLabel.Text
            Case "法国法郎"
                lblmyHideLabel.Text = "法国法郎 " & lblmyHideLabel.Text
            Case "FRF"
                lblmyHideLabel.Text = "FRF " & lblmyHideLabel.Text
            Case "加拿大元"
                lblmyHideLabel.Text = "加拿大元 " & lblmyHideLabel.Text
            Case "CAD"
                lblmyHideLabel.Text = "CAD " & lblmyHideLabel.Text
            Case "奥地利先令"
                lblmyHideLabel.Text = "奥地利先令 " & lblmyHideLabel.Text
            Case "ATS"
                lblmyHideLabel.Text = "ATS " & lblmyHideLabel.Text
            Case "芬兰马克"
                lblmyHideLabel.Text = "芬兰马克 " & lblmyHideLabel.Text
            Case "FIM"
                lblmyHideLabel.Text = "FIM " & lblmyHideLabel.Text
            Case "比利时法郎"
                lblmyHideLabel.Text = "比利时法郎 " & lblmyHideLabel.Text
            Case "BEF"
                lblmyHideLabel.Text = "BEF " & lblmyHideLabel.Text
            Case "俄罗斯卢布"
                lblmyHideLabel.Text = "俄罗斯卢布 " & lblmyHideLabel.Text
            Case "SUR"
                lblmyHideLabel.Text = "SUR " & lblmyHideLabel.Text
            Case "西班牙比塞塔"
                lblmyHideLabel.Text = "西班牙比塞塔 " & lblmyHideLabel.Text
            Case "ESP"
                lblmyHideLabel.Text = "ESP " & lblmyHideLabel.Text
            Case "新西兰元"
                lblmyHideLabel.Text = "新西兰元 " & lblmyHideLabel.Text
            Case "NZD" '新西兰元
                lblmyHideLabel.Text = "NZD " & lblmyHideLabel.Text
            Case "菲律宾比索"
                lblmyHideLabel.Text = "菲律宾比索 " & lblmyHideLabel.Text
            Case "PHP"
                lblmyHideLabel.Text = "PHP " & lblmyHideLabel.Text
            Case "韩国元"
                lblmyHideLabel.Text = "韩国元 " & lblmyHideLabel.Text
            Case "KRW"
                lblmyHideLabel.Text = "KRW " & lblmyHideLabel.Text
            Case "泰铢"
                lblmyHideLabel.Text = "泰铢 " & lblmyHideLabel.Text
            Case "THB"
                lblmyHideLabel.Text = "THB " & lblmyHideLabel.Text
            Case "￡"
                lblmyHideLabel.Text = "￡ " & lblmyHideLabel.Text

            ' Covers "null", an empty choseType and any unmatched text. In these cases a non-empty
            ' custom getDefine prefix is added with no space.
            Case Else
                If getDefine <> "" Then
                    lblmyHideLabel.Text = getDefine & lblmyHideLabel.Text
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Builds the label text from the text box according to the conversion code and stores the text
    ''' again through context. The "null" code copies the text as is; the other codes strip commas
    ''' and pass the value to BigNum.FormatString with a format tag. An empty code matches nothing
    ''' and leaves the label unchanged.
    ''' </summary>
    Public Sub gChanges()
        Dim sVal As String = Me.rbMyTextBox.Text
        Select Case getChanges
            Case "null"
                lblmyHideLabel.Text = rbMyTextBox.Text
                ' A single & in a Label marks a mnemonic, so it is doubled to display literally.
                lblmyHideLabel.Text = Replace(lblmyHideLabel.Text, "&", "&&")
                context = sVal
            Case "CB"
                sVal = Fun.StringCleaner(sVal, ",")
                context = sVal
                ' Only this conversion honours haveWord through AddWord; the others always pass
                ' True.
                lblmyHideLabel.Text = BigNum.FormatString(Me.context, "<人民币大写>", BigNumPara, AddWord)
            Case "CBN"
                sVal = Fun.StringCleaner(sVal, ",")
                context = sVal
                lblmyHideLabel.Text = BigNum.FormatString(Me.context, "<人民币大写(数字)>", BigNumPara, True)
            Case "EB"
                sVal = Fun.StringCleaner(sVal, ",")
                context = sVal
                lblmyHideLabel.Text = BigNum.FormatString(Me.context, "<英文大写金额>", BigNumPara, True)
            Case "NB"
                sVal = Fun.StringCleaner(sVal, ",")
                context = sVal
                lblmyHideLabel.Text = BigNum.FormatString(Me.context, "<数字大写>", BigNumPara, True)
        End Select
    End Sub
#End Region

    ''' <summary>
    ''' Raises MonthCalVisible whenever the text box gains focus, including when hideClick focuses
    ''' it.
    ''' </summary>
    Private Sub rbMyTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.GotFocus
        Try
            RaiseEvent MonthCalVisible(sender, e)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Enter commits instead of inserting a new line, while key combinations with Ctrl are left to
    ''' the text box. enterCommit is set around the commit so that the Leave handler skips a second
    ''' commit.
    ''' </summary>
    Private Sub rbMyTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rbMyTextBox.KeyDown
        Try
            If e.Control = True Then Exit Sub
            If e.KeyCode = Windows.Forms.Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                ' Hiding the focused text box inside the commit can move focus and raise Leave
                ' during the call; this flag makes that Leave return at once.
                enterCommit = True
                Call getMyTextBoxEvents()
                enterCommit = False
                RaiseEvent ValueChanged(sender, e)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "11004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Unless auto zoom is on, the text box is first styled through Fun.setRictTextBox; then the
    ''' filter for getModes runs. The money and num modes share the same numeric filter.
    ''' </summary>
    Private Sub rbMyTextBox_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.TextChanged
        Try
            If IsFontAutoZoom = False Then
                Fun.setRictTextBox(Me.rbMyTextBox, "Edit")
            End If
            If getModes = "null" Then Exit Sub '如果为空模式则不弹也不调到左边
            If getModes = "money" Then ' 金额模式
                Call rbMyTextBox_Num()
            ElseIf getModes = "num" Then '普通数字模式
                Call rbMyTextBox_Num()
            ElseIf getModes = "Englishword" Then 'english
                Call rbmyTextBox_Word()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Commits an edit in a fixed order: round and format the text, convert it into label text, add
    ''' the prefix and postfix, remove line feeds or refit the text, swap back to the label, and
    ''' store the value. Each label text change along the way runs setFontZoom.
    ''' </summary>
    Sub getMyTextBoxEvents()
        Try
            ReturnRoundValue()
            gChanges()
            ' The prefix and postfix are skipped for empty text and for text whose Val is 0, so a
            ' blank or "0" value shows no currency sign.
            If Not rbMyTextBox.Text.Trim = "" And Not Val(rbMyTextBox.Text) = 0 Then
                Call choosePre() '选择前缀
                If Not Me.getPostfix = "" Then lblmyHideLabel.Text &= getPostfix '追加结尾
            End If
            ' Line feeds are removed unless IsFontAutoFit is on; in that case Fun.ResetString lays
            ' out the label text instead.
            Dim _str As String = lblmyHideLabel.Text.Trim.Replace(vbLf, "")
            If Me.IsFontAutoFit Then
                lblmyHideLabel.Text = Fun.ResetString(lblmyHideLabel.Text, lblmyHideLabel).Trim
            Else
                lblmyHideLabel.Text = _str
            End If
            rbMyTextBox.Visible = False
            lblmyHideLabel.Visible = True
            ' Only fields without an expression push the typed text to the Fun.tActEdit entry
            ' keyed by this control's Tag.
            If FExpression = "" Then
                Fun.tActEdit(Me.Tag).Value = rbMyTextBox.Text.Trim
            End If
            IsTap = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' True only while the Enter key handler is committing.
    ''' </summary>
    Private enterCommit As Boolean = False
    ''' <summary>
    ''' Focus leaving the text box commits the same way Enter does, unless Enter is already
    ''' committing.
    ''' </summary>
    Private Sub rbMyTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.Leave
        If enterCommit Then Exit Sub
        Call getMyTextBoxEvents()
        RaiseEvent ValueChanged(sender, e)

    End Sub

    ''' <summary>
    ''' A single quote is swallowed and never reaches the text box; every other key is passed
    ''' through.
    ''' </summary>
    Private Sub rbMyTextBox_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles rbMyTextBox.KeyPress
        Try
            If e.KeyChar = "'" Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#Region "右键菜单"

    ''' <summary>
    ''' Keeps the label covering the whole control.
    ''' </summary>
    Private Sub mEdits_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        lblmyHideLabel.Width = Me.Width
        lblmyHideLabel.Height = Me.Height
    End Sub

    Private Sub rbMyTextBox_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbMyTextBox.LostFocus
        API.SetControlEnabled(Me, False)
    End Sub

#Region "字体缩放"
    Private _i As Single = 0
    Private _autoFont As Font
    ''' <summary>
    ''' Shrinks the control's font by 0.1 point and calls itself until the measured text plus 5
    ''' pixels fits within both _len and _hei; e.g. a 12-point font needing 20 steps ends near 10
    ''' points. A size that reaches zero makes the Font constructor throw, which ends the recursion
    ''' in the catch.
    ''' </summary>
    Private Sub setFont(ByVal _control As Control, ByVal _len As Integer, ByVal _hei As Integer)
        Try
            Dim _str As String = _control.Text
            _str = _str.Replace(vbLf, "")
            Using _g As Graphics = Me.CreateGraphics()
                Dim _fo As SizeF = _g.MeasureString(_str, _control.Font)
                _i = _control.Font.SizeInPoints
                If CType(_fo.Width, Integer) + 5 >= _len Or CType(_fo.Height, Integer) + 5 >= _hei Then
                    _i = _control.Font.SizeInPoints
                    _i = _i - 0.1
                    Dim _oldFont As Font = _control.Font
                    _control.Font = New Font(_control.Font.Name, _i, _control.Font.Style)
                    ' _autoFont tracks the last font created here, so only fonts made by this code
                    ' are disposed, never the mFonts font.
                    If _oldFont Is _autoFont Then _oldFont.Dispose()
                    _autoFont = _control.Font
                    _fo = _g.MeasureString(_str, _control.Font)
                    Call setFont(_control, _len, _hei)
                End If
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Shrinks _outControl's font in 0.1-point steps, recursing while the text from _control, laid
    ''' out by Fun.ResetString, measures taller than this whole control.
    ''' </summary>
    Private Sub setFontAutoFit(ByVal _control As RichTextBox, ByVal _h As Integer, ByVal _outControl As Control)
        Try
            Using _g As Graphics = Me.CreateGraphics()
                Dim _str As String = _control.Text.Trim
                _str = Fun.ResetString(_str, _outControl).Trim
                Dim _fo As SizeF = _g.MeasureString(_str, _outControl.Font)
                If CType(_fo.Height, Integer) > Me.Height Then
                    _i = _outControl.Font.SizeInPoints
                    _i = _i - 0.1
                    Dim _oldFont As Font = _outControl.Font
                    _outControl.Font = New Font(_outControl.Font.Name, _i, _outControl.Font.Style)
                    If _oldFont Is _autoFont Then _oldFont.Dispose()
                    _autoFont = _outControl.Font
                    Call setFontAutoFit(_control, _h, _outControl)
                End If
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Restores the label to mFonts, disposes the previous automatic font, then shrinks again if
    ''' IsFontAutoZoom is on or, failing that, IsFontAutoFit. Starting from mFonts each time lets
    ''' the text grow back when it gets shorter.
    ''' </summary>
    Public Sub setFontZoom()
        Try
            Dim _oldFont As Font = lblmyHideLabel.Font
            lblmyHideLabel.Font = Me.mFonts
            ' Disposal happens after the label has been switched to mFonts, so the label never
            ' holds a disposed font.
            If _autoFont IsNot Nothing AndAlso _oldFont Is _autoFont Then _autoFont.Dispose() : _autoFont = Nothing
            If Me.IsFontAutoZoom Then
                setFont(lblmyHideLabel, lblmyHideLabel.Width, lblmyHideLabel.Height)
            ElseIf Me.IsFontAutoFit Then
                setFontAutoFit(rbMyTextBox, Me.Height, lblmyHideLabel)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Every label text change refits the font.
    ''' </summary>
    Private Sub lblmyHideLabel_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblmyHideLabel.TextChanged
        setFontZoom()
    End Sub
#End Region


    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        rbMyTextBox.Copy()
    End Sub

    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        If rbMyTextBox.CanUndo Then rbMyTextBox.Undo()
    End Sub

    Private Sub selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectall.Click
        rbMyTextBox.SelectAll()
    End Sub

    ''' <summary>
    ''' Clear empties the whole text box, not just the selection.
    ''' </summary>
    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        rbMyTextBox.Clear()
    End Sub

    ''' <summary>
    ''' When text is selected, the user chooses whether to overwrite it. Answering No moves the
    ''' caret past the selection, so the paste is inserted after it.
    ''' </summary>
    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click
        If rbMyTextBox.SelectionLength > 0 Then
            If MessageBox.Show("是否覆盖选中的文本?", "覆盖", MessageBoxButtons.YesNo) = System.Windows.Forms.DialogResult.No Then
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
        If rbMyTextBox.CanRedo Then rbMyTextBox.Redo()
    End Sub

    ''' <summary>
    ''' On right-click, enables each menu entry only when it can act: redo and undo follow the text
    ''' box's history, copy and cut need a selection, and paste needs text on the clipboard. The
    ''' menu then opens at the click point.
    ''' </summary>
    Private Sub rbMyTextBox_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles rbMyTextBox.MouseUp
        Try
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

                ContextMenuStrip1.Show(rbMyTextBox, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#End Region


End Class
