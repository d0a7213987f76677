' Draws a money amount in a two-row grid of labels. The top row holds place-name headers cut from
' V between the indices _MaxDigit and _MinDigit, and the bottom row holds one digit per column.
' Setting MaxDigit or MinDigit runs SetCols, which discards the panel's controls and builds these
' labels; until then ColCount is 0 and FormatString changes no label. FormatString rounds the
' amount to the precision implied by _MinDigit, writes its digits right-aligned into the bottom
' row, stores the digits without the dot in _CuyValue, and can place the money symbol in a blank
' column. Header labels sit at Controls indices 0 to ColCount-1 and digit labels at ColCount to
' 2*ColCount-1, and every method that touches labels relies on that order.
Imports System
Imports System.Windows.Forms
Imports CommonClass.ModCommon

Public Class mCurrency


#Region "金额类型 "
    ''' <summary>
    ''' Each value is the index in V of the rightmost column: 13 ends at 分, 12 at 角, 11 at 元, and
    ''' lower values end at integer places above the units. FormatString picks its decimal count and
    ''' scaling by it.
    ''' </summary>
    Private Enum MinDigitType As Integer 'MinDigit'主要是在格式化中用到
        Digit13 = 13
        Digit12 = 12
        Digit11 = 11
        Digit10 = 10
        Digit9 = 9
        Digit8 = 8
        Digit7 = 7
        Digit6 = 6
        Digit5 = 5
        Digit4 = 4
        Digit3 = 3
        Digit2 = 2
        Digit1 = 1
        Digit0 = 0
    End Enum
#End Region

#Region "属性"

    Private _PrintBorderStyle As Boolean = True

    ''' <summary>
    ''' Prefixed to _CuyValue, and when not blank, written into the first empty digit column by
    ''' FormatString.
    ''' </summary>
    Private _MoneySymbol As String = ""
    Private _ControlReadOnly As Boolean = True
    Private _Fonts As New Font("宋体", 8)
    Private _ForeColors As Color = Color.Black


    Private _IsMoneyCol As Boolean = True

    ''' <summary>
    ''' Number of columns built by SetCols. FormatString and InitDigitValue derive every label index
    ''' from it, so it must match the labels actually in the panel.
    ''' </summary>
    Private ColCount As Integer '列数


    ''' <summary>
    ''' Index in V of the leftmost column; with the defaults 3 and 13 the columns run from 亿 to 分,
    ''' eleven in all.
    ''' </summary>
    Private _MaxDigit As Integer = 3
    Private _MinDigit As Integer = 13

    ''' <summary>
    ''' Fourteen one-character place names, each but the last followed by a comma, so entry k starts
    ''' at character 2k+1 and n entries span 2n-1 characters; SetCols and IsMoneyCol slice it by
    ''' that rule.
    ''' </summary>
    Private V As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"



    Private _IsLock As Boolean = False
    Private _IsPrint As Boolean = True
    Private _GID As String = ""
    Private _FExpression As String = ""
    Private _CuyValue As String = ""
    Private _Name As String = ""
#End Region


#Region "基本"


    ''' <summary>
    ''' Only adjusts appearance; the columns come from SetCols when MaxDigit or MinDigit is set.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        On Error Resume Next
        ' Alpha 60 of 255 on the transparent colour gives a faint background. On Error Resume Next
        ' lets construction continue if this or the next step throws.
        Me.BackColor = System.Drawing.Color.FromArgb(60, Color.Transparent)
        
        ' DoubleBuffered is not public on the panel, so it is switched on through reflection to
        ' reduce flicker while labels are redrawn.
        TableLayoutPanel.GetType().GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).SetValue(TableLayoutPanel, True, Nothing)

    End Sub

#End Region

