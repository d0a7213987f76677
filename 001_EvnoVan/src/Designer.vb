Namespace NControls

    ''' <summary>
    ''' Background type of the page; 0 keeps the colour background a new template starts with.
    ''' </summary>
    Public Enum DesignTypes
        [New] = 0
        Image = 1
    End Enum

    ''' <summary>
    ''' 票据设计面：保存绘制对象(Items)，把鼠标交给当前工具(ActiveTool)，画背景网格、对象、句柄和框选矩形。
    ''' InEdit 为 True 时(录入界面)只作为控件的容器，不画对象也不响应工具。
    ''' </summary>
    Partial Public Class Designer

        ''' <summary>
        ''' Raised from the ActiveTool setter, so it also fires when OnMouseUp returns to the
        ''' selector after an object has been drawn.
        ''' </summary>
        Public Event ActiveToolChanged As ActiveToolChange
        ''' <summary>选择改变时给出当前基准对象(没有选中时为 Nothing)。</summary>
        Public Event ShowProperity As ShowProperityInfo
        ''' <summary>对象被删除或加入后触发。</summary>
        Public Event ItemChanged As ItemChange

        ''' <summary>
        ''' The drawing objects on the page; ClearItems and DeleteSelection also remove and dispose
        ''' any control attached to an item.
        ''' </summary>
        Private _Items As New DrawItemList
        ''' <summary>
        ''' The ActiveTool setter replaces Nothing with a new ToolSelector, so the mouse handlers
        ''' call this field without a null check.
        ''' </summary>
        Private _ActiveTool As ToolBase = New ToolSelector
        ''' <summary>框选时的矩形(设计面坐标)。</summary>
        Friend NetRectangle As Rectangle
        ''' <summary>
        ''' Last mouse position in client coordinates, updated only outside edit mode; OnPaint draws
        ''' the dotted crosshair through it.
        ''' </summary>
        Private _MousePos As Point
        ''' <summary>最近使用的设计面，属性面板的表达式编辑器从这里列出字段。</summary>
        Friend Shared Current As Designer

        ''' <summary>
        ''' When True, OnPaint stops after the grid, the mouse and key handlers return early, and
        ''' DeleteSelection and AttachControl do nothing.
        ''' </summary>
        Public InEdit As Boolean
        Public GID As String
        ''' <summary>
        ''' Set to True by DeleteSelection and by arrow-key moves; nothing in this class clears it.
        ''' </summary>
        Public ChangeFlage As Boolean
        Public ImagPath As String
        Public Types As DesignTypes
        Public IsPrintBackImg As Short
        Public IsSystem As Short
        Public CanSelectItem As Boolean = True
        Public IsDrawMousePosition As Boolean = True
        Public IsDrawSelectRectangle As Boolean = True
        ''' <summary>
        ''' Grid spacing in pixels. With 15 on a 300-pixel-wide page, dots fall at x = 0, 15, …,
        ''' 300, which is 21 columns.
        ''' </summary>
        Public RowHeight As Integer = 15
        Public ShowGrid As Boolean

        Public Sub New()
            InitializeComponent()
            ' Double buffering with AllPaintingInWmPaint and UserPaint lets OnPaint redraw
            ' everything on each mouse-move Invalidate. Selectable lets Focus() in OnMouseDown
            ' take the keyboard, so OnKeyDown receives keys.
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.Selectable, True)
        End Sub

        ''' <summary>
        ''' Keeps the list out of the property grid and out of designer-generated code.
        ''' </summary>
        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public ReadOnly Property Items() As DrawItemList
            Get
                Return _Items
            End Get
        End Property

        <System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
        Public Property ActiveTool() As ToolBase
            Get
                Return _ActiveTool
            End Get
            Set(ByVal value As ToolBase)
                ' A null tool falls back to the selector, so _ActiveTool is never Nothing.
                If value Is Nothing Then value = New ToolSelector
                _ActiveTool = value
                Me.Cursor = value.ToolCursor
                RaiseEvent ActiveToolChanged(value)
            End Set
        End Property

        Public Function FindItem(ByVal controlName As String) As DrawItemBase
            For Each it As DrawItemBase In _Items
                ' The comparison ignores case, so "date1" finds "Date1". The first match in list
                ' order wins, and the function returns Nothing when no item matches.
                If String.Compare(it.ControlName, controlName, True) = 0 Then Return it
            Next
            Return Nothing
        End Function

        Friend Sub OnSelectionChanged()
            Dim it As DrawItemBase = Nothing
            ' The chosen item is preferred as the base. If it is missing or no longer selected,
            ' the first selected item is used. With no selection, ShowProperity receives Nothing.
            If _Items.SelectionCount > 0 Then
                it = _Items.GetSelectChoose()
                If it Is Nothing OrElse Not it.Selected Then it = _Items.GetSelectItem(0)
            End If
            RaiseEvent ShowProperity(it)
        End Sub

        ''' <summary>
        ''' 删除选中的对象。模板里已有的行先标记 FIsDel=-1，保存时才真正作废，不保存关闭时恢复。
        ''' </summary>
        Public Sub DeleteSelection()
            Try
                If InEdit OrElse _Items.SelectionCount = 0 Then Exit Sub
                For Each it As DrawItemBase In _Items.GetSelectList
                    _Items.Remove(it)
                    ' The attached Dates control is taken off the surface and disposed, so a
                    ' deleted date item leaves no live control behind.
                    If it.selectControls IsNot Nothing Then Controls.Remove(it.selectControls) : it.selectControls.Dispose()
                    If Not String.IsNullOrEmpty(it.GID) AndAlso Not ModCommon.Templcn Is Nothing Then
                        ' OleDb binds "?" parameters by position, so "@FGuid" only labels the
                        ' single value.
                        Dim cmd As New CommonClass.OleDbCommand("Update S_PartProperty Set FIsDel=-1 Where FIsDel=0 And FGuid=?", ModCommon.Templcn)
                        cmd.Parameters.AddWithValue("@FGuid", it.GID)
                        ' The connection is opened on demand and left open afterwards.
                        If ModCommon.Templcn.State = ConnectionState.Closed Then ModCommon.Templcn.Open()
                        cmd.ExecuteNonQuery()
                        cmd.Dispose()
                    End If
                Next
                ' These run once, after every selected item has been removed.
                ChangeFlage = True
                Refresh()
                RaiseEvent ItemChanged()
                OnSelectionChanged()
            Catch ex As Exception
                ModCommon.WriteErrorLogs(ex.ToString)
                ' Any error is logged and shown with code 22001. Items removed before the failure
                ' stay removed.
                ModCommon.MsgShow(ex, "22001", "删除控件出错。")
            End Try
        End Sub

        ''' <summary>
        ''' 日期对象在设计面上由真实的 Dates 控件显示(DrawDate 只画选中框和句柄)：控件随对象移动，
        ''' 拖动其中的"年""月"标签可调各段宽度，其余部分的鼠标交给当前工具。
        ''' </summary>
        Public Sub AttachControl(ByVal it As DrawItemBase)
            ' Only DrawDate items get a control, and only once each; an item that already has
            ' selectControls is skipped.
            If InEdit OrElse Not TypeOf it Is DrawDate OrElse it.selectControls IsNot Nothing Then Exit Sub
            Dim c As New Dates
            ' Mono 按字体放大 Dates 的各段时不放大其最小宽度；最小宽度随之取放大后的宽度，
            ' Resize 才认得出处在最小宽度的段，把多出的宽度分给月段。
            For Each l As System.Windows.Forms.Control In c.Controls
                l.MinimumSize = New Size(l.Width, l.MinimumSize.Height)
            Next
            ' Late binding through Object sets FLeft/FTop/FWidth/FHeight at run time. The pixel
            ' rectangle from RectObject is written back through Pixel_CM at 96.
            Dim o As Object = it
            Dim r As Rectangle = it.RectObject()
            o.FLeft = Pixel_CM(r.X, 96) : o.FTop = Pixel_CM(r.Y, 96) : o.FWidth = Pixel_CM(r.Width, 96) : o.FHeight = Pixel_CM(r.Height, 96)
            it.selectControls = c
            c.TabStop = False
            Controls.Add(c)
            ' ctrlMove places the control on the item's rectangle and ControlProperty applies the
            ' item's settings. OnPaint calls ctrlMove again on every paint.
            it.ctrlMove(c)
            it.ControlProperty(c)
            HookMouse(c)
            ' Dates 在鼠标经过时把自己设为不可用，好让鼠标落到设计面上；Mono 下不可用的控件收不到
            ' 鼠标，所以保持可用，由 HookMouse 把鼠标交给设计面。
            AddHandler c.EnabledChanged, Sub() c.Enabled = True
        End Sub

        Private Sub HookMouse(ByVal c As System.Windows.Forms.Control)
            For Each ch As System.Windows.Forms.Control In c.Controls
                ' Recurses into every child except lblYear and lblMonth. Those two labels are
                ' never hooked, so they keep their own mouse handling for dragging segment widths.
                If ch.Name <> "lblYear" AndAlso ch.Name <> "lblMonth" Then HookMouse(ch)
            Next
            ' Each event is converted to designer coordinates and passed to the designer's own
            ' handler, so tools see one coordinate space.
            AddHandler c.MouseDown, Sub(s As Object, e As MouseEventArgs) OnMouseDown(ToMe(s, e))
            AddHandler c.MouseMove, Sub(s As Object, e As MouseEventArgs) OnMouseMove(ToMe(s, e))
            AddHandler c.MouseUp, Sub(s As Object, e As MouseEventArgs) OnMouseUp(ToMe(s, e))
        End Sub

        Private Function ToMe(ByVal sender As Object, ByVal e As MouseEventArgs) As MouseEventArgs
            ' Child point, then screen, then designer client. For example, (5,3) in a child whose
            ' screen origin is (400,200), on a designer whose client origin is at screen (100,50),
            ' becomes (305,153).
            Dim p As Point = PointToClient(CType(sender, System.Windows.Forms.Control).PointToScreen(e.Location))
            Return New MouseEventArgs(e.Button, e.Clicks, p.X, p.Y, e.Delta)
        End Function

        ''' <summary>清空对象和它们的控件。</summary>
        Public Sub ClearItems()
            ' Controls are disposed before Clear, while the items that hold them can still be
            ' reached.
            For Each it As DrawItemBase In _Items
                If it.selectControls IsNot Nothing Then Controls.Remove(it.selectControls) : it.selectControls.Dispose()
            Next
            _Items.Clear()
        End Sub

        Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
            MyBase.OnPaint(e)
            Try
                Dim g As Graphics = e.Graphics
                ' RowHeight > 1 rules out a step of 0, which would never end, and a step of 1,
                ' which would paint every pixel.
                If ShowGrid AndAlso RowHeight > 1 Then
                    For x As Integer = 0 To Width Step RowHeight
                        For y As Integer = 0 To Height Step RowHeight
                            g.FillRectangle(Brushes.Gray, x, y, 1, 1)
                        Next
                    Next
                End If
                ' In edit mode only the grid is drawn; the controls on the surface paint
                ' themselves.
                If InEdit Then Exit Sub
                For Each it As DrawItemBase In _Items
                    ' Attached controls are re-placed before the items are drawn, so they follow
                    ' moves and resizes.
                    If it.selectControls IsNot Nothing Then it.ctrlMove(it.selectControls)
                Next
                _Items.Draw(g)
                ' The rubber band is shown when either side is positive, so a drag that is tall
                ' but zero wide still appears.
                If IsDrawSelectRectangle AndAlso (NetRectangle.Width > 0 OrElse NetRectangle.Height > 0) Then
                    ControlPaint.DrawFocusRectangle(g, NetRectangle, Color.Black, Color.Transparent)
                End If
                If IsDrawMousePosition AndAlso Me.ClientRectangle.Contains(_MousePos) Then
                    Using p As New Pen(Color.LightGray)
                        p.DashStyle = Drawing2D.DashStyle.Dot
                        g.DrawLine(p, _MousePos.X, 0, _MousePos.X, Height)
                        g.DrawLine(p, 0, _MousePos.Y, Width, _MousePos.Y)
                    End Using
                End If
            Catch ex As Exception
                ' Paint errors are only logged; nothing is shown to the user.
                ModCommon.WriteErrorLogs(ex.ToString)
            End Try
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseDown(e)
            If InEdit Then Exit Sub
            ' The last designer clicked becomes the one whose fields the expression editor lists.
            Current = Me
            Me.Focus()
            _ActiveTool.OnMouseDown(Me, e)
        End Sub

        Protected Overrides Sub OnMouseMove(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseMove(e)
            If InEdit Then Exit Sub
            _MousePos = e.Location
            _ActiveTool.OnMouseMove(Me, e)
            ' Repaints for the crosshair only when no button is held. During a drag, repainting is
            ' left to the tool and to the Refresh in OnMouseUp.
            If IsDrawMousePosition AndAlso e.Button = MouseButtons.None Then Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As System.Windows.Forms.MouseEventArgs)
            MyBase.OnMouseUp(e)
            If InEdit Then Exit Sub
            _ActiveTool.OnMouseUp(Me, e)
            ' Releases any mouse capture the tool may have taken.
            Capture = False
            ' 画完一个对象后回到指针
            If Not TypeOf _ActiveTool Is ToolSelector Then
                ActiveTool = New ToolSelector
                ' ItemChanged is raised here only after a drawing tool, not after the selector
                ' moves items.
                RaiseEvent ItemChanged()
                OnSelectionChanged()
            End If
            Refresh()
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean
            ' Masking off modifiers lets Shift+Left count too. Without this, arrow keys would move
            ' focus to the next control instead of reaching OnKeyDown.
            Select Case keyData And Keys.KeyCode
                Case Keys.Left, Keys.Right, Keys.Up, Keys.Down
                    Return True
            End Select
            Return MyBase.IsInputKey(keyData)
        End Function

        ''' <summary>Delete 删除选中对象，方向键逐像素移动，Ctrl+A 全选。</summary>
        Protected Overrides Sub OnKeyDown(ByVal e As System.Windows.Forms.KeyEventArgs)
            MyBase.OnKeyDown(e)
            If InEdit Then Exit Sub
            Dim dx As Integer = 0, dy As Integer = 0
            Select Case e.KeyCode
                Case Keys.Delete : DeleteSelection() : Exit Sub
                Case Keys.A
                    ' A without Ctrl does nothing.
                    If e.Control Then _Items.SelectAll() : Refresh() : OnSelectionChanged()
                    Exit Sub
                Case Keys.Left : dx = -1
                Case Keys.Right : dx = 1
                Case Keys.Up : dy = -1
                Case Keys.Down : dy = 1
                Case Else : Exit Sub
            End Select
            ' Left gives dx = -1 and dy = 0, so each selected item moves one pixel left.
            ' ChangeFlage is set only when at least one item is selected.
            For Each it As DrawItemBase In _Items
                If it.Selected Then it.Move(dx, dy) : ChangeFlage = True
            Next
            Refresh()
            ' Refreshes the property panel so it shows the new position.
            OnSelectionChanged()
        End Sub

    End Class

End Namespace
