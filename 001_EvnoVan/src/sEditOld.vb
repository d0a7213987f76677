' Shows an amount in the style of a Chinese cheque. A one-row TableLayoutPanel holds a pair of
' labels for each place between MaxDigit and MinDigit in the unit list V: a digit cell and a unit
' caption. SetCols rebuilds these labels whenever a layout property changes, and records their
' control indices in J (captions) and O (digits), both starting from the rightmost column. The
' colour, width and caption setters and FormatString reach their labels only through these lists,
' so they do nothing until a layout exists. Set CellEnabled before the properties that call
' SetCols. FormatString rounds a value to the place MinDigit names, writes one uppercase numeral
' per digit cell from the right, and then fills empty cells with StrPrefix.
Option Explicit On
Imports CommonClass

Partial Public Class sEditOld
    Private _GID As String = ""
    Private _IsLock As Boolean = False

    ''' <summary>
    ''' 主键
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    ''' <summary>
    ''' 英文名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FName() As String
        Get
            ' Backed by _Name, which is declared further down beside _FExpression and _IsPrint.
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' 表达式
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

    ''' <summary>
    ''' 可打印
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    ''' <summary>
    ''' 可锁定
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property
#Region "改变显示文本"

    ''' <summary>
    ''' 定义前缀
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _DefinedLable As String
    ''' <summary>
    ''' The characters of this string become the unit captions, one per column from the left, but
    ''' only when CellEnabled is True at the moment SetCols runs. Extra columns get empty captions
    ''' and extra characters are ignored.
    ''' </summary>
    Public Property DefinedLable() As String
        Get
            Return _DefinedLable
        End Get
        Set(ByVal value As String)
            _DefinedLable = value
            ' Rebuilds every label, so colours and widths applied before this point are lost and
            ' must be set again afterwards.
            SetCols()
        End Set
    End Property
    ''' <summary>
    ''' frm或者有cell划分的
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _CellCount As Integer = 11
    ''' <summary>
    ''' When CellEnabled is True, this replaces the place count computed from MinDigit and MaxDigit
    ''' as the number of column pairs. Zero makes SetCols exit without touching the panel.
    ''' </summary>
    Public Property CellCount() As Integer
        Get
            Return _CellCount
        End Get
        Set(ByVal value As Integer)
            _CellCount = value
            SetCols()
        End Set
    End Property

    ''' <summary>
    ''' 是否采用固定cell,默认为false,当启用定义前缀时，将需要把此参数设置为true
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _CellEnabled As Boolean = False
    ''' <summary>
    ''' Setting this does not call SetCols, so it must be set before DefinedLable, CellCount,
    ''' MaxDigit or MinDigit for the rebuild to use it.
    ''' </summary>
    Public Property CellEnabled() As Boolean
        Get
            Return _CellEnabled
        End Get
        Set(ByVal value As Boolean)
            _CellEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' 宽度文本宽度
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _EditWidth As Integer = 14
    Public Property EditWidth() As Integer
        Get
            Return _EditWidth
        End Get
        Set(ByVal value As Integer)
            _EditWidth = value
            ' Applies only to digit cells that already exist. SetCols creates new ones at width 14
            ' and does not read this field, so set it after the layout properties.
            If O = "" Then Exit Property
            S = O.Split(CStr(","))
            Dim i As Integer
            For i = 0 To UBound(S)
                TableLayoutPanel.Controls(Convert.ToInt32(S(i))).Width() = _EditWidth
            Next
        End Set
    End Property

    ''' <summary>
    ''' 总列数 22=11个编辑框+8个间隔+3个标示，
    ''' </summary>
    ''' <remarks></remarks>
    Private ColCount As Integer
    ''' <summary>
    ''' 前缀
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _StrPrefix As String
    Public Property StrPrefix() As String
        Get
            Return _StrPrefix
        End Get
        Set(ByVal value As String)
            _StrPrefix = value
        End Set
    End Property
    ''' <summary>
    ''' 前缀字体
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _PrefixFont As New Font("宋体", 9)
    ''' <summary>
    ''' Applied only to digit cells that FormatString fills with the prefix. Clearing a cell later
    ''' resets its text but not this font, so the font stays until SetCols rebuilds the labels.
    ''' </summary>
    Public Property PrefixFont() As Font
        Get
            Return _PrefixFont
        End Get
        Set(ByVal value As Font)
            _PrefixFont = value
        End Set
    End Property
    '''<summary>
    '''所有id前添加前缀,针对左对齐的空间，显示格式为¥100.00
    '''</summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _AllPrefix As Boolean = True
    ''' <summary>
    ''' In FormatString, True repeats StrPrefix ahead of the numerals in CuyValue and writes it into
    ''' every empty digit cell. False puts one prefix in CuyValue and fills only the first empty
    ''' cell, scanning leftward from the rightmost.
    ''' </summary>
    Public Property AllPrefix() As Boolean
        Get
            Return _AllPrefix
        End Get
        Set(ByVal value As Boolean)
            _AllPrefix = value
        End Set
    End Property

    Private _Types As Integer
    ''' <summary>
    ''' Zero restores into the caption labels the unit captions computed from V, replacing any
    ''' DefinedLable captions. Any other value blanks them. Errors are logged, not raised.
    ''' </summary>
    Public Property Types() As Integer
        Get
            Return _Types
        End Get
        Set(ByVal value As Integer)
            _Types = value
            Dim str() As String, strTemp, strTemp2() As String
            Dim Ax As Integer
            Dim i As Integer
            Try
                If J = "" Then Exit Property
                str = J.Split(CStr(","))
                If _Types = 0 Then
                    Dim nLen As Integer
                    nLen = (_MinDigit - _MaxDigit) * 2 + 1
                    If nLen <= 0 Then Exit Property
                    ' Takes the same slice of V that SetCols takes: the units from index MaxDigit
                    ' to index MinDigit.
                    strTemp = Strings.Right(Strings.Left(V, _MinDigit * 2 + 1), nLen)
                    strTemp2 = strTemp.Split(",")
                    ' J lists caption indices from the rightmost column, so str(0) gets the last
                    ' unit and Ax walks strTemp2 backwards from its end. Ax starts at zero because
                    ' it is a fresh Integer.
                    For i = 0 To str.Length - 1
                        TableLayoutPanel.Controls(Convert.ToInt32(str(i))).Text = strTemp2(strTemp2.Length - 1 - Ax).ToString()
                        Ax = Ax + 1
                    Next
                Else
                    For i = 0 To str.Length - 1
                        TableLayoutPanel.Controls(Convert.ToInt32(str(i))).Text = ""
                    Next
                End If

            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' 参数值,默认=3
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _MaxDigit As Integer = 3
    ''' <summary>
    ''' Index in V of the leftmost unit column. With the default 3 and MinDigit 13, the layout has
    ''' 11 column pairs, from the hundred-million place down to the last decimal place.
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
    ''' <summary>
    ''' 参数值,默认=13
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Enum MinDigitType
        ''' <summary>
        ''' Each value is the index in V of the rightmost unit column. 13 and 12 are the two decimal
        ''' places, 11 is the units place, and each lower value is one integer place further left.
        ''' FormatString chooses its rounding and digit placement from this value.
        ''' </summary>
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
    Private _MinDigit As Integer = MinDigitType.Digit13
    ''' <summary>
    ''' Must be at least MaxDigit. When (MinDigit - MaxDigit) * 2 + 1 is not positive, SetCols and
    ''' Types exit without changing anything.
    ''' </summary>
    Public Property MinDigit() As Integer
        Get
            Return _MinDigit
        End Get
        Set(ByVal value As Integer)
            _MinDigit = value
            SetCols()
        End Set
    End Property


    ''' <summary>
    ''' Fourteen unit characters separated by commas, leftmost place first. Each entry takes two
    ''' characters including its comma, which is why the slices below use multiples of two.
    ''' </summary>
    Private V As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
    ''' <summary>
    ''' 根据MinDigit,MaxDigit动态生成
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetCols()
        Dim strTemp As String
        Dim Ax, i, Cell As Integer, nLen As Integer
        Dim TABst() As String
        Dim k As Integer
        Try
            Dim lct As System.Windows.Forms.Label
            ' Left keeps the first MinDigit + 1 units, and Right keeps the last MinDigit -
            ' MaxDigit + 1 of those. With the defaults 13 and 3, Left takes all 27 characters and
            ' Right takes the last 21, which are 11 units.
            nLen = (_MinDigit - _MaxDigit) * 2 + 1
            If nLen <= 0 Then Exit Sub
            strTemp = Strings.Right(Strings.Left(V, _MinDigit * 2 + 1), nLen)
            TABst = strTemp.Split(",")
            Ax = TABst.Length
            If _CellEnabled = True Then '有预定义列:单行显示时
                Ax = _CellCount
                If Ax = 0 Then Exit Sub
            End If
            ' Every place gets two columns: a digit cell followed by its caption.
            ColCount = 2 * Ax
            With Me.TableLayoutPanel
                .SuspendLayout()
                ' Disposing a control removes it from its parent, so index 0 holds the next
                ' remaining label until none are left.
                Do While .Controls.Count > 0
                    .Controls(0).Dispose()
                Loop
                .Controls.Clear()
                .ColumnStyles.Clear()
                .RowStyles.Clear()
                .RowCount = 1
                .Dock = DockStyle.Fill
                .RowStyles.Add(New RowStyle(SizeType.Percent, 100.0F))
                .ColumnCount = ColCount
            End With
            ' Indices are gathered from the highest down, so J and O both start with the rightmost
            ' column. Even indices are digit cells and odd ones are captions, because each pass
            ' below adds the digit label before its caption. For 22 columns, O is 20,18,...,0 and
            ' J is 21,19,...,1.
            J = ""
            O = ""
            For k = 0 To ColCount - 1
                i = ColCount - 1 - k
                If i Mod 2 = 0 Then
                    O = O & i & ","
                Else
                    J = J & i & ","
                End If
            Next
            ' Ax is at least 1 here, so both lists are non-empty and cutting the trailing comma is
            ' safe.
            J = Mid(J, 1, Len(J) - 1)
            O = Mid(O, 1, Len(O) - 1)
            Cell = 1
            For i = 0 To Ax - 1
                '==================================
                '数字的设置
                TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.AutoSize))
                ' Digit cell: an auto-sized column with a white background and a fixed width of
                ' 14. EditWidth and the M colour properties change it later.
                Dim Lbl As New Label

                With Lbl
                    .BackColor = Color.White
                    .TextAlign = ContentAlignment.MiddleCenter
                    .Dock = DockStyle.Fill
                    .Width = 14
                    .Name = "LEdit" & i
                    .Text = ""
                End With
                TableLayoutPanel.Controls.Add(Lbl)
                '================================
                '文本设置
                TableLayoutPanel.ColumnStyles.Add(New ColumnStyle(SizeType.Percent, CSng(TableLayoutPanel.Width / Ax / 100)))
                ' Caption column. Every caption column gets the same percent value, so the caption
                ' columns share equally the space left over after the auto-sized digit columns.
                lct = New System.Windows.Forms.Label
                With lct
                    .BackColor = System.Drawing.Color.Transparent
                    .TextAlign = System.Drawing.ContentAlignment.MiddleCenter
                    .Dock = DockStyle.Fill
                    .Name = "LT" & i
                    ' With fixed cells, the caption is taken from DefinedLable one character per
                    ' column, and Cell advances only when a character was used. Otherwise the
                    ' caption is the unit from the V slice.
                    If _CellEnabled = True Then
                        .Text = ""
                        If _DefinedLable <> "" Then
                            If Cell <= _DefinedLable.Length Then
                                .Text = Mid(_DefinedLable, Cell, 1)
                                Cell = Cell + 1
                            End If
                        End If
                    Else
                        .Text = TABst(i).ToString()
                    End If
                    TableLayoutPanel.Controls.Add(lct)
                End With
                '=======================================
            Next
            TableLayoutPanel.ResumeLayout()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Layout errors are both logged and shown to the user with code 15001.
            ModCommon.MsgShow(ex, "15001", "", "")
        End Try
    End Sub

#End Region

#Region "边框颜色"

    ''' <summary>
    ''' 当前列前景色
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _ForeColors As Color = Color.Black
    ''' <summary>
    ''' Applies to the caption labels listed in J. Like the other colour setters, it needs an
    ''' existing layout and is not reapplied when SetCols rebuilds.
    ''' </summary>
    Public Property ForeColors() As Color
        Get
            Return _ForeColors
        End Get
        Set(ByVal value As Color)
            _ForeColors = value
            If J = "" Then Exit Property
            Dim Ax As Integer
            Me.S = J.Split(CStr(","))
            For Ax = 0 To Me.S.Length - 1
                TableLayoutPanel.Controls(Convert.ToInt32(S(Ax))).ForeColor() = _ForeColors
            Next
        End Set
    End Property
    ' 背景色

    ''' <summary>
    ''' 当前列背景色
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _BackColors As Color = Color.Silver
    ''' <summary>
    ''' Caption label backgrounds, which SetCols creates transparent. The J list must already exist.
    ''' </summary>
    Public Property BackColors() As Color
        Get
            Return _BackColors
        End Get
        Set(ByVal value As Color)
            _BackColors = value
            If J = "" Then Exit Property
            Dim Ax As Integer
            Me.S = J.Split(CStr(","))
            For Ax = 0 To Me.S.Length - 1
                TableLayoutPanel.Controls(Convert.ToInt32(S(Ax))).BackColor = _BackColors
            Next

        End Set
    End Property


    ''' <summary>
    ''' 金额列前景色
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _MForeColors As Color = Color.Black
    ''' <summary>
    ''' Applies to the digit cells listed in O, which SetCols creates with a white background.
    ''' </summary>
    Public Property MForeColors() As Color
        Get
            Return _MForeColors
        End Get
        Set(ByVal value As Color)
            _MForeColors = value
            If O = "" Then Exit Property
            Dim Ax As Integer
            Me.S = O.Split(CStr(","))
            For Ax = 0 To Me.S.Length - 1
                TableLayoutPanel.Controls(Convert.ToInt32(S(Ax))).ForeColor() = _MForeColors
            Next
        End Set
    End Property
    ' 背景色

    ''' <summary>
    ''' 金额列背景色
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _MBackColors As Color = Color.White
    Public Property MBackColors() As Color
        Get
            Return _MBackColors
        End Get
        Set(ByVal value As Color)
            _MBackColors = value
            If O = "" Then Exit Property
            Dim Ax As Integer
            Me.S = O.Split(CStr(","))
            For Ax = 0 To Me.S.Length - 1
                TableLayoutPanel.Controls(Convert.ToInt32(S(Ax))).BackColor = _MBackColors
            Next

        End Set
    End Property

#End Region

    ''' <summary>
    ''' 字体
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _Fonts As New Font("宋体", 9)
    Public Property Fonts() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As System.Drawing.Font)
            _Fonts = value
            ' Labels without a font of their own take the panel's font. This therefore reaches the
            ' captions and digit cells, except digit cells that FormatString has given PrefixFont.
            TableLayoutPanel.Font = _Fonts
        End Set
    End Property
    ''' <summary>
    ''' 记录初始值，用于判断是否为已修改,则在消息处理时比较
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private _CuyValue As String = ""
    ''' <summary>
    ''' FormatString overwrites this with the prefix text followed by one uppercase numeral per
    ''' digit of the rounded amount; for 123.45 that is five numerals. Blank or zero input leaves it
    ''' unchanged.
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
    ''' 设置或者获取当前的所有cell的数目
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property FColCount() As Integer
        Get
            Return ColCount
        End Get
        Set(ByVal value As Integer)
            ' Changes only the count that FormatString uses for the prefix run; the panel's
            ' columns stay as they are.
            ColCount = value

        End Set
    End Property
    Private IntVal As Double
    ''' <summary>
    ''' Holds Val of the raw FormatString input, before rounding. Blank input gives 0.
    ''' </summary>
    Public Property gIntVal() As Double
        Get
            Return IntVal
        End Get
        Set(ByVal value As Double)
            IntVal = value
        End Set
    End Property
    Private _Name As String = ""

    Private _FExpression As String = ""
    Private _IsPrint As Boolean = True
#Region "核心函数"

    Public Sub FormatString(ByVal Value As String)
        Dim strHead, strTemp As String, StrText As String, StrNum As String, i, Sc As Integer, strT As Double
        Try
            '先去掉小数点后面的
            If Value.Trim = "" Then
                IntVal = 0
            Else
                IntVal = Val(Value)
            End If
            ' Rounds to the rightmost place the layout shows: two decimals for MinDigit 13, one
            ' for 12, and whole numbers otherwise. The integer cases below divide further for
            ' higher places.
            Select Case _MinDigit
                Case MinDigitType.Digit13
                    Value = Format(Val(Value), "###0.00")
                Case MinDigitType.Digit12
                    Value = Format(Val(Value), "###0.0")
                Case Else
                    Value = Format(Val(Value), "###0")
            End Select
            '大写开始
            strTemp = Replace(Value, ".", "").Trim
            If _AllPrefix = True Then
                strHead = ""
                ' The run has ColCount minus digit-count copies, so 22 columns and 12345 give 17
                ' copies. When there are at least as many digits as ColCount, the loop runs zero
                ' times.
                For i = 0 To ColCount - strTemp.Length - 1
                    strHead = strHead & _StrPrefix
                Next
                StrText = strHead
            Else
                StrText = _StrPrefix
            End If

            StrNum = ""
            ' Each character goes through Num_Str, whose Int16 parameter receives the
            ' one-character string by implicit conversion.
            For i = 1 To strTemp.Length
                StrNum = StrNum & Num_Str(Mid(strTemp, i, 1))
            Next
            '
            If Trim(Value) = "" Or Val(Value) = 0 Then
                '空值
                InitLEditValue()
                ' Leaves before CuyValue or any prefix is set; the cells are only cleared. The
                ' check reads the rounded string, so 0.004 with two decimals counts as zero.
                Exit Sub
            End If
            _CuyValue = Trim(StrText) & StrNum
            ' Sc is the 1-based position of the point, or 0 for the integer formats.
            Sc = InStr(Value, ".")
            '赋值
            InitLEditValue()
            If O = "" Then Exit Sub
            S = O.Split(CStr(","))
            With TableLayoutPanel
                Select Case _MinDigit
                    Case MinDigitType.Digit13
                        '只读两位
                        .Controls(Convert.ToInt32(S(0))).Text = Num_Str(Mid(Value, Sc + 2, 1)) '分
                        .Controls(Convert.ToInt32(S(1))).Text = Num_Str(Mid(Value, Sc + 1, 1)) '角
                        For i = 2 To S.Length - 1
                            If Sc - i + 1 <= 0 Then Exit For
                            .Controls(Convert.ToInt32(S(i))).Text = Num_Str(Mid(Value, Sc - i + 1, 1))  '元
                        Next
                        ' Length 4 means an amount of the form 0.xx. The units zero is blanked,
                        ' and so is the tenths zero when it is zero, so 0.05 shows only the 5 in
                        ' the last cell, while 0.50 keeps the 5 and its trailing zero.
                        If Len(Value) = 4 And .Controls(Convert.ToInt32(S(2))).Text = Num_Str(0) Then
                            If .Controls(Convert.ToInt32(S(1))).Text = Num_Str(0) Then
                                .Controls(Convert.ToInt32(S(2))).Text = ""
                                .Controls(Convert.ToInt32(S(1))).Text = ""
                            Else
                                .Controls(Convert.ToInt32(S(2))).Text = ""
                            End If
                        End If
                    Case MinDigitType.Digit12
                        '只读两位
                        .Controls(Convert.ToInt32(S(0))).Text = Num_Str(Mid(Value, Sc + 1, 1)) '角
                        For i = 1 To S.Length - 1
                            If Sc - i <= 0 Then Exit For
                            .Controls(Convert.ToInt32(S(i))).Text = Num_Str(Mid(Value, Sc - i, 1))  '元
                        Next
                        ' The same blanking applies to a 0.x amount: the leading units zero is
                        ' removed.
                        If Len(Value) = 3 And .Controls(Convert.ToInt32(S(1))).Text = Num_Str(0) Then
                            If .Controls(Convert.ToInt32(S(0))).Text = Num_Str(0) Then
                                .Controls(Convert.ToInt32(S(0))).Text = ""
                                .Controls(Convert.ToInt32(S(1))).Text = ""
                            Else
                                .Controls(Convert.ToInt32(S(1))).Text = ""
                            End If
                        End If
                    Case MinDigitType.Digit11
                        ' Whole units: digits are written one per cell from the last character
                        ' leftward, so 123 fills S(0) to S(2) with 3, 2, 1.
                        For i = 0 To S.Length - 1
                            If Len(Value) - i <= 0 Then Exit For
                            .Controls(Convert.ToInt32(S(i))).Text = Num_Str(Mid(Value, Len(Value) - i, 1))
                        Next
                    Case Else
                        ' Higher rightmost places: the amount is divided by 10 to the power 11
                        ' minus MinDigit and truncated. With MinDigit 10, 12345 becomes 1234 and
                        ' the last cell is the tens place.
                        Select Case _MinDigit
                            Case MinDigitType.Digit10
                                strT = Val(Value) / 10
                            Case MinDigitType.Digit9
                                strT = Val(Value) / 100
                            Case MinDigitType.Digit8
                                strT = Val(Value) / 1000
                            Case MinDigitType.Digit7
                                strT = Val(Value) / 10000
                            Case MinDigitType.Digit6
                                strT = Val(Value) / 100000
                            Case MinDigitType.Digit5
                                strT = Val(Value) / 1000000
                            Case MinDigitType.Digit4
                                strT = Val(Value) / 10000000
                            Case MinDigitType.Digit3
                                strT = Val(Value) / 100000000
                            Case MinDigitType.Digit2
                                strT = Val(Value) / 1000000000
                            Case MinDigitType.Digit1
                                strT = Val(Value) / 10000000000
                            Case MinDigitType.Digit0
                                strT = Val(Value) / 100000000000
                        End Select
                        ' An amount smaller than the rightmost place shows as all blank, although
                        ' CuyValue was already set from the full amount.
                        If Int(strT) = 0 Then InitLEditValue() : Exit Sub
                        Value = CStr(Int(strT))
                        For i = 0 To S.Length - 1
                            If Len(Value) - i <= 0 Then Exit For
                            .Controls(Convert.ToInt32(S(i))).Text = Num_Str(Mid(Value, Len(Value) - i, 1))
                        Next
                End Select
            End With
            ' Scans the digit cells from the rightmost leftward. Each empty cell gets StrPrefix in
            ' PrefixFont, but only the first one found when AllPrefix is False. Cells blanked for
            ' a 0.xx amount are empty and are included. A blank prefix skips this step.
            If Trim(_StrPrefix) = "" Then Exit Sub
            For i = 0 To S.Length - 1
                If TableLayoutPanel.Controls(Convert.ToInt32(S(i))).Text = "" Then
                    TableLayoutPanel.Controls(Convert.ToInt32(S(i))).Text() = _StrPrefix
                    TableLayoutPanel.Controls(Convert.ToInt32(S(i))).Font = _PrefixFont
                    If _AllPrefix = False Then Exit Sub
                End If
            Next
        Catch exx As Exception
            WriteErrorLogs(exx.ToString)
            ' Formatting errors are logged and shown with code 15002.
            ModCommon.MsgShow(exx, "15002", "", "")
        End Try
    End Sub


#End Region
    ''' <summary>
    ''' 参数值 1
    ''' </summary>
    ''' <remarks></remarks>
    Private J As String = ""
    ''' <summary>
    ''' 参数值 -1
    ''' </summary>
    ''' <remarks></remarks>
    Private O As String = ""

    ''' <summary>
    ''' Scratch array for walking J or O, the comma-separated indices of caption labels and digit
    ''' cells that SetCols fills. Each member that uses it splits afresh before reading.
    ''' </summary>
    Private S() As String = Nothing

    ''' <summary>
    ''' '该按钮以下的控件都要隐藏
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub InitLEditValue()
        ' Clears only the text of the digit cells. Their fonts and all caption labels stay as they
        ' are.
        If O = "" Then Exit Sub
        Dim Ax As Integer
        Me.S = O.Split(CStr(","))
        For Ax = 0 To S.Length - 1
            TableLayoutPanel.Controls(Convert.ToInt32(S(Ax))).Text() = ""
        Next
    End Sub

    ''' <summary>
    ''' 将简单的数字转为中文字符串
    ''' </summary>
    ''' <param name="num">数字</param>
    ''' <param name="BigNum">采用金额显示</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Num_Str(ByRef num As Int16, Optional ByRef BigNum As Boolean = True) As String
        ' Maps 0 to 9 to the uppercase financial numerals by default, or to the ordinary numerals
        ' when BigNum is False. Any other number returns an empty string. A string argument is
        ' converted to Int16 at the call site, so a non-digit character fails in the caller rather
        ' than inside this Try.
        Try
            Dim Str As String = ""
            If BigNum = True Then
                Select Case num
                    Case 0 : Str = "零"
                    Case 9 : Str = "玖"
                    Case 8 : Str = "捌"
                    Case 7 : Str = "柒"
                    Case 6 : Str = "陆"
                    Case 5 : Str = "伍"
                    Case 4 : Str = "肆"
                    Case 3 : Str = "叁"
                    Case 2 : Str = "贰"
                    Case 1 : Str = "壹"
                End Select
            Else
                Select Case num
                    Case 0 : Str = "零"
                    Case 1 : Str = "一"
                    Case 2 : Str = "二"
                    Case 3 : Str = "三"
                    Case 4 : Str = "四"
                    Case 5 : Str = "五"
                    Case 6 : Str = "六"
                    Case 7 : Str = "七"
                    Case 8 : Str = "八"
                    Case 9 : Str = "九"
                End Select
            End If
            Return Str
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try

    End Function
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        On Error Resume Next
        ' Alpha 60 over the RGB of Color.Transparent gives a translucent background. Any error
        ' here or in the next statement is skipped because of the On Error Resume Next above.
        Me.BackColor = Color.FromArgb(60, Color.Transparent)

        ' DoubleBuffered is a protected member of Control, so it is reached by reflection with
        ' NonPublic. Buffering the panel reduces flicker when SetCols rebuilds many labels.
        Me.TableLayoutPanel.GetType.GetProperty("DoubleBuffered", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic).SetValue(Me.TableLayoutPanel, True, Nothing)
    End Sub

End Class
