' Draws a monetary amount into a row of ruled columns, one digit per column, with an optional
' header row of place-value labels taken from AcctStr. The amount enters through FormatString,
' either from a caller or when the txtEnterNum overlay is committed by Enter or by leaving the
' control. FormatString stores the numeric amount in IntVal and the column digits in _CuyValue,
' and writes the amount into Fun.tActCurrency at the slot held in Tag. The Paint handler reads
' _CuyValue, SetTop, SetUp, rows, ShowLabel and MoneySymbol to lay out the grid, so properties
' whose setters call Refresh redraw at once while the others wait for the next paint. The overlay
' text box is opened by sClick only when canEdit is False, regroups its digits with commas as they
' are typed, and has its own right-click edit menu.
Imports System.Windows.Forms.Control
Imports CommonClass

Public Class AcctCuy
    ''' <summary>
    ''' Zero stands for unset; the rows getter then reports 2, which is a header row plus one digit
    ''' row.
    ''' </summary>
    Private _row As Integer = 0
    Private _value As String
    ''' <summary>
    ''' _setTop and _setUp are the first and last indexes into the AcctStr labels shown as columns;
    ''' a _setUp of 0 reads back as 13, so by default all 14 labels appear.
    ''' </summary>
    Private _setTop, _setUp As Integer
    Private _GID As String = ""
    Private _Name As String = ""
    Private _IsLock As Boolean = False
    Private _PrintBorderStyle As Boolean = False
    Private _MoneySymbol As String = ""
    Private _ControlReadOnly As Boolean = True
    Private _Fonts As System.Drawing.Font = New Font("宋体", 9)
    Private _ForeColors As System.Drawing.Color = Color.Black
    Private _IsPrint As Boolean = True
    Private _FExpression As String = ""
    Private _ShowLabel As Boolean = True
    '区域触发事件
    Public Event MonthCalVisible As EventHandler
    '值修改事件
    Public Event ValueChanged As EventHandler
    ''' <summary>
    ''' Public flag read inverted by the handlers: the input overlay opens, commits and raises
    ''' ValueChanged only while canEdit is False.
    ''' </summary>
    Public canEdit As Boolean = True
    Private _FTab As Integer
    '科目显示格式
    Private Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
    ''' <summary>
    ''' Digit string drawn by Paint with the decimal point removed, e.g. "123450" for 1234.5 when
    ''' SetUp is 13; filled by FormatString.
    ''' </summary>
    Private _CuyValue As String = ""
    ''' <summary>
    ''' Numeric amount parsed from the last non-blank entry; FormatString also copies it into
    ''' Fun.tActCurrency.
    ''' </summary>
    Private IntVal As Double
    ''' <summary>
    ''' Recomputed on every paint as SetUp - SetTop + 1 and exposed through FColCount.
    ''' </summary>
    Private ColCount As Integer
    ''' <summary>
    ''' True while the input overlay is open: set by sClick, cleared by sLeave.
    ''' </summary>
    Private _IsTap As Boolean
    '********************************************************
    '过程名：    GID
    '作  用：    GID
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property
    '********************************************************
    '过程名：    FName
    '作  用：    FName
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property
    '********************************************************
    '过程名：    IsLock
    '作  用：    IsLock
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property
    '********************************************************
    '过程名：    rows
    '作  用：    rows
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property rows() As Integer
        Get
            ' A stored 0 is replaced by 2; a value of 1 makes Paint divide by zero, and the
            ' conversion error that follows is caught and logged there.
            If _row = 0 Then
                Return 2
            Else
                Return _row
            End If
        End Get
        Set(ByVal value As Integer)
            _row = value
            ' Repaint so the new row count is laid out immediately.
            Me.Refresh()
        End Set
    End Property
    '********************************************************
    '过程名：    SetTop
    '作  用：    SetTop
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property SetTop() As Integer
        Get
            Return _setTop
        End Get
        Set(ByVal value As Integer)
            _setTop = value
            Me.Refresh()
        End Set
    End Property
    '********************************************************
    '过程名：    SetUp
    '作  用：    SetUp
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property SetUp() As Integer
        Get
            ' 0 means unset and falls back to 13, the last AcctStr index.
            If _setUp = 0 Then
                Return 13
            Else
                Return _setUp
            End If
        End Get
        Set(ByVal value As Integer)
            _setUp = value
            Me.Refresh()
        End Set
    End Property
    '********************************************************
    '过程名：    ForeColors
    '作  用：    ForeColors
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property ForeColors() As System.Drawing.Color
        Get
            ' The setter does not repaint; a new colour shows on the next Paint, and the same
            ' holds for Fonts.
            Return _ForeColors
        End Get
        Set(ByVal value As System.Drawing.Color)
            _ForeColors = value
        End Set
    End Property
    '********************************************************
    '过程名：    Fonts
    '作  用：    Fonts
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property Fonts() As System.Drawing.Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As System.Drawing.Font)
            _Fonts = value
        End Set
    End Property
    '********************************************************
    '过程名：    ControlReadOnly
    '作  用：    ControlReadOnly
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property ControlReadOnly() As Boolean
        Get
            Return _ControlReadOnly
        End Get
        Set(ByVal value As Boolean)
            _ControlReadOnly = value
        End Set
    End Property
    '********************************************************
    '过程名：    IsPrint
    '作  用：    IsPrint
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property IsPrint() As Boolean
        Get
            ' When False, Paint draws nothing at all.
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property
    '********************************************************
    '过程名：    FExpression
    '作  用：    FExpression
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property FExpression() As String
        Get
            ' A non-empty expression stops FormatString from writing the amount into
            ' Fun.tActCurrency.
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property
    '********************************************************
    '过程名：    PrintBorderStyle
    '作  用：    PrintBorderStyle
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property PrintBorderStyle() As Boolean
        Get
            Return _PrintBorderStyle
        End Get
        Set(ByVal value As Boolean)
            _PrintBorderStyle = value
        End Set
    End Property
    '********************************************************
    '过程名：    MoneySymbol
    '作  用：    MoneySymbol
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property MoneySymbol() As String
        Get
            ' Empty draws digits only; a three-character symbol is spread over three columns,
            ' while a symbol of any other length fills a single column.
            Return _MoneySymbol
        End Get
        Set(ByVal value As String)
            _MoneySymbol = value
        End Set
    End Property
    '********************************************************
    '过程名：    ShowLabel
    '作  用：    ShowLabel
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property ShowLabel() As Boolean
        Get
            Return _ShowLabel
        End Get
        Set(ByVal value As Boolean)
            _ShowLabel = value
            ' Repaints because hiding the labels changes the height of the digit cells.
            Me.Refresh()
        End Set
    End Property
    '********************************************************
    '过程名：    FTab
    '作  用：    FTab
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal value As Integer)
            _FTab = value
        End Set
    End Property
    '********************************************************
    '过程名：    AcctControl_Paint
    '作  用：    AcctControl PAINT事件
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Private Sub AcctControl_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        '行高 ，列宽
        Dim w, h As Integer
        Dim Ht As Integer
        Dim g As System.Drawing.Graphics
        Dim j, i As Integer

        Dim Wc As Integer
        Dim fmt As System.Drawing.StringFormat
        Dim MyArr() As String

        Try
            If IsPrint = True Then
                ' With the defaults SetTop 0 and SetUp 13 this gives 14 columns.
                ColCount = (Me.SetUp - Me.SetTop) + 1

                g = e.Graphics
                fmt = New Drawing.StringFormat
                fmt.LineAlignment = StringAlignment.Center
                fmt.Alignment = StringAlignment.Center

                '标题行高
                h = 15
                ' w is the height of each digit row: what remains below the 15-pixel header, split
                ' over rows - 1; e.g. a Height of 45 with 2 rows gives 30.
                w = CInt(CDbl((Me.Height - h)) / (rows - 1))
                '列宽
                Ht = CInt(CDbl((Me.Width)) / CDbl((ColCount)))

                ' j holds the column count and Wc the number of rows the goto loop below visits;
                ' Ht (Width / ColCount) is the column width, e.g. 280 pixels over 14 columns gives
                ' 20.
                j = ColCount
                Wc = Me.rows

                ' A zero amount is padded so the grid shows zeros in the last columns: "000" for
                ' SetUp 13 fills units, tenths and hundredths, and "00" for SetUp 12.
                If _CuyValue <> "" Then
                    If Val(_CuyValue) = 0 Then
                        Select Case Me.SetUp
                            Case 13
                                _CuyValue = "000"
                            Case 12
                                _CuyValue = "00"
                        End Select
                    End If
                End If

                Dim h1 As Integer
                ' MyArr receives the symbol characters followed by the digits, in reverse order,
                ' so index 0 holds the last digit and h1 is the number of filled entries.
                If MoneySymbol <> "" Then
                    Select Case MoneySymbol.Length
                        Case 3
                            ReDim MyArr(_CuyValue.Length + 2)
                            h1 = _CuyValue.Length + 3
                        Case Else
                            ReDim MyArr(_CuyValue.Length)
                            h1 = _CuyValue.Length + 1
                    End Select
                Else
                    ' With no symbol and an empty _CuyValue the upper bound is -1, which gives an
                    ' empty array and an h1 of 0.
                    ReDim MyArr(_CuyValue.Length - 1)
                    h1 = _CuyValue.Length
                End If

                Dim g1 As Integer = 0
                ' Trace: _CuyValue "12345" with symbol "$" gives an h1 of 6; MyArr(5) is the
                ' symbol and MyArr(4) down to MyArr(0) hold 1 to 5.
                While g1 < h1

                    If MoneySymbol <> "" Then
                        ' If the value is empty, the slots stay unassigned.
                        If CuyValue <> "" Then
                            Select Case MoneySymbol.Length
                                Case 3
                                    ' A three-character symbol lands in MyArr(h1-1), (h1-2) and
                                    ' (h1-3) in reading order, and the digits start at g1 = 3.
                                    If (g1 = 0) Then
                                        MyArr(h1 - g1 - 1) = Microsoft.VisualBasic.Strings.Left(MoneySymbol, 1)
                                    ElseIf (g1 = 1) Then
                                        MyArr(h1 - g1 - 1) = Mid(MoneySymbol, 2, 1)
                                    ElseIf (g1 = 2) Then
                                        MyArr(h1 - g1 - 1) = Microsoft.VisualBasic.Strings.Right(MoneySymbol, 1)
                                    Else
                                        MyArr(h1 - g1 - 1) = _CuyValue.Chars(g1 - 3).ToString()
                                    End If
                                Case Else
                                    If g1 = 0 Then
                                        MyArr(h1 - g1 - 1) = MoneySymbol
                                    Else
                                        MyArr(h1 - g1 - 1) = _CuyValue.Chars(g1 - 1).ToString()
                                    End If
                            End Select
                        End If
                    Else
                        MyArr(h1 - g1 - 1) = _CuyValue.Chars(g1).ToString()
                    End If

                    g1 = g1 + 1
                End While


                ' k is the row being drawn, with 0 for the header; hiding the header starts k at
                ' 1. The goto pair forms a loop that draws rows k up to Wc - 1.
                Dim k As Integer = 0
                If ShowLabel = True Then
                    GoTo EIF_JUMP
                Else
                    k = k + 1
                    GoTo EIF_JUMP
                End If