#Region "窗体属性以及设置"
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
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
    ''' Changing either bound rebuilds all labels and drops any digits shown, so FormatString must
    ''' be called again afterwards.
    ''' </summary>
    Public Property MaxDigit() As Integer
        Get
            Return _MaxDigit
        End Get
        Set(ByVal value As Integer)
            _MaxDigit = value
            SetCols()
        End Set
    End Property

    Public Property MinDigit() As Integer
        Get
            Return _MinDigit
        End Get
        Set(ByVal value As Integer)
            _MinDigit = value
            SetCols()
        End Set
    End Property

    Private Sub SetCols()
        Try
            Dim mData As String
            Dim mColCount As Integer
            ' Counts characters of V, not columns. With defaults (13-3)*2+1 = 21 characters, i.e.
            ' 11 entries; a MinDigit below MaxDigit gives 0 or less and leaves the panel
            ' untouched.
            mColCount = (_MinDigit - _MaxDigit) * 2 + 1  '算列数
            If mColCount <= 0 Then
                Exit Sub
            End If
            ' Left keeps entries 0 to _MinDigit, and Right keeps its last mColCount characters,
            ' which start exactly at entry _MaxDigit: 亿,千,百,十,万,千,百,十,元,角,分 for the defaults.
            mData = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(V, (_MinDigit) * 2 + 1), mColCount)
            Dim ArrayColTitle() As String = mData.Split(",")
            ColCount = ArrayColTitle.Length
            TableLayoutPanel.SuspendLayout()
            ' Disposing a child removes it from the panel, so index 0 always names the next
            ' remaining control and the loop ends when the panel is empty.
            Do While TableLayoutPanel.Controls.Count > 0
                TableLayoutPanel.Controls(0).Dispose()
            Loop
            TableLayoutPanel.Controls.Clear()

            TableLayoutPanel.ColumnStyles.Clear()
            TableLayoutPanel.RowStyles.Clear()

            TableLayoutPanel.RowCount = 2
            TableLayoutPanel.Dock = DockStyle.Fill

            ' Row 0, fixed at 18 pixels, holds the headers; row 1 takes the remaining height for
            ' the digits.
            TableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Absolute, 18.0F))
            TableLayoutPanel.RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))  '第一行
            TableLayoutPanel.ColumnCount = ArrayColTitle.Length

            Dim i As Integer
            ' With ColumnCount set, added controls fill the panel left to right and row by row, so
            ' this loop fills row 0 and gives the headers indices 0 to ColCount-1.
            For i = 0 To ArrayColTitle.Length - 1 Step 1
                TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, TableLayoutPanel.Width / ArrayColTitle.Length / 100))

                Dim label1 As New Label
                With label1
                    .BackColor = Color.Transparent
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Dock = DockStyle.Fill
                    .Name = "LH" & i
                    .Text = ArrayColTitle(i).ToString
                    TableLayoutPanel.Controls.Add(CType(label1, Control))
                End With

            Next

            ' Digit labels follow at indices ColCount to 2*ColCount-1 in row 1; their empty text
            ' is what FormatString and InitDigitValue later overwrite.
            For j = 0 To ArrayColTitle.Length - 1 Step 1
                TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, TableLayoutPanel.Width / ArrayColTitle.Length / 100))

                Dim label2 As New Label
                With label2
                    .BackColor = Color.Transparent
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Dock = DockStyle.Fill
                    .Name = "Digit" & j
                    .Text = ""
                    TableLayoutPanel.Controls.Add(CType(label2, Control))
                End With
            Next

            TableLayoutPanel.ResumeLayout()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "10001")
        End Try

    End Sub

    ''' <summary>
    ''' True rewrites the header labels from the same slice of V that SetCols uses; False blanks
    ''' them. Only indices 0 to ColCount-1 change, so SetCols must have built the labels first.
    ''' </summary>
    Public Property IsMoneyCol() As Boolean
        Get
            Return _IsMoneyCol
        End Get
        Set(ByVal value As Boolean)
            _IsMoneyCol = value
            If _IsMoneyCol = True Then

                Dim mData As String  '存储字符串
                Dim mColCount As Integer '计算列数
                mColCount = (_MinDigit - _MaxDigit) * 2 + 1  '算列数

                If mColCount <= 0 Then
                    Exit Property
                End If
                mData = Microsoft.VisualBasic.Right(Microsoft.VisualBasic.Left(V, (_MinDigit) * 2 + 1), mColCount)

                Dim ArrayColTitle() As String = mData.Split(",")
                Dim j As Integer

                For j = 0 To ArrayColTitle.Length - 1 Step 1
                    TableLayoutPanel.Controls(j).Text = ArrayColTitle(j).ToString
                Next

            Else
                ' Blanks the headers from the rightmost one leftwards; digit labels keep their
                ' text.
                For l = 0 To ColCount - 1
                    TableLayoutPanel.Controls(ColCount - 1 - l).Text = ""
                Next
            End If
        End Set
    End Property

    Public Property ForeColors() As Color
        Get
            Return _ForeColors
        End Get
        Set(ByVal value As Color)
            _ForeColors = value
            ' The labels set no colour or font of their own, so they take the panel's ambient
            ' values from this setter and the Fonts setter.
            TableLayoutPanel.ForeColor = _ForeColors
        End Set
    End Property

    Public Property Fonts() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As Font)
            _Fonts = value
            TableLayoutPanel.Font = _Fonts
        End Set
    End Property

    Public Property ControlReadOnly() As Boolean
        Get
            Return _ControlReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ControlReadOnly = value
        End Set
    End Property

    Public Property MoneySymbol() As String
        Get
            Return _MoneySymbol
        End Get
        Set(ByVal value As String)
            _MoneySymbol = value
        End Set
    End Property

    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

    Public Property PrintBorderStyle() As Boolean
        Get
            Return _PrintBorderStyle
        End Get
        Set(ByVal value As Boolean)
            _PrintBorderStyle = value
            If _PrintBorderStyle = True Then
                TableLayoutPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.Single
            Else
                TableLayoutPanel.CellBorderStyle = TableLayoutPanelCellBorderStyle.None
            End If
        End Set
    End Property

    ''' <summary>
    ''' Written by FormatString as the money symbol followed by the digits with the dot removed.
    ''' </summary>
    Public Property CuyValue() As String
        Get
            Return _CuyValue
        End Get
        Set(ByVal value As String)
            _CuyValue = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this replaces ColCount without rebuilding labels, so it must stay equal to the built
    ''' column count or the index arithmetic in FormatString goes out of step.
    ''' </summary>
    Public Property FColCount() As Integer
        Get
            Return ColCount
        End Get
        Set(ByVal value As Integer)
            ColCount = value
        End Set
    End Property

    Private IntVal As Double

    ''' <summary>
    ''' Numeric value of the last non-blank string given to FormatString.
    ''' </summary>
    Public Property gIntVal() As Double
        Get
            Return IntVal
        End Get
        Set(ByVal value As Double)
            IntVal = value
        End Set
    End Property
#End Region

#Region "格式处理"
    ''' <summary>
    ''' Example with defaults: "1234.5" becomes "1234.50", _CuyValue becomes the symbol plus
    ''' "123450", and the digit row from 亿 to 分 reads five blanks, 1, 2, 3, 4, 5, 0, with the
    ''' symbol, if any, in the 万 column.
    ''' </summary>
    Public Sub FormatString(ByVal Value As String)
        Try
            Dim j As Integer
            Dim g As Double

            Dim mColCount As Integer
            ' Index of the last digit label, the rightmost column.
            mColCount = ColCount * 2 - 1  '最后一个控件的位置
            ' A blank value clears the digit row and leaves IntVal and _CuyValue as they were.
            If Trim(Value) = "" Then
                InitDigitValue(mColCount)
                Exit Sub
            End If

            If Value.Trim = "" Then '检测输入字符串是否为空值
                IntVal = 0
            Else
                IntVal = Val(Value)
            End If

            '首先：Value转为带2位小数(角,分)的标准金额,让小数点位置固定.Value转后可以为整数或小数
            Select Case _MinDigit
                ' Format rounds to the precision of the last column: two decimals for 分, one for
                ' 角, none otherwise, so 12.346 becomes 12.35 with defaults.
                Case MinDigitType.Digit13
                    Value = Format(Val(Value), "###0.00")
                Case MinDigitType.Digit12
                    Value = Format(Val(Value), "###0.0")
                Case Else
                    Value = Format(Val(Value), "###0")
            End Select

            ' A zero amount is stored as the symbol and a single 0 instead of "000" from "0.00".
            If Val(Value) = 0 Then
                _CuyValue = _MoneySymbol & Val(Value)
            Else
                _CuyValue = _MoneySymbol & Replace(Value, ".", "")
            End If
            _CuyValue = _CuyValue.Trim  '不要在#OPR中留下控件值的空白.

            'Value去小数点然后保存在_CuyValue
            Dim mDot As Integer = InStr(Value, ".")  '找到小数点的位置.

            '只保留'ColCount'列
            '因为假定小数点后保留2位，所以共用小数2个控件
            'Step1.初始化所有的控件
            InitDigitValue(mColCount)
            '2.小数点后的数据格式化2个控件(对应2列),对C1的影响因素是_MinDigit(所以定为我们称为第一个重要的因素        
            '3.整数部分格式化在接下来的若干列中,至于整数部分所占的列数要根据实际Value的整数部分的位数和同时列数受'_MaxDigit'的控制，所以'_MaxDigit'的为第二个重要的因素

            '第二个重要的因素 - '_MaxDigit'的控制 和Value
            '首先按照_MaxDigit'格式化出整数部分的数据域，并得到这个数据域的长度L(但是要保证要>=2)
            '如果d>2,就保留这个数据域最后的d位整数,其余高位去掉.(现在的所有的数据都是来自Value.整数部分),得到了重新格式化的Value
            If mColCount <= 1 Then
                ' With one column or none, nothing more is written after the clear.
                Exit Sub
            End If

            ' mDot is meaningful only in the Digit13 and Digit12 branches; the other formats have
            ' no dot, so those branches count from the end of the string.
            Select Case _MinDigit
                ' The two characters after the dot go to 分 and 角; integer digits are then read
                ' leftwards from just before the dot into 元 and the columns to its left, stopping
                ' after the first digit or after ColCount-2 columns, so leading digits that do not
                ' fit are not shown.
                Case MinDigitType.Digit13
                    '现在开始重新赋值了,每次赋值一个控件
                    TableLayoutPanel.Controls(mColCount).Text = Mid(Value, mDot + 2, 1)
                    TableLayoutPanel.Controls(mColCount - 1).Text = Mid(Value, mDot + 1, 1)
                    '下面的赋值过程中记住：现在的数据已经肯定是正数(没有负号)
                    For i = 1 To ColCount - 2
                        If mDot - i <= 0 Then Exit For
                        TableLayoutPanel.Controls(mColCount - i - 1).Text = Mid(Value, mDot - i, 1)  '在这里mDot-i肯定是>=1
                    Next i

                    '1000.04 
                    '如果整数部分是3列或者更大_MaxDigit=10,马上给的一个标识很重要,替换显示值时只要检测这些标记控件对应的值不为空就行了
                    If ColCount > 2 AndAlso Microsoft.VisualBasic.Len(Value) = 4 And Val(TableLayoutPanel.Controls(mColCount - 2).Text) = 0 Then

                        ' Reached for a four-character value such as "0.05" whose 元 digit is 0:
                        ' that 0 is blanked, and 角 too when it is also 0, so "0.05" shows only 5
                        ' in 分 while "0.40" shows 4 and 0.
                        If Val(TableLayoutPanel.Controls(mColCount - 1).Text) = 0 Then
                            TableLayoutPanel.Controls(mColCount - 2).Text = "" '在C1(mColCount - 2)填上显示符号要考虑第一个因素_MinDigit,_MinDigit=3时,第一个控件的位置(mColCount - 2)要小于2
                            TableLayoutPanel.Controls(mColCount - 1).Text = ""
                        Else
                            TableLayoutPanel.Controls(mColCount - 2).Text = ""
                        End If

                    End If

                ' One decimal: 角 takes the digit after the dot and integer digits fill up to
                ' ColCount-1 columns leftwards. A three-character value loses its leading 0, so
                ' "0.5" shows only 5 and "0.0" leaves the row empty.
                Case MinDigitType.Digit12
                    TableLayoutPanel.Controls(mColCount).Text = Mid(Value, mDot + 1, 1)
                    For j = 1 To ColCount - 1
                        If mDot - j <= 0 Then Exit For
                        TableLayoutPanel.Controls(mColCount - j).Text = Mid(Value, mDot - j, 1)
                    Next j

                    If Microsoft.VisualBasic.Len(Value) = 3 And Val(TableLayoutPanel.Controls(mColCount - 1).Text) = 0 Then
                        If Val(TableLayoutPanel.Controls(mColCount).Text) = 0 Then
                            TableLayoutPanel.Controls(mColCount - 1).Text = "" '在C1(mColCount - 2)填上显示符号要考虑第一个因素_MinDigit,_MinDigit=3时,第一个控件的位置(mColCount - 2)要小于2
                            TableLayoutPanel.Controls(mColCount).Text = ""
                        Else
                            TableLayoutPanel.Controls(mColCount - 1).Text = ""
                        End If

                    End If

                ' Whole units: digits are copied from the end of Value, so "1234" puts 4 in 元, 3
                ' in 十 and so on; a value longer than ColCount loses its leading digits.
                Case MinDigitType.Digit11

                    For j = 0 To ColCount - 1
                        If Microsoft.VisualBasic.Len(Value) - j <= 0 Then Exit For
                        TableLayoutPanel.Controls(mColCount - j).Text = Mid(Value, Microsoft.VisualBasic.Len(Value) - j, 1)
                    Next j

                ' Columns end above the units, so the rounded amount is divided by
                ' 10^(11-_MinDigit) and truncated. With MinDigit 10 (十), 1234 gives 123 and shows
                ' 1, 2, 3 ending in the 十 column, while 9 gives 0 and leaves the row blank with no
                ' symbol.
                Case Else

                    Select Case _MinDigit
                        Case MinDigitType.Digit10
                            g = Val(Value) / 10
                        Case MinDigitType.Digit9
                            g = Val(Value) / 100
                        Case MinDigitType.Digit8
                            g = Val(Value) / 1000
                        Case MinDigitType.Digit7
                            g = Val(Value) / 10000
                        Case MinDigitType.Digit6
                            g = Val(Value) / 100000
                        Case MinDigitType.Digit5
                            g = Val(Value) / 1000000
                        Case MinDigitType.Digit4
                            g = Val(Value) / 10000000
                        Case MinDigitType.Digit3
                            g = Val(Value) / 100000000
                        Case MinDigitType.Digit2
                            g = Val(Value) / 1000000000
                        Case MinDigitType.Digit1
                            g = Val(Value) / 10000000000
                        Case MinDigitType.Digit0
                            g = Val(Value) / 100000000000
                    End Select


                    If Int(g) = 0 Then
                        InitDigitValue(mColCount)
                        Exit Sub
                    Else
                        ' Value now holds the integer's decimal text, which is copied from its end
                        ' as in the Digit11 branch.
                        Value = Int(g)
                        For j = 0 To ColCount - 1
                            If Microsoft.VisualBasic.Len(Value) - j <= 0 Then Exit For
                            TableLayoutPanel.Controls(mColCount - j).Text = Mid(Value, Microsoft.VisualBasic.Len(Value) - j, 1)
                        Next j
                    End If

            End Select


            '第一个重要的因素-替换掉最高位的空白符号为货币符号
            '就是中括号外面的控件,只要简单的替换掉第一个没有数据的控件为货币符号就可以了
            If Trim(_MoneySymbol) = "" Then Exit Sub

            ' Scans from the rightmost digit column leftwards and puts the symbol in the first
            ' blank one, which after the branches above sits just left of the rightmost run of
            ' digits; if every column holds a digit, no symbol is shown.
            Dim k As Integer
            For k = 0 To ColCount - 1 Step 1 '这里不要求记住起始位置，因为要符合格式要求的话那么必有一个控件是空值

                If TableLayoutPanel.Controls(mColCount - k).Text = "" Then
                    TableLayoutPanel.Controls(mColCount - k).Text = _MoneySymbol
                    Exit Sub
                End If
            Next k

        Catch ex As Exception
            ' Failures are logged and shown with code 10002, leaving the row as far as it had been
            ' written.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "10002")
        End Try

    End Sub

    ''' <summary>
    ''' Blanks ColCount labels ending at index n and moving left. FormatString passes 2*ColCount-1,
    ''' so exactly the digit row is cleared and headers keep their text; with ColCount 0 the loop
    ''' does not run.
    ''' </summary>
    Private Sub InitDigitValue(ByVal n As Integer)
        Try
            Dim i As Integer
            With TableLayoutPanel
                For i = 0 To ColCount - 1 Step 1
                    .Controls(n - i).Text = ""
                Next i
            End With

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "10003")
        End Try

    End Sub
#End Region
   


End Class
