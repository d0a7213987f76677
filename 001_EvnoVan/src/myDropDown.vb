' A user control that shows its value in a label and, when activated, swaps in a text box and a
' drop button for editing. Leaving the text box swaps back and raises ValueChanged. While the text
' box has focus, each text change copies the control's bounds and GID into the attached edit or
' relate form, then raises list events so the host can show a list under it. Up and Down raise
' chooslistbox and set keySet, which stops those list events until the next other key. Whenever
' the label text changes, its font is rebuilt from WordFont and may shrink in 0.1-point steps;
' _autoFont tracks the font this code created so it can be disposed when replaced.
Imports CommonClass

Public Class myDropDown

    '值改变事件
    Public Event ValueChanged As EventHandler
    '日历显示事件
    Public Event MonthCalVisible As EventHandler
    '列表控件显示事件
    Public Event sListBox As EventHandler
    '列表控件显示事件
    Public Event sLikelistBox As EventHandler
    '列表控件显示事件
    Public Event showLikeAll As EventHandler
    '高亮显示
    Public Event chooslistbox As EventHandler
    '列表控件显示事件
    Public Event ListBoxVisible As EventHandler
    Public canEdit As Boolean = True '是否可编辑 
    ''' <summary>
    ''' 1 &amp; 1 concatenates to the string "11": the first digit is the vertical row and the
    ''' second the horizontal column, so this matches the MiddleCenter case in aLocation. The value
    ''' is only stored here; the label's alignment changes only when WordAlign is set.
    ''' </summary>
    Dim sLocation As String = 1 & 1

    '选择的这些控件是否被清空
    Private _IsLock As Boolean = False
    Private _GID As String = ""
    '定义编辑窗体
    Private _edit As FrmEdit
    Private _relate As FrmRelate

    '定义字段名称
    Private _Name As String = ""
    ''是否在审查时打印出来
    Private _IsPrint As Boolean = True
    '定义公式
    Private _FExpression As String = ""
    '定义基数
    Private _BaseClass As Integer
    '商品条码控件：1为商品编码对应的行数,0为商品名称对应的行数
    Private _BaseItems As Integer
    '定义Tab顺序索引
    Private _FTab As Integer
    '文本
    Private texts As String = ""
    '字体
    Private _Fonts As Font
    '是否使用缩放功能
    Private _IsFontAutoZoom As Boolean = False
    '字体自适应
    Private _IsFontAutoFit As Boolean = False

    '定义字段含义
    Enum AlignH
        Left = 0
        Center = 1
        Right = 2
    End Enum
    '定义字段含义
    Enum AlignV
        Top = 0
        Minddle = 1
        Bottom = 2
    End Enum

    '编号
    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    '字段名称
    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    '是否在审查时打印出来
    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    '公式
    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

    '基数
    Public Property FBaseClass() As Integer
        Get
            Return _BaseClass
        End Get
        Set(ByVal value As Integer)
            _BaseClass = value
        End Set
    End Property

    ''' <summary>
    ''' btnDrop_Click raises showLikeAll only when this is zero or negative.
    ''' </summary>
    Public Property FBaseItem() As Integer
        Get
            Return _BaseItems
        End Get
        Set(ByVal value As Integer)
            _BaseItems = value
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

    Public Property FTab() As Integer
        Get
            Return _FTab
        End Get
        Set(ByVal value As Integer)
            _FTab = value
        End Set
    End Property

    '文本框显示内容
    Public Property context() As String
        Get
            ' The getter returns the string last given to the setter, not the text box's current
            ' text, so text typed by the user is not read back here.
            Return texts
        End Get
        Set(ByVal value As String)
            texts = value
            ShowContext(value)
        End Set
    End Property
    '显示内容
    Private Sub ShowContext(ByVal str As String)
        Me.txtContext.Text = str
    End Sub

    '字体
    Public Property WordFont() As Font
        Get
            Return _Fonts
        End Get
        Set(ByVal value As Font)
            ' Besides setting the label, this is the base size that setFontZoom restores before
            ' any shrinking, so a new WordFont takes full effect on the next recalculation.
            _Fonts = value

            Me.lblHideShow.Font = value

        End Set
    End Property

    '是否允许使用缩放功能
    Public Property IsFontAutoZoom() As Boolean
        Get
            Return _IsFontAutoZoom
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoZoom = value
        End Set
    End Property

    '是否允许使用自适应功能
    Public Property IsFontAutoFit() As Boolean
        Get
            Return _IsFontAutoFit
        End Get
        Set(ByVal value As Boolean)
            _IsFontAutoFit = value
        End Set
    End Property

    '位置
    Public Property WordAlign() As String
        Get
            Return sLocation
        End Get
        Set(ByVal value As String)
            sLocation = value
            ' Values with no matching case in aLocation are stored but leave the label's alignment
            ' as it was.
            aLocation(value)
        End Set
    End Property

    ''' <summary>
    ''' At most one form receives geometry: the edit form is checked first, so the relate form is
    ''' used only when no edit form is attached.
    ''' </summary>
    Public Property _frmEdit() As FrmEdit
        Get
            Return _edit
        End Get
        Set(ByVal value As FrmEdit)
            _edit = value
        End Set
    End Property
    Public Property _frmRelate() As FrmRelate
        Get
            Return _relate
        End Get
        Set(ByVal value As FrmRelate)
            _relate = value
        End Set
    End Property
    Private _IsTap As Boolean
    ''' <summary>
    ''' Set True when sClick enters edit mode and False when sLeave returns to label mode.
    ''' </summary>
    Public Property IsTap() As Boolean
        Get
            Return _IsTap
        End Get
        Set(ByVal value As Boolean)
            _IsTap = value
        End Set
    End Property
    Private _keySet As Boolean = False
    Public Property keySet() As Boolean
        Get
            Return _keySet
        End Get
        Set(ByVal value As Boolean)
            _keySet = value
        End Set
    End Property
    '位置设置
    Private Sub aLocation(ByVal V As String)
        ' Each case compares against a two-character string such as "00". For example, WordAlign
        ' "21" gives BottomCenter and "02" gives TopRight.
        Select Case V
            Case 0 & 0
                lblHideShow.TextAlign = ContentAlignment.TopLeft
            Case 0 & 1
                lblHideShow.TextAlign = ContentAlignment.TopCenter
            Case 0 & 2
                lblHideShow.TextAlign = ContentAlignment.TopRight
            Case 1 & 0
                lblHideShow.TextAlign = ContentAlignment.MiddleLeft
            Case 1 & 1
                lblHideShow.TextAlign = ContentAlignment.MiddleCenter
            Case 1 & 2
                lblHideShow.TextAlign = ContentAlignment.MiddleRight
            Case 2 & 0
                lblHideShow.TextAlign = ContentAlignment.BottomLeft
            Case 2 & 1
                lblHideShow.TextAlign = ContentAlignment.BottomCenter
            Case 2 & 2
                lblHideShow.TextAlign = ContentAlignment.BottomRight
        End Select
    End Sub

    Private Sub txtContext_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContext.GotFocus
        ' Focus on the text box is one of three places MonthCalVisible is raised; the label click
        ' and Enter are the others.
        RaiseEvent MonthCalVisible(sender, e)
    End Sub
    Private Sub txtContext_TextChange(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContext.TextChanged
        If Not IsFontAutoZoom Then setRictTextBox(txtContext, "DropDown")
        ' Only changes made while the text box has focus notify the host. sClick sets the text
        ' before calling Focus, so that copy of the label text raises no list events.
        If txtContext.Focused Then
            If Not _edit Is Nothing Then
                _edit._lstLeft = Me.Left
                _edit._lstTop = Me.Top
                _edit._lstWidth = Me.Width
                _edit._lstHeight = Me.Height
                _edit._ControlGid = GID
            ElseIf Not _relate Is Nothing Then
                _relate._lstLeft = Me.Left
                _relate._lstTop = Me.Top
                _relate._lstWidth = Me.Width
                _relate._lstHeight = Me.Height
                _relate._ControlGid = GID

            End If
            ' keySet is True only after an Up or Down key, so text the host writes while the user
            ' moves through the list does not reopen or refilter it.
            If keySet = False Then
                RaiseEvent sListBox(sender, e)
                RaiseEvent sLikelistBox(sender, e)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Measures the control's text with line feeds removed. If either dimension plus a 5-pixel
    ''' margin reaches the limit, it lowers the size by 0.1 point and calls itself again until both
    ''' fit. Example: 12-point text 100 pixels wide in a 98-pixel control gives 100 + 5 &gt;= 98, so
    ''' it retries at 11.9. Each call creates and disposes its own Graphics. If the size drops to
    ''' zero, the Font constructor throws, and the error is logged.
    ''' </summary>
    Private Sub setFont(ByVal _control As Control, ByVal _len As Integer, ByVal _hei As Integer)
        Try
            Dim _text As String = _control.Text
            _text = _text.Replace(Chr(10), "")
            Dim _graphics As Graphics
            Dim _stringSize As Drawing.SizeF
            _graphics = Me.CreateGraphics
            _stringSize = _graphics.MeasureString(_text, _control.Font)
            _i = _control.Font.SizeInPoints()
            If CInt(_stringSize.Width) + 5 >= _len Or CInt(_stringSize.Height) + 5 >= _hei Then
                _i = _control.Font.SizeInPoints
                _i -= 0.1
                Dim _oldFont As Font = _control.Font
                _control.Font = New Font(_control.Font.Name, _i, _control.Font.Style)
                ' Only a font that an earlier shrink step created is disposed. The WordFont or
                ' designer font is never disposed here, because callers still hold it.
                If _oldFont Is _autoFont Then _oldFont.Dispose()
                _autoFont = _control.Font
                _stringSize = _graphics.MeasureString(_text, _control.Font)
                setFont(_control, _len, _hei)
            End If
            _graphics.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    '字体界面适应
    Private Sub setFontAutoFit(ByVal _control As RichTextBox, ByVal _h As Integer, ByRef _outControl As Control)
        Try
            Dim _graphics As Graphics
            Dim _stringSize As Drawing.SizeF
            _graphics = Me.CreateGraphics
            Dim _stringTemp As String = _control.Text.Trim()
            _stringTemp = ResetString(_stringTemp, _outControl).Trim()
            _stringSize = _graphics.MeasureString(_stringTemp, _outControl.Font)
            If _stringSize.Height > Me.Height Then
                _i = _outControl.Font.SizeInPoints
                _i -= 0.1
                Dim _oldFont As Font = _outControl.Font
                _outControl.Font = New Font(_outControl.Font.Name, _i, _outControl.Font.Style)
                If _oldFont Is _autoFont Then _oldFont.Dispose()
                _autoFont = _outControl.Font
                setFontAutoFit(_control, _h, _outControl)
            End If
            _graphics.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120")
        End Try
    End Sub
    '所有控件字体自动缩放
    Public Sub setFontZoom()
        Try

            ' Restoring WordFont first makes every recalculation start from the configured size.
            ' Without it, the font could only shrink across text changes and never grow back.
            Dim _oldFont As Font = Me.lblHideShow.Font
            Me.lblHideShow.Font = WordFont
            ' The old font is disposed only when it was the tracked auto font. Clearing _autoFont
            ' stops later comparisons from matching a disposed object.
            If _autoFont IsNot Nothing AndAlso _oldFont Is _autoFont Then _autoFont.Dispose() : _autoFont = Nothing

            ' When both flags are set, zoom wins and the fit routine is not run.
            If IsFontAutoZoom = True Then
                '字体缩放
                setFont(lblHideShow, Me.Width, Me.Height)
            ElseIf IsFontAutoFit Then
                '适配界面
                setFontAutoFit(txtContext, Me.Height, lblHideShow)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub btnDrop_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDrop.Click
        ' Gives the edit or relate form this control's position, size and GID before the list is
        ' requested, so the host can place the list against this control.
        If Not _edit Is Nothing Then
            _edit._lstLeft = Me.Left
            _edit._lstTop = Me.Top
            _edit._lstWidth = Me.Width
            _edit._lstHeight = Me.Height
            _edit._ControlGid = GID
        ElseIf Not _relate Is Nothing Then
            _relate._lstLeft = Me.Left
            _relate._lstTop = Me.Top
            _relate._lstWidth = Me.Width
            _relate._lstHeight = Me.Height
            _relate._ControlGid = GID

        End If
        If FBaseItem <= 0 Then
            RaiseEvent showLikeAll(sender, e)
        End If
        RaiseEvent ListBoxVisible(sender, e)
        ' Switches to edit mode: the text box gets focus and is shown, and the label is hidden.
        Me.txtContext.Focus()
        txtContext.Visible = True
        btnDrop.Visible = True
        lblHideShow.Visible = False
    End Sub

    Private Sub lblHideShow_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHideShow.Click
        ' A label click enters edit mode only when canEdit is False; otherwise it does nothing.
        If Not canEdit Then
            RaiseEvent MonthCalVisible(sender, e)
            Me.sClick()
        End If
    End Sub
    ''' <summary>
    ''' Enters edit mode; _isShow False shows the text box without copying the label text into it.
    ''' The selection starts at 0. With zoom on, all the text is selected. Otherwise, text ending in
    ''' a line feed is selected except that last character, and other text gets no selection length.
    ''' Example: "ab" plus a line feed, length 3, selects 2 characters.
    ''' </summary>
    Public Sub sClick(Optional ByVal _isShow As Boolean = True)
        IsTap = True
        lblHideShow.Visible = False
        txtContext.Visible = True
        txtContext.Enabled = True
        btnDrop.Visible = True
        If _isShow Then
            txtContext.Text = lblHideShow.Text.Trim()
            If txtContext.Text.Length = 0 Then
                '什么都不做
            Else
                txtContext.SelectionStart = 0
                If IsFontAutoZoom Then
                    txtContext.SelectionLength = txtContext.Text.Length
                Else
                    If txtContext.Text.EndsWith(Chr(10)) Then
                        txtContext.SelectionLength = txtContext.Text.Length - 1
                    End If
                End If

            End If
        End If
        txtContext.Focus()
    End Sub
    Private Sub txtContext_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContext.KeyDown
        Try
            ' Cleared on every key so that only an arrow key leaves it True for the text changes
            ' that follow.
            keySet = False
            If e.Control And 13 Then
                Exit Sub
            End If
            ' Handled and SuppressKeyPress stop Enter from putting a new line in the box. The
            ' leave logic is then run directly instead of waiting for focus to move.
            If e.KeyCode = Keys.Enter Then
                e.Handled = True
                e.SuppressKeyPress = True
                txtContext_Leave(sender, e)
                RaiseEvent MonthCalVisible(sender, e)
            ElseIf e.KeyCode = Keys.Down Or e.KeyCode = Keys.Up Then
                '提供下箭头的使用
                keySet = True
                RaiseEvent chooslistbox(sender, e)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

    Private Sub myComboBox_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Alpha 60 applied to Transparent gives a mostly see-through background. The label
            ' view is set up unless canEdit is False and the text box already has focus.
            Me.ImeMode = ImeMode.OnHalf
            Me.BackColor = Color.FromArgb(60, Color.Transparent)
            If canEdit = True Then
                sHideShow()
            Else
                If txtContext.Focused = False Then
                    sHideShow()
                End If
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub
    ''' <summary>
    ''' Returns to label mode. The label fills the whole control and sits at the text box's
    ''' position, so it covers the same area.
    ''' </summary>
    Private Sub sHideShow()
        txtContext.Visible = False
        btnDrop.Visible = False
        lblHideShow.Visible = True
        lblHideShow.Size = Me.Size
        lblHideShow.Location = New Point(txtContext.Location.X, txtContext.Location.Y)

        lblHideShow.Text = ResetString(txtContext.Text.Trim(), lblHideShow).Trim
    End Sub

    Private Sub txtContext_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtContext.KeyUp
        ' F7 opens the list the same way a click on the drop button does.
        If e.KeyCode = Keys.F7 Then
            btnDrop_Click(sender, e)
        End If
    End Sub

    Private Sub myDropDown_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Leave
        If canEdit Then
            Return
        End If
    End Sub
    Private _isLeaving As Boolean = False
    '值改变的时候以及离开的时候发生
    Private Sub txtContext_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtContext.Leave
        ' The flag makes any nested call, made while sLeave or a ValueChanged handler is still
        ' running, return at once. Finally clears it even when sLeave throws, so later leaves
        ' still work.
        If _isLeaving Then Return
        _isLeaving = True
        Try
            sLeave()
            RaiseEvent ValueChanged(sender, e)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())

        Finally
            _isLeaving = False
        End Try
    End Sub

    ''' <summary>
    ''' setFontZoom runs first on the old label text. Setting the label text below raises
    ''' lblHideShow_TextChanged, which recomputes the font again for the new text. Line feeds are
    ''' removed from the label text, but the stored value is only trimmed.
    ''' </summary>
    Public Sub sLeave()
        setFontZoom()
        IsTap = False
        txtContext.Visible = False
        btnDrop.Visible = False
        lblHideShow.Visible = True
        Dim _contextStr As String = txtContext.Text.Trim.Replace(Chr(10), "")
        If IsFontAutoFit Then
            lblHideShow.Text = ResetString(_contextStr, lblHideShow).Trim
        Else
            lblHideShow.Text = _contextStr
        End If
        '赋值
        If Me.FExpression = "" Then
            tActDropDown(Me.Tag).Value = txtContext.Text.Trim  ''赋值
        End If
    End Sub
    Private Sub txtContext_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtContext.KeyPress
        Try

            If e.KeyChar = "'" And e.KeyChar.ToString() = "32" Then
                e.Handled = True
            Else
                e.Handled = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try

    End Sub

    Private Sub txtContext_LostFocus(ByVal sender As Object, ByVal e As EventArgs) Handles txtContext.LostFocus
        SetControlEnabled(Me, False)
    End Sub
    ''' <summary>
    ''' Scratch point size shared by setFont and setFontAutoFit; each sets it from the current font
    ''' before lowering it.
    ''' </summary>
    Dim _i As Single = 0
    ''' <summary>
    ''' The last font created by shrinking. Only this font is disposed when it is replaced, which
    ''' keeps fonts owned elsewhere alive.
    ''' </summary>
    Private _autoFont As Font
    ''' <summary>
    ''' Keeps the label's font in step with its text, whether the text was set by sLeave, sHideShow
    ''' or anything else.
    ''' </summary>
    Private Sub lblHideShow_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblHideShow.TextChanged
        setFontZoom()
    End Sub

    Private Sub copy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles copy.Click
        txtContext.Copy()
    End Sub

    ''撤消
    Private Sub undo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles undo.Click
        If txtContext.CanUndo = True Then Me.txtContext.Undo()
    End Sub

    Private Sub selectall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles selectall.Click
        txtContext.SelectAll()
    End Sub

    Private Sub delete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles delete.Click
        txtContext.Clear()
    End Sub
    ''粘贴
    Private Sub paste_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles paste.Click
        ' If there is a selection and the user answers No, the caret moves to the end of the
        ' selection, so the paste is inserted after it instead of replacing it. Example: start 2,
        ' length 3 puts the caret at 5.
        If txtContext.SelectionLength > 0 Then
            If MessageBox.Show("是否覆盖选中的文本?", "覆盖", MessageBoxButtons.YesNo) = Windows.Forms.DialogResult.No Then
                txtContext.SelectionStart = txtContext.SelectionStart + txtContext.SelectionLength
                txtContext.SelectionLength = 0
            End If
        End If
        txtContext.Paste()
    End Sub
    Private Sub clip_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles clip.Click
        txtContext.Cut()
    End Sub

    Private Sub redo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles redo.Click
        If txtContext.CanRedo = True Then
            txtContext.Redo()
        End If
    End Sub

    Private Sub txtContext_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtContext.MouseUp
        Try
            ' Before showing the menu at the click point, each item is enabled from the box's
            ' current state: redo and undo from CanRedo and CanUndo, copy and cut from a non-empty
            ' selection, and paste from text on the clipboard.
            If e.Button = MouseButtons.Right Then
                If Me.txtContext.CanRedo = True Then
                    redo.Enabled = True
                Else
                    redo.Enabled = False
                End If

                If Me.txtContext.CanUndo = True Then
                    undo.Enabled = True
                Else
                    undo.Enabled = False
                End If
                If txtContext.SelectionLength <= 0 Then
                    copy.Enabled = False
                    clip.Enabled = False
                Else
                    copy.Enabled = True
                    clip.Enabled = True
                End If
                Dim imd As IDataObject
                imd = Clipboard.GetDataObject
                If imd.GetDataPresent(DataFormats.Text) Then
                    paste.Enabled = True
                Else
                    paste.Enabled = False
                End If
                Me.ContextMenuStrip1.Show(Me.txtContext, New Point(e.X, e.Y))

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
        End Try
    End Sub

End Class