ZHUANG:  '////////////////////////////////////////
                ' Header row: column m shows AcctStr label SetTop + m, in a cell h pixels tall.
                If k = 0 Then
                    Dim m As Integer
                    For m = 0 To j - 1
                        Dim n As New System.Drawing.Point(m * Ht, k * h)
                        Dim cBounds As New System.Drawing.Rectangle(n.X, n.Y, Ht, h)
                        Dim str As String
                        ' Cells outside the invalidated clip rectangle are skipped.
                        If cBounds.IntersectsWith(e.ClipRectangle) Then
                            g.DrawRectangle(Pens.Black, cBounds)
                            Dim sArr() As String
                            sArr = AcctStr.Split(",")
                            Dim jArr As New ArrayList
                            Dim kk As Integer
                            For kk = SetTop To SetUp
                                jArr.Add(sArr(kk))
                            Next
                            str = String.Format(jArr(m))

                            Using br As New SolidBrush(Me._ForeColors)
                                g.DrawString(str, _Fonts, _
                                                br, _
                                                cBounds, fmt)
                            End Using
                        End If
                    Next
                Else

                    Dim m As Integer
                    For m = 0 To j - 1
                        Dim str As String
                        Dim n As Drawing.Point
                        Dim cBounds As Drawing.Rectangle
                        ' Without the header, the digit cell starts at the top and also takes the
                        ' header's height (h + w); with it, row k sits below the header at h + (k
                        ' - 1) * w. With ShowLabel False, every pass draws into that same top
                        ' cell.
                        If (_ShowLabel = False) Then
                            n = New System.Drawing.Point(m * Ht, 0)
                            cBounds = New System.Drawing.Rectangle(n.X, n.Y, Ht, h + w)
                        Else
                            n = New System.Drawing.Point(m * Ht, h + (k - 1) * w)
                            cBounds = New System.Drawing.Rectangle(n.X, n.Y, Ht, w)
                        End If


                        If cBounds.IntersectsWith(e.ClipRectangle) Then
                            Try
                                Using br As New SolidBrush(Me._ForeColors)
                                    ' Column m shows MyArr(j - m - 1), which aligns the last digit
                                    ' to the rightmost column; with 14 columns and six entries,
                                    ' columns 0 to 7 index past the array, and the empty Catch
                                    ' leaves those cells blank.
                                    g.DrawString(MyArr(j - m - 1), _Fonts, _
                                                                 br, _
                                                                 cBounds, fmt)
                                End Using
                            Catch ex As Exception
                            End Try
                        End If

                    Next
                End If
                ' Advance to the next row after the header or a digit row; with rows set to 3 and
                ' the header shown, the same digits are drawn twice, in rows 1 and 2.
                k = k + 1
EIF_JUMP:
                If k < Wc Then
                    GoTo ZHUANG
                End If

            End If
        Catch ex As Exception
            ' Any other failure while painting is logged and reported under code 10001.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "10001", "", "")
        End Try
    End Sub
    '********************************************************
    '过程名：    CuyValue
    '作  用：    设置值
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property CuyValue() As String
        Get
            ' Reads and writes _CuyValue raw, without the rounding FormatString applies; Paint
            ' draws whatever string is set here.
            Return _CuyValue
        End Get
        Set(ByVal value As String)
            _CuyValue = value
        End Set
    End Property
    '********************************************************
    '过程名：    gIntVal
    '作  用：    获取金额
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property gIntVal() As Double
        Get
            ' Plain access to the parsed amount; setting it does not change the drawn digits.
            Return IntVal
        End Get
        Set(ByVal value As Double)
            IntVal = value
        End Set
    End Property
    '********************************************************
    '过程名：    FColCount
    '作  用：    FColCount
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property FColCount() As Integer
        Get
            ' Paint recomputes ColCount, so a value set here lasts only until the next repaint.
            Return ColCount
        End Get
        Set(ByVal value As Integer)
            ColCount = value
        End Set
    End Property
    '********************************************************
    '过程名：    IsTap
    '作  用：    是否获取焦点
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Property IsTap() As Boolean
        Get
            Return _IsTap
        End Get
        Set(ByVal value As Boolean)
            _IsTap = value
        End Set

    End Property

    ''' <summary>
    ''' Converts entered text into the drawn digit string and the numeric amount; an empty string
    ''' clears the display and returns before Fun.tActCurrency is touched.
    ''' </summary>
    Public Sub FormatString(ByVal Value As String)
        Try
            If Value = "" Then
                _CuyValue = ""
                Exit Sub
            End If
            If Value.Trim <> "" Then
                ' Commas become spaces, which Val ignores, so "1,234.5" parses as 1234.5.
                Value = Value.Replace(",", " ")
                IntVal = Val(Value)
            End If
            ' Rounds to the number of decimal columns: SetUp 13 turns 1234.5 into "1234.50", SetUp
            ' 12 into "1234.5", and any other SetUp keeps no decimals.
            Select Case Me.SetUp
                Case 13
                    Value = Format(Val(Value), "###0.00")
                Case 12
                    Value = Format(Val(Value), "###0.0")
                Case Else
                    Value = Format(Val(Value), "###0")
            End Select

            ' Zero is stored as Val's result converted to the string "0", which Paint then pads to
            ' "000" or "00"; other amounts lose the decimal point, e.g. "1234.50" becomes
            ' "123450", before going through Fun.strNum.
            If Val(Value) = 0 Then
                _CuyValue = Val(Value)
            Else
                _CuyValue = Replace(Value, ".", "")
                _CuyValue = Fun.strNum(_CuyValue)
            End If


            _CuyValue = _CuyValue.Trim

            ' An untagged control gets slot 0 in a freshly re-dimensioned Fun.tActCurrency; ReDim
            ' without Preserve replaces whatever array was there.
            If Me.Tag Is Nothing Then
                ReDim Fun.tActCurrency(0)
                Me.Tag = 0
            End If
            ' When FExpression is set, the slot is left untouched.
            If FExpression = "" Then
                Fun.tActCurrency(Me.Tag).Value = IntVal
            End If
        Catch ex As Exception
            ' Failures are logged and reported under code 10002.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "10002", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Focusing the overlay raises MonthCalVisible, just as a click on the control does.
    ''' </summary>
    Private Sub txtEnterNum_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnterNum.GotFocus
        RaiseEvent MonthCalVisible(sender, e)

    End Sub
    Private Sub AcctCuy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent MonthCalVisible(sender, e)
        sClick()
    End Sub
    '********************************************************
    '过程名：    sClick
    '作  用：    sClick
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Sub sClick()
        ' Errors while sizing or focusing the overlay are ignored.
        On Error Resume Next
        ' Opens the overlay only when canEdit is False; the box is sized to cover the whole
        ' control and centred on it, and any existing text is selected so typing replaces it.
        If (canEdit = False) Then
            IsTap = True
            txtEnterNum.BorderStyle = BorderStyle.FixedSingle
            txtEnterNum.Width = Me.Width
            txtEnterNum.Height = Me.Height
            txtEnterNum.Location = New System.Drawing.Point((Me.Width / 2) - (txtEnterNum.Width / 2), (Me.Height / 2) - (txtEnterNum.Height / 2))
            txtEnterNum.Visible = True
            txtEnterNum.Focus()
            If txtEnterNum.Text.Length <> 0 Then
                txtEnterNum.SelectionStart = 0
                txtEnterNum.SelectAll()
            End If
        End If
    End Sub
    Private Sub _txtEnterNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEnterNum.KeyDown
        If (canEdit = False) Then
            ' Enter commits the entry: the overlay hides, the trimmed text passed through
            ' Fun.StringCleaner with a comma goes to FormatString, and ValueChanged is raised.
            If e.KeyCode = Keys.Return Then
                txtEnterNum.Visible = False
                FormatString(Fun.StringCleaner(txtEnterNum.Text.Trim, ","))
                RaiseEvent ValueChanged(sender, e)
            End If
        End If
    End Sub
    Private Sub AcctCuy_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        ' Leaving the control commits the overlay text again through sLeave, so a value confirmed
        ' with Enter raises ValueChanged a second time on leave.
        If (canEdit = False) Then
            sLeave()
            RaiseEvent ValueChanged(sender, e)
        End If
    End Sub
    '********************************************************
    '过程名：    sLeave
    '作  用：    sLeave
    '算  法：    
    '全局变量:   NONE
    '返  回:     NONE
    '参数说明：  
    '********************************************************
    Public Sub sLeave()
        ' Public and not gated by canEdit: it clears IsTap, hides the overlay and re-formats the
        ' overlay's current text.
        If (txtEnterNum IsNot Nothing) Then
            IsTap = False
            txtEnterNum.Visible = False
            FormatString(Fun.StringCleaner(txtEnterNum.Text.Trim, ","))
        End If
    End Sub
    Private Sub txtEnterNum_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnterNum.LostFocus
        API.SetControlEnabled(Me, False)
    End Sub
    Private Sub AcctCuy_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Half-width IME input keeps typed digits as the ASCII characters that the TextChanged
        ' filter accepts.
        Me.ImeMode = Windows.Forms.ImeMode.OnHalf

    End Sub
    ''' <summary>
    ''' Filters the overlay text to digits, one minus sign, one decimal point and commas, then
    ''' regroups the whole-number part in threes.
    ''' </summary>
    Private Sub txtEnterNum_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnterNum.TextChanged
        Try
            Dim x As Char()
            x = txtEnterNum.Text.ToCharArray
            Dim txt As String = ""
            Dim flage As Boolean = True

            Dim i As Integer = 0
            While i < x.Length
                ' A leading '.' is replaced by a null placeholder without advancing i, so the next
                ' pass reads the placeholder and moves on; the dot is dropped.
                If AscW(x(0)) = 46 Then '.
                    x(0) = vbNullChar
                Else
                    Select Case AscW(x(i))
                        Case Asc("0") To Asc("9")
                        Case Asc("-")
                            ' Once a second '-' or '.' is seen, flage stays False, so that
                            ' character and every later one are dropped.
                            If InStr(txt, "-") > 0 Then '已经存在负号
                                flage = False
                            End If
                        Case Asc(".")
                            If InStr(txt, ".") > 0 Then '已经存在小数点
                                flage = False
                            End If
                        Case Asc(",")
                        Case Else
                            ' Any other character becomes a null placeholder.
                            x(i) = vbNullChar
                    End Select
                    If flage = False Then
                        x(i) = vbNullChar
                    End If
                    txt = txt + x(i).ToString
                    i = i + 1
                End If
            End While

            ' The placeholders and the old commas are passed to Fun.StringCleaner before the
            ' digits are regrouped.
            txt = Fun.StringCleaner(txt, vbNullChar)
            txt = Fun.StringCleaner(txt, ",")

            ' Only the part before the first '.' is regrouped; the fraction is appended unchanged.
            Dim arr = txt.Split(".")
            If arr.Length > 0 Then
                txt = arr(0)
            End If
            Dim t As Integer = 0
            txt = StrReverse(txt)
            ' In the reversed text a comma goes at 3, 7, 11 and so on, each earlier comma shifting
            ' the next by one; e.g. "1234567" becomes "765,4321", then "765,432,1", which reads
            ' back as "1,234,567". TrimEnd leaves the minus, now at the end, out of the length
            ' test, so "-123" gets no comma and "-1234" becomes "-1,234".
            While txt.TrimEnd("-"c).Length - ((t + 1) * 3 + t) > 0
                txt = txt.Insert((t + 1) * 3 + t, ",")
                t = t + 1
            End While
            txt = StrReverse(txt)
            If arr.Length > 1 Then
                txt = txt + "." + arr(1)
            End If
            ' Assigning Text raises this handler again; the already formatted string passes
            ' through the filter unchanged.
            txtEnterNum.Text = txt
            '将光标置于最右侧
            txtEnterNum.SelectionStart = txt.Length

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Failures are logged and reported under code 10003.
            MsgShow(ex, "10003", "", "")
        End Try


    End Sub

    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        txtEnterNum.Copy()
    End Sub

    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        If txtEnterNum.CanUndo Then
            txtEnterNum.Undo()
        End If
    End Sub

    Private Sub selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectall.Click
        txtEnterNum.SelectAll()
    End Sub

    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        ' Clears the whole box, not just the selection.
        txtEnterNum.Clear()
    End Sub

    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click

        ' With text selected, answering No collapses the selection to its end, so the paste is
        ' inserted after the selection instead of replacing it.
        If Me.txtEnterNum.SelectionLength > 0 Then
            If MessageBox.Show("是否覆盖选中的文本?", "覆盖", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                txtEnterNum.SelectionStart = txtEnterNum.SelectionStart + txtEnterNum.SelectionLength
                txtEnterNum.SelectionLength = 0
            End If
        End If

        txtEnterNum.Paste()


    End Sub

    Private Sub clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clip.Click
        txtEnterNum.Cut()
    End Sub

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click
        If txtEnterNum.CanRedo Then
            txtEnterNum.Redo()
        End If
    End Sub


    Private Sub txtEnterNum_MouseUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEnterNum.MouseUp
        Try
            ' On a right-click, each menu item is enabled only when its action is possible right
            ' now, and then the menu is shown at the pointer.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                '---把重做菜单设为可用-----
                If txtEnterNum.CanRedo Then
                    redo.Enabled = True
                Else
                    redo.Enabled = False
                End If

                '------如果能执行撤消操作则撤消把菜单设为可用否则就不可用-------
                If txtEnterNum.CanUndo Then
                    undo.Enabled = True
                Else
                    undo.Enabled = False
                End If


                '----如果有选中文本则剪切和复制菜单可用，否则不可用-------
                If txtEnterNum.SelectionLength > 0 Then
                    copy.Enabled = True
                    clip.Enabled = True
                Else
                    copy.Enabled = False
                    clip.Enabled = False
                End If

                '---取得粘贴板上所复制的格式，%符号规定以TEXT（文本）样显示-----
                Dim iType As IDataObject = Clipboard.GetDataObject()
                ' Paste is offered only when the clipboard holds text.
                If iType.GetDataPresent(DataFormats.Text) Then
                    paste.Enabled = True
                Else
                    paste.Enabled = False
                End If

                '---在鼠标所指位置显示相对于文本框的弹出菜单-----
                ContextMenuStrip1.Show(txtEnterNum, New System.Drawing.Point(e.X, e.Y))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub


End Class
