' Draws a money amount as a row of columns, one digit per column beside a Chinese place label, and
' lets the user type a new amount into a text box laid over the control. FormatString turns the
' typed text into the digit string AcctString and the number IntVal. It also writes the value into
' the shared Fun.tActSplit slot chosen by the control's Tag. The Paint handler reads AcctString,
' the SetTop/SetUp range or the UserDefine labels, and the prefix settings to lay out the cells.
' Clicking opens the editor only while canEdit is False; pressing Enter or leaving the control
' hides it, runs FormatString and raises ValueChanged.
Imports System.Text
Imports CommonClass

Public Class AcctSplit
    ''' <summary>
    ''' Backing field for rows; the getter reports 0 as 1.
    ''' </summary>
    Dim _row As Integer = 0      '每格
    ''' <summary>
    ''' _setTop and _setUp are inclusive indexes into AcctStr; the defaults 7 and 11 select
    ''' 万,千,百,十,元, which gives five columns.
    ''' </summary>
    Dim _setTop As Integer = 7   '移动值
    ''' <summary>
    ''' The SetUp getter reads zero as 13, which runs through 分; FormatString sets the number of
    ''' decimals from this value.
    ''' </summary>
    Dim _setUp As Integer = 11  '移动值(默认值为元，即小数点前的个数)
    Dim _AcctWidth As Double = 0.0
    Dim _CustomString As String = ""  '自定义字符串
    Dim _AcctString As String = ""    '分割数字
    ''' <summary>
    ''' Font for the digits; the labels use the control's own Font and the prefix uses PrefixFont.
    ''' </summary>
    Dim _Fonts As Font = New Font("宋体", 9)
    Dim _IsLock As Boolean = False
    Dim _GID As String = ""
    Dim _IsPrint As Boolean = True
    ''' <summary>
    ''' The prefix symbol is always drawn with a black brush, whatever the colour properties say.
    ''' </summary>
    Dim _PrefixFont As Font = New Font("Wingdings 2", 9)   '拉丁文字体
    ''' <summary>
    ''' ForeColors and BackColors colour the label part of each cell; MForeColors and MBackColors
    ''' colour the digit part.
    ''' </summary>
    Dim _ForeColors As Color = Color.Black
    Dim _BackColors As Color = Color.Silver
    Dim _MForeColors As Color = Color.Black
    Dim _MBackColors As Color = Color.White
    Dim _UserDefine As String = ""   '自定义分割
    Dim _UserDefineCol As Integer = 0
    Dim _UserDefineChage As Boolean = False
    Dim _AllPrefix As Boolean = False
    Dim _PrintBorderStyle As Boolean = False
    Event MonthCalVisible As EventHandler
    Event ValueChanged As EventHandler
    Public canEdit As Boolean = True '可编辑状态
    Dim _CuyValue As String = ""
    ''' <summary>
    ''' Amount parsed by FormatString, exposed as gIntVal; in numeric mode it goes into the shared
    ''' slot, and the editor shows it when it is non-zero.
    ''' </summary>
    Dim IntVal As Double
    ''' <summary>
    ''' Column count from the most recent paint, exposed as FColCount.
    ''' </summary>
    Dim ColCount As Integer
    Dim _FExpression As String = ""
    Dim _Name As String = ""
    Dim _IsTap As Boolean '输入框是否可见
    Dim _FTab As Integer '是否是Tap输入的
    ''' <summary>
    ''' Fourteen place labels, indexes 0 to 13, from the highest thousand down to 分; index 11 is 元,
    ''' 12 is 角 and 13 is 分.
    ''' </summary>
    Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    Public Property CuyValue() As String
        Get
            Return _CuyValue
        End Get
        Set(ByVal value As String)
            _CuyValue = value
        End Set
    End Property

    Public Property gIntVal() As Double
        Get
            Return IntVal
        End Get
        Set(ByVal value As Double)
            IntVal = value
        End Set
    End Property

    Public Property FColCount() As Integer
        Get
            Return ColCount
        End Get
        Set(ByVal value As Integer)
            ColCount = value
        End Set
    End Property

    Public Property PrefixFont() As Font
        Get
            Return _PrefixFont
        End Get
        Set(ByVal value As Font)
            _PrefixFont = value
        End Set
    End Property

    Public Property Fonts() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As Font)
            _Fonts = value
        End Set
    End Property

    ''' <summary>
    ''' Setters that feed the layout call Refresh so the control repaints at once.
    ''' </summary>
    Public Property SetTop() As Integer
        Get
            Return _setTop
        End Get
        Set(ByVal value As Integer)
            _setTop = value
            Me.Refresh()
        End Set
    End Property

    Public Property SetUp() As Integer
        Get
            ' With no value set, the range runs to index 13, so two decimal columns are shown.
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

    Public Property rows() As Integer
        Get
            If _row = 0 Then
                Return 1
            End If
            Return _row
        End Get
        Set(ByVal value As Integer)
            _row = value
            Me.Refresh()
        End Set
    End Property

    Public Property AcctWidth() As Double
        Get
            Return _AcctWidth
        End Get
        Set(ByVal value As Double)
            _AcctWidth = value
            Me.Refresh()
        End Set
    End Property

    Public Property CustomString() As String
        Get
            Return _CustomString
        End Get
        Set(ByVal value As String)
            _CustomString = value
            Me.Refresh()
        End Set
    End Property

    Public Property AcctString() As String
        Get
            Return _AcctString
        End Get
        Set(ByVal value As String)
            _AcctString = value
            Me.Refresh()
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
    ''' The colour setters do not call Refresh; a change shows up only on the next repaint.
    ''' </summary>
    Public Property ForeColors() As Color
        Get
            Return _ForeColors
        End Get
        Set(ByVal value As Color)
            _ForeColors = value
        End Set
    End Property

    Public Property BackColors() As Color
        Get
            Return _BackColors
        End Get
        Set(ByVal value As Color)
            _BackColors = value
        End Set
    End Property

    Public Property MForeColors() As Color
        Get
            Return _MForeColors
        End Get
        Set(ByVal value As Color)
            _MForeColors = value
        End Set
    End Property

    Public Property MBackColors() As Color
        Get
            Return _MBackColors
        End Get
        Set(ByVal value As Color)
            _MBackColors = value
        End Set
    End Property
    '用户定义
    Public Property UserDefine() As String
        Get
            Return _UserDefine
        End Get
        Set(ByVal value As String)
            _UserDefine = value
            Me.Refresh()
        End Set
    End Property

    Public Property UserDefineCol() As Integer
        Get
            ' With no column count set, the user-defined layout takes the same width as the
            ' standard SetTop..SetUp span, which is 5 with the defaults.
            If _UserDefineCol = 0 Then
                Return SetUp - SetTop + 1
            End If
            Return _UserDefineCol
        End Get
        Set(ByVal value As Integer)
            _UserDefineCol = value
            Me.Refresh()
        End Set
    End Property

    Public Property UserDefineChage() As Boolean
        Get
            Return _UserDefineChage
        End Get
        Set(ByVal value As Boolean)
            _UserDefineChage = value
            Me.Refresh()
        End Set
    End Property
    '自定义部分是否全部打印
    Public Property AllPrefix() As Boolean
        Get
            Return _AllPrefix
        End Get
        Set(ByVal value As Boolean)
            _AllPrefix = value
            Me.Refresh()
        End Set
    End Property

    '工程字段名称
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property PrintBorderStyle() As Boolean
        Get
            Return _PrintBorderStyle
        End Get
        Set(ByVal value As Boolean)
            _PrintBorderStyle = value
        End Set
    End Property
    '编辑框是否可见
    Public Property IsTap() As Boolean
        Get
            Return _IsTap
        End Get
        Set(ByVal value As Boolean)
            _IsTap = value
        End Set
    End Property

    '是否通过Tap输入
    Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal value As Integer)
            _FTab = value
        End Set
    End Property

    '格式化字符串
    Public Sub FormatString(ByVal Value As String)
        Try
            ' Empty input clears the amount and skips the formatting, going straight to the
            ' Fun.tActSplit write below.
            If Value = "" Then
                AcctString = ""
                IntVal = 0
                CuyValue = ""
                GoTo WriteSlot
            End If
            If Not UserDefineChage Then
                If Not Value.Trim = "" Then
                    ' Commas become spaces because Val ignores blanks, so "1,234.6" reads as
                    ' 1234.6 rather than stopping at the comma.
                    Value = Value.Replace(",", " ")
                    IntVal = Val(Value)
                End If
                ' The number of decimal places follows the last column shown: through 分 keeps two,
                ' through 角 keeps one, and anything else keeps none. The digit string therefore
                ' ends exactly at that column.
                Select Case SetUp
                    Case 13
                        '保留小数点后两位
                        Value = Format(Val(Value), "###0.00")
                    Case 12
                        Value = Format(Val(Value), "###0.0")
                    Case Else
                        Value = Format(Val(Value), "###0")
                End Select

                ' A zero amount skips the strip and Fun.strNum steps and is stored as the text
                ' "0".
                If Val(Value) = 0 Then
                    _CuyValue = Val(Value)
                Else
                    ' Removing the point leaves one character per column; the paint code
                    ' right-aligns them.
                    _CuyValue = Replace(Value, ".", "")
                    _CuyValue = Fun.strNum(_CuyValue)
                End If
                _CuyValue = _CuyValue.Trim
                AcctString = _CuyValue
            Else
                ' User-defined mode keeps the text as typed and leaves IntVal unchanged.
                _CuyValue = Value
                AcctString = Value
            End If


WriteSlot:
            ' A control with no Tag gets slot 0: the shared array is re-created with one element
            ' and the Tag is set to point at it. Otherwise the Tag is the index into
            ' Fun.tActSplit.
            If Me.Tag Is Nothing Then
                ReDim Fun.tActSplit(0)
                Me.Tag = 0
            End If


            ' A control that has an FExpression does not write its own value into the shared slot.
            If FExpression = "" Then
                If Not UserDefineChage Then
                    Fun.tActSplit(Me.Tag).Value = gIntVal
                Else
                    Fun.tActSplit(Me.Tag).Value = AcctString
                End If

            End If

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            '"缓存设置赋值失败，请重新操作设置！"
            ModCommon.MsgShow(ex, "15002", "", "")
        End Try

    End Sub

    ''' <summary>
    ''' Draws one cell per column, with the digit part on the left on MBackColors and the label part
    ''' on the right on BackColors. The split sits at the middle plus the Fun.CM_Pixel offset for
    ''' AcctWidth. Example: five columns in a 100 px control with an offset of 0 give 20 px cells,
    ''' split 10 and 10.
    ''' </summary>
    Private Sub AcctSplit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Try
            Dim sF As Rectangle
            Dim nHeight As Integer
            Dim nWidth As Integer
            Dim sC As Integer
            Dim i As Integer
            Dim i5 As Integer
            Dim ColumnNum As Integer '需要画的数量
            If UserDefineChage = True Then
                ColumnNum = UserDefineCol
            Else
                ColumnNum = SetUp - SetTop + 1
            End If
            ' Saved so FColCount reports the layout of the most recent paint.
            ColCount = ColumnNum
            Dim myg As Graphics = e.Graphics
            Dim DepartHeight As SizeF = myg.MeasureString("", Me.Font)
            Dim FormatString As StringFormat = New StringFormat
            FormatString.LineAlignment = StringAlignment.Center
            FormatString.Alignment = StringAlignment.Center
            nHeight = Me.Height
            ' The width is rounded to a whole pixel, so the columns may not exactly fill the
            ' control.
            nWidth = Me.Width / ColumnNum
            Dim lenAll As Integer = ColumnNum
            sC = 0
            Dim arrChar As String() = Nothing
            Dim num As Integer
            Dim arrCharCopy As String()
            ' Only as many characters as there are columns are used; characters at the end of
            ' AcctString beyond that are dropped.
            If AcctString.Length > lenAll Then
                num = lenAll
            Else
                num = AcctString.Length
            End If
            ' With an empty AcctString this is an empty array, and every digit cell stays blank.
            arrCharCopy = New String(num - 1) {}
            i = 0
            If UserDefineChage = False Then
                ' Characters are stored in reverse, so index 0 holds the last character. The cell
                ' loop reads index lenAll - sC - 1, which puts that character in the rightmost
                ' column.
                While i < num
                    Dim pTempstr As String
                    Try
                        ' Each digit becomes its capital numeral through Num_Str. A character that
                        ' will not convert to an integer, such as a minus sign, is logged and
                        ' drawn as 零.
                        pTempstr = Num_Str(Me.AcctString.Chars(i).ToString)
                    Catch ex As Exception
                        '写入日志文件
                        ModCommon.WriteErrorLogs(ex.ToString)
                        pTempstr = Num_Str(CInt(0))
                    End Try

                    arrCharCopy(num - i - 1) = pTempstr
                    ' Only increments i; the result of Max is discarded.
                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                End While
            Else
                ' User-defined text is copied one character at a time, with no numeral conversion.
                While i < num
                    arrCharCopy(num - i - 1) = Me.AcctString.Chars(i).ToString
                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)
                End While
            End If

            If CustomString <> "" Then
                ' arrChar holds the reversed digits with CustomString appended last, so the prefix
                ' lands just left of the highest digit.
                arrChar = New String(arrCharCopy.Length) {}
                arrCharCopy.CopyTo(arrChar, 0)
                arrChar(arrChar.Length - 1) = CustomString '将自定义的添加
            End If
            While sC < lenAll
                Dim TextStartUp As Point = New Point(sC * nWidth, 0)
                Dim nWidth2 As Rectangle = New Rectangle(TextStartUp.X, TextStartUp.Y, nWidth, nHeight)
                ' Cells outside the area being repainted are skipped.
                If nWidth2.IntersectsWith(e.ClipRectangle) Then
                    Using backBrush As New SolidBrush(BackColors), foreBrush As New SolidBrush(ForeColors), mBackBrush As New SolidBrush(MBackColors), mForeBrush As New SolidBrush(MForeColors)
                    Dim acsplit As New ArrayList
                    Dim acctStr2(), fillStr As String
                    If UserDefineChage = True Then
                        acctStr2 = New String(UserDefine.Length) {}

                        For i5 = 0 To UserDefine.Length - 1

                            acsplit.Add(UserDefine.Chars(i5))

                        Next

                        fillStr = ""
                        ' Labels shorter than the column count are padded with empty strings so
                        ' acsplit(sC) exists for every column; if UserDefine is longer, its tail
                        ' is simply not drawn.
                        If lenAll > UserDefine.Length Then
                            '多余的用空格占位
                            For i5 = 0 To lenAll - acsplit.Count - 1

                                acsplit.Add(fillStr)

                            Next
                        End If

                    Else
                        acctStr2 = AcctStr.Split(","c)


                        ' An inverted range draws nothing further and ends the paint.
                        If SetTop > SetUp Then Exit Sub
                        For i5 = SetTop To SetUp

                            acsplit.Add(acctStr2(i5))

                        Next

                    End If
                    Dim rd As String = String.Format(CStr(acsplit(sC)))
                    ' S3 is the label area to the right of the split point; a larger Fun.CM_Pixel
                    ' result moves the split right and narrows this area.
                    Dim S3 As Rectangle = New Rectangle(nWidth2.X + System.Convert.ToInt16((nWidth2.Width / 2) + Fun.CM_Pixel(AcctWidth, 96)), nWidth2.Y, CInt(System.Convert.ToInt16(((nWidth2.Width / 2) - (Fun.CM_Pixel(AcctWidth, 96))))), nWidth2.Height)
                    myg.FillRectangle(backBrush, S3)
                    myg.DrawString(rd, Me.Font, foreBrush, S3, FormatString)
                    sF = New Rectangle(nWidth2.X, nWidth2.Y, System.Convert.ToInt16((nWidth2.Width / 2) + Fun.CM_Pixel(AcctWidth, 96)), nWidth2.Height)
                    myg.FillRectangle(mBackBrush, sF)

                    ' Any failure here is swallowed, so that cell just shows its background. This
                    ' includes indexing past the end for leading columns that have no digit.
                    Try
                        If CustomString <> "" Then
                            ' With AllPrefix, every empty leading column and the column just
                            ' before the highest digit show CustomString in PrefixFont. Example:
                            ' five columns and "123" give arrChar of length 4 and pList
                            ' [叁,贰,壹,prefix,prefix,prefix]. Columns 0 and 1 draw the prefix, and
                            ' columns 2 to 4 draw 壹,贰,叁.
                            If AllPrefix Then
                                Dim pList As New ArrayList
                                Dim pList1 As New ArrayList
                                For i5 = 0 To arrChar.Length - 1
                                    pList.Add(arrChar(i5))
                                    pList1.Add(arrChar(i5))
                                Next
                                ' Adds lenAll - arrChar.Length + 1 copies; when the digits fill
                                ' every column this count is zero and no prefix is drawn.
                                For i5 = 0 To lenAll - arrChar.Length
                                    pList.Add(CustomString)
                                    pList1.Add(CustomString)
                                Next
                                If sC <= lenAll - arrChar.Length Then
                                    myg.DrawString(pList1(lenAll - sC - 1), PrefixFont, Brushes.Black, sF, FormatString)
                                Else
                                    myg.DrawString(pList(lenAll - sC - 1), Fonts, mForeBrush, sF, FormatString)
                                End If
                            Else
                                ' Without AllPrefix, only the column just left of the digits gets
                                ' the prefix, and columns further left index past arrChar and stay
                                ' blank. When the digits fill every column that position is -1, so
                                ' no prefix appears.
                                If sC = lenAll - arrChar.Length Then
                                    myg.DrawString(arrChar(arrChar.Length - 1), PrefixFont, Brushes.Black, sF, FormatString)
                                Else
                                    myg.DrawString(arrChar(lenAll - sC - 1), Fonts, mForeBrush, sF, FormatString)
                                End If
                            End If
                        Else
                            ' With no prefix, leading columns that have no digit index past
                            ' arrCharCopy; the catch below leaves them blank.
                            myg.DrawString(arrCharCopy(lenAll - sC - 1), Fonts, mForeBrush, sF, FormatString)
                        End If
                    Catch ex As Exception
                    End Try
                    End Using

                End If
                ' Only increments sC.
                System.Math.Max(System.Threading.Interlocked.Increment(sC), sC - 1)
            End While

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            '"金额分割控件界面绘制失败！"
            ModCommon.MsgShow(ex, "15001", "", "")
        End Try
    End Sub

    '根据数字返回汉字
    Function Num_Str(ByRef num As Integer, Optional ByRef BigNum As Boolean = True) As String
        Try
            Dim retStr As String = ""

            If BigNum Then
                Select Case num
                    Case 0
                        retStr = "零"
                    Case 9
                        retStr = "玖"
                    Case 8
                        retStr = "捌"
                    Case 7
                        retStr = "柒"
                    Case 6
                        retStr = "陆"
                    Case 5
                        retStr = "伍"
                    Case 4
                        retStr = "肆"
                    Case 3
                        retStr = "叁"
                    Case 2
                        retStr = "贰"
                    Case 1
                        retStr = "壹"
                End Select
            Else
                Select Case num
                    Case 0
                        retStr = "零"
                    Case 1
                        retStr = "一"
                    Case 2
                        retStr = "二"
                    Case 3
                        retStr = "三"
                    Case 4
                        retStr = "四"
                    Case 5
                        retStr = "五"
                    Case 6
                        retStr = "六"
                    Case 7
                        retStr = "七"
                    Case 8
                        retStr = "八"
                    Case 9
                        retStr = "九"
                End Select
            End If
            Return retStr
        Catch ex As Exception
            '写入日志文件
            ModCommon.WriteErrorLogs(ex.ToString)
            Return "零"
        End Try
    End Function


    '显示编辑状态
    Private Sub txtEnterNum_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtEnterNum.GotFocus
        ' MonthCalVisible is raised both when the editor gains focus and when the control is
        ' clicked.
        RaiseEvent MonthCalVisible(sender, e)
    End Sub

    Private Sub AcctSplit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent MonthCalVisible(sender, e)
        sClick()
    End Sub

    ''' <summary>
    ''' Opens the overlay editor only when canEdit is False. The box covers the whole control and
    ''' starts with gIntVal when that is non-zero, otherwise with AcctString. On Error Resume Next
    ''' lets each failing step fall through to the next one.
    ''' </summary>
    Public Sub sClick()
        On Error Resume Next
        If Not canEdit Then
            Me.IsTap = True
            txtEnterNum.BorderStyle = BorderStyle.FixedSingle
            txtEnterNum.Width = Me.Width
            txtEnterNum.Height = Me.Height
            txtEnterNum.Location = New Point(0, 0)
            If gIntVal = 0 Then

                txtEnterNum.Text = AcctString
            Else
                txtEnterNum.Text = gIntVal
            End If

            txtEnterNum.Visible = True
            txtEnterNum.Focus()
            If txtEnterNum.Text.Length <> 0 Then
                ' Selecting everything lets the first keystroke replace the old value.
                txtEnterNum.SelectionStart = 0
                txtEnterNum.SelectAll()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter commits: the editor is hidden, the trimmed text goes through FormatString and
    ''' ValueChanged is raised. Other keys pass through untouched.
    ''' </summary>
    Private Sub txtEnterNum_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEnterNum.KeyDown
        '判断接触时否可编辑
        If Not canEdit Then
            If e.KeyCode = Keys.Enter Then
                txtEnterNum.Visible = False
                FormatString(txtEnterNum.Text.Trim)
                RaiseEvent ValueChanged(sender, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Leaving the control commits the editor text the same way, so a value is stored even without
    ''' Enter. After an Enter commit, the same text is formatted a second time.
    ''' </summary>
    Private Sub AcctSplit_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If Not canEdit Then
            sLeave()
            RaiseEvent ValueChanged(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' Hides the editor and formats its current text, whether or not it was visible.
    ''' </summary>
    Public Sub sLeave()
        If Me.txtEnterNum IsNot Nothing Then
            Me.IsTap = False
            txtEnterNum.Visible = False
            FormatString(txtEnterNum.Text.Trim)
        End If
    End Sub

    Private Sub txtEnterNum_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEnterNum.LostFocus
        ' Each time the editor loses focus, this control and False are passed to
        ' API.SetControlEnabled.
        API.SetControlEnabled(Me, False)
    End Sub

    Private Sub AcctSplit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Half-width IME mode, so digits and points typed through an input method arrive as
        ' half-width characters.
        Me.ImeMode = ImeMode.OnHalf

    End Sub

#Region "富文本框方法函数"
    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        Me.txtEnterNum.Copy()
    End Sub

    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        If Me.txtEnterNum.CanUndo Then
            Me.txtEnterNum.Undo()
        End If
    End Sub

    Private Sub selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectall.Click
        Me.txtEnterNum.SelectAll()
    End Sub

    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        Me.txtEnterNum.Clear()
    End Sub

    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click
        If Me.txtEnterNum.SelectionLength > 0 Then
            ' If text is selected, the user is asked whether to overwrite it. Answering No moves
            ' the caret to the end of the selection and clears it, so the paste inserts instead of
            ' replacing.
            If MessageBox.Show("是否覆盖选中的文本?", "覆盖", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                Me.txtEnterNum.SelectionStart = txtEnterNum.SelectionStart + txtEnterNum.SelectionLength
                Me.txtEnterNum.SelectionLength = 0
            End If
        End If
        Me.txtEnterNum.Paste()
    End Sub

    Private Sub clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clip.Click
        Me.txtEnterNum.Cut()
    End Sub

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click
        If Me.txtEnterNum.CanRedo Then
            Me.txtEnterNum.Redo()
        End If
    End Sub

    Private Sub txtEnterNum_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEnterNum.MouseUp
        Try
            ' On right-click, each menu item is enabled only when its action can be done: redo and
            ' undo by the box's history, copy and cut by a selection, and paste by text on the
            ' clipboard. The menu then opens at the click point.
            If e.Button = Windows.Forms.MouseButtons.Right Then
                If txtEnterNum.CanRedo = True Then
                    redo.Enabled = True
                Else
                    redo.Enabled = False
                End If
                If txtEnterNum.CanUndo = True Then
                    undo.Enabled = True
                Else
                    undo.Enabled = False
                End If
                If txtEnterNum.SelectionLength > 0 Then
                    copy.Enabled = True
                    clip.Enabled = True
                Else
                    copy.Enabled = False
                    clip.Enabled = False
                End If
                If Clipboard.GetDataObject.GetDataPresent(System.Windows.Forms.DataFormats.Text) Then
                    paste.Enabled = True
                Else
                    paste.Enabled = False
                End If
                ContextMenuStrip1.Show(txtEnterNum, New Point(e.X, e.Y))

            End If
        Catch ex As Exception
            '写入日志文件
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

End Class
