Imports System.ComponentModel
Imports CommonClass

Namespace NControls.DrawItem

    ''' <summary>
    ''' 设计器中所有绘制对象的基类：选中状态、句柄、锁定/打印标志、线条与填充颜色，
    ''' 以及与之对应的窗体控件(selectControls)。Integer 标志沿用 PropertyGridBoolItem 的约定：0=是，1=否。
    ''' </summary>
    <Serializable()> _
    Public MustInherit Class DrawItemBase
        Implements ICustomTypeDescriptor

        ''' <summary>
        ''' Set from outside when the object is selected; DrawRectItem.HitTest looks at handles only
        ''' while this is true.
        ''' </summary>
        <Browsable(False)> Public Selected As Boolean
        ''' <summary>多选时作为对齐/尺寸基准的那一个对象。</summary>
        <Browsable(False)> Public ChooseOnly As Boolean
        ''' <summary>编辑(录入)模式，此时对象由 selectControls 显示。</summary>
        <Browsable(False)> Public InEdit As Boolean
        ''' <summary>编辑模式下与本对象对应的控件。</summary>
        <Browsable(False)> Public selectControls As System.Windows.Forms.Control

        ''' <summary>
        ''' _ControlName and _GID start as empty strings, not Nothing.
        ''' </summary>
        Private _ControlName As String = ""
        Private _GID As String = ""
        ''' <summary>
        ''' The default 1 means unlocked under the 0=yes/1=no convention, so a new object can be
        ''' moved and resized at once; DrawRectItem's move, position and size methods act only while
        ''' this is 1.
        ''' </summary>
        Private _Locked As Integer = 1
        ''' <summary>
        ''' The default 0 means the object is printed, under the same 0=yes convention.
        ''' </summary>
        Private _IsPrint As Integer = 0
        ''' <summary>
        ''' Drawing defaults are a black one-pixel line and a transparent fill;
        ''' DrawRectItem.DrawSelection draws its selection marks only while the fill is still
        ''' Transparent.
        ''' </summary>
        Private _LineColor As Color = Color.Black
        Private _LineWidth As Integer = 1
        Private _FillColor As Color = Color.Transparent

        <Category("杂项"), DisplayName("名称")> _
        Public Property ControlName() As String
            Get
                Return _ControlName
            End Get
            Set(ByVal value As String)
                _ControlName = value
            End Set
        End Property

        ''' <summary>
        ''' Hidden from the property grid and Overridable, so a derived class may replace these
        ''' accessors.
        ''' </summary>
        <Browsable(False)> _
        Public Overridable Property GID() As String
            Get
                Return _GID
            End Get
            Set(ByVal value As String)
                _GID = value
            End Set
        End Property

        ''' <summary>0=锁定(不能移动和改变大小)，1=未锁定。</summary>
        <Category("杂项"), DisplayName("锁定"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property Locked() As Integer
            Get
                Return _Locked
            End Get
            Set(ByVal value As Integer)
                _Locked = value
            End Set
        End Property

        ''' <summary>
        ''' Shown in the grid as a yes/no choice through PropertyGridBoolItem but stored as the
        ''' Integer 0 or 1.
        ''' </summary>
        <Category("杂项"), DisplayName("是否打印"), TypeConverter(GetType(PropertyGridBoolItem))> _
        Public Property IsPrint() As Integer
            Get
                Return _IsPrint
            End Get
            Set(ByVal value As Integer)
                _IsPrint = value
            End Set
        End Property

        ''' <summary>
        ''' LineColor, LineWidth and FillColor are hidden here; DrawRectangle shows the first two in
        ''' the grid through its wrapper properties FLineColor and FLineWidth, which read and write
        ''' these same values.
        ''' </summary>
        <Browsable(False)> _
        Public Property LineColor() As Color
            Get
                Return _LineColor
            End Get
            Set(ByVal value As Color)
                _LineColor = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property LineWidth() As Integer
            Get
                Return _LineWidth
            End Get
            Set(ByVal value As Integer)
                _LineWidth = value
            End Set
        End Property

        <Browsable(False)> _
        Public Property FillColor() As Color
            Get
                Return _FillColor
            End Get
            Set(ByVal value As Color)
                _FillColor = value
            End Set
        End Property

        '以下属性由各派生类按需重写；基类只保存值，不在属性面板显示。
        Private _FBaseClass, _FIsFontAutoFit, _FNow, _FRounds, _ShowMode, _Types As Integer

        ''' <summary>
        ''' These values drive Shown(): FBaseClass picks the one visible FBaseItem property, while
        ''' FIsFontAutoFit, FNow, FRounds, ShowMode and Types each decide whether some other entry
        ''' is listed, so overriding them changes what the grid offers.
        ''' </summary>
        <Browsable(False)> Public Overridable Property FBaseClass() As Integer
            Get
                Return _FBaseClass
            End Get
            Set(ByVal value As Integer)
                _FBaseClass = value
            End Set
        End Property
        <Browsable(False)> Public Overridable Property FIsFontAutoFit() As Integer
            Get
                Return _FIsFontAutoFit
            End Get
            Set(ByVal value As Integer)
                _FIsFontAutoFit = value
            End Set
        End Property
        <Browsable(False)> Public Overridable Property FNow() As Integer
            Get
                Return _FNow
            End Get
            Set(ByVal value As Integer)
                _FNow = value
            End Set
        End Property
        <Browsable(False)> Public Overridable Property FRounds() As Integer
            Get
                Return _FRounds
            End Get
            Set(ByVal value As Integer)
                _FRounds = value
            End Set
        End Property
        <Browsable(False)> Public Overridable Property ShowMode() As Integer
            Get
                Return _ShowMode
            End Get
            Set(ByVal value As Integer)
                _ShowMode = value
            End Set
        End Property
        <Browsable(False)> Public Overridable Property Types() As Integer
            Get
                Return _Types
            End Get
            Set(ByVal value As Integer)
                _Types = value
            End Set
        End Property

        ''' <summary>保存到 S_PartProperty.FType 的类型名。</summary>
        <Browsable(False)> Public MustOverride ReadOnly Property Name() As String

        ''' <summary>
        ''' The default icon; a derived class overrides it to use another resource name, and a name
        ''' with no matching resource gives a blank 16x16 bitmap.
        ''' </summary>
        <Browsable(False)> Public Overridable ReadOnly Property IconImage() As Image
            Get
                Return GetIconImage("rectangle.png")
            End Get
        End Property

        ''' <summary>
        ''' DrawTracker draws handles numbered 1 through HandleCount, so a count of 0 draws none.
        ''' </summary>
        <Browsable(False)> Public MustOverride ReadOnly Property HandleCount() As Integer

        Public MustOverride Sub Draw(ByVal g As Graphics)
        ''' <summary>
        ''' Handle numbers start at 1; GetHandleRectangle and DrawTracker build on the point
        ''' returned here.
        ''' </summary>
        Public MustOverride Function GetHandle(ByVal handleNumber As Integer) As Point
        ''' <summary>
        ''' In DrawRectItem the result is a handle number from 1 when selected and over a handle, 0
        ''' inside the body, and -1 elsewhere.
        ''' </summary>
        Public MustOverride Function HitTest(ByVal point As Point) As Integer
        Public MustOverride Function PointInObject(ByVal point As Point) As Boolean
        Public MustOverride Function GetHandleCursor(ByVal handleNumber As Integer) As Cursor
        ''' <summary>
        ''' In DrawRectItem the point is an absolute canvas position, not an offset.
        ''' </summary>
        Public MustOverride Sub MoveHandleTo(ByVal point As Point, ByVal handleIndex As Integer)
        Public MustOverride Function IntersectsWith(ByVal selectRect As Rectangle) As Boolean
        Public MustOverride Function RectObject() As Rectangle
        Public MustOverride Sub Move(ByVal deltaX As Integer, ByVal deltaY As Integer)
        ''' <summary>
        ''' In DrawRectItem, TopLoc and LeftLoc set that edge to the given value, and BottomLoc and
        ''' RightLoc put the far edge there; for example, BottomLoc(200) on an object 50 high sets Y
        ''' to 150.
        ''' </summary>
        Public MustOverride Sub TopLoc(ByVal deltaY As Integer)
        Public MustOverride Sub BottomLoc(ByVal deltaY As Integer)
        Public MustOverride Sub LeftLoc(ByVal deltaX As Integer)
        Public MustOverride Sub RightLoc(ByVal deltaX As Integer)
        ''' <summary>
        ''' These set the height, the width or both to the given absolute value.
        ''' </summary>
        Public MustOverride Sub heightAlign(ByVal height As Integer)
        Public MustOverride Sub widthAlign(ByVal width As Integer)
        Public MustOverride Sub AllAlign(ByVal height As Integer, ByVal width As Integer)

        ''' <summary>把厘米属性换算回像素位置，并把属性推到控件 g 上(g 为 Nothing 时只更新自身)。</summary>
        Public Overridable Sub ControlProperty(ByVal g As System.Windows.Forms.Control)
        End Sub

        ''' <summary>把控件 g 放到对象的位置上。</summary>
        Public Overridable Sub ctrlMove(ByVal g As System.Windows.Forms.Control)
            ' A Nothing control is ignored.
            If g Is Nothing Then Exit Sub
            ' The base version uses RectObject as it is, without normalizing; DrawRectItem
            ' overrides this method with a one-pixel inset.
            Dim r As Rectangle = RectObject()
            g.Location = r.Location
            g.Size = r.Size
        End Sub

        ''' <summary>
        ''' Empty in the base class; DrawRectItem turns a stored rectangle with a negative width or
        ''' height into one with a positive size.
        ''' </summary>
        Public Overridable Sub Normalize()
        End Sub

        ''' <summary>句柄 handleNumber 周围 7x7 的方块，用于绘制和点中测试。</summary>
        Public Function GetHandleRectangle(ByVal handleNumber As Integer) As Rectangle
            Dim p As Point = GetHandle(handleNumber)
            ' The square reaches 3 pixels on each side of the handle point, so it is centred on
            ' it: a handle at (8,18) gives the rectangle (5,15,7,7).
            Return New Rectangle(p.X - 3, p.Y - 3, 7, 7)
        End Function

        ''' <summary>画出选中对象的句柄；多选时基准对象(ChooseOnly)的句柄为实心黑色。</summary>
        Public Sub DrawTracker(ByVal g As Graphics)
            Try
                For i As Integer = 1 To HandleCount
                    Dim r As Rectangle = GetHandleRectangle(i)
                    ' The ChooseOnly reference object gets solid black handles, and every other
                    ' object gets white handles with the same black outline.
                    g.FillRectangle(IIf(ChooseOnly, Brushes.Black, Brushes.White), r)
                    g.DrawRectangle(Pens.Black, r)
                Next
            Catch ex As Exception
                ' A failure is logged and only this object's handles are skipped; the exception
                ' does not propagate to the caller.
                ModCommon.WriteErrorLogs(ex.ToString)
            End Try
        End Sub

        ''' <summary>从程序集资源中取图标，取不到时返回空白图。</summary>
        Protected Function GetIconImage(ByVal fileName As String) As Image
            Try
                ' Resources are searched in the assembly that holds this class, not in the
                ' caller's assembly.
                Dim asm As Reflection.Assembly = Reflection.Assembly.GetExecutingAssembly()
                For Each n As String In asm.GetManifestResourceNames()
                    ' The match is on a name ending in a dot plus the file name, ignoring case, so
                    ' the resource's namespace prefix does not matter; the first match wins.
                    If n.EndsWith("." & fileName, StringComparison.OrdinalIgnoreCase) Then
                        Return Image.FromStream(asm.GetManifestResourceStream(n))
                    End If
                Next
            Catch ex As Exception
                ' Any failure while reading is logged and falls through to the blank bitmap.
                ModCommon.WriteErrorLogs(ex.ToString)
            End Try
            ' Every path that does not load a resource ends here, so this function never returns
            ' Nothing.
            Return New Bitmap(16, 16)
        End Function

#Region "属性面板只显示当前设置下有意义的属性"

        ''' <summary>下拉框的资料类(BaseClassType)对应的"基础资料项目"属性名。</summary>
        Friend Shared Function BaseItemProperty(ByVal baseClass As Integer) As String
            ' The four named types map to fixed property names; any other value, such as 7 if it
            ' is none of those four, becomes "FBaseItemCustom7".
            Select Case baseClass
                Case BaseClassType.Use : Return "FBaseItemUse"
                Case BaseClassType.Summary : Return "FBaseItemSummary"
                Case BaseClassType.Payee : Return "FBaseItemPayee"
                Case BaseClassType.Remitter : Return "FBaseItemRemitter"
            End Select
            Return "FBaseItemCustom" & baseClass
        End Function

        ''' <summary>
        ''' 隐藏随其他属性失效的项：资料项目只显示所选资料类的那一个；金额转换/格式参数/角位加整只在金额模式；
        ''' 日期格式只在"当前日期"为是；格式只在有取数方式；自动缩放只在不自动适应；单元个数只在类型 1。
        ''' </summary>
        Private Function Shown(ByVal p As PropertyDescriptor) As Boolean
            ' Each case keeps a property only while its controlling value allows it; for example,
            ' MoneyMode, FPara and IsWord are listed only while ShowMode is 1.
            Select Case p.Name
                Case "MoneyMode", "FPara", "IsWord" : Return ShowMode = 1
                Case "FNowFormat" : Return FNow = 0
                ' FFormats is hidden while FRounds is 0 and shown for any other value, negatives
                ' included.
                Case "FFormats" : Return FRounds <> 0
                Case "FIsFontAutoZoom" : Return FIsFontAutoFit <> 0
                Case "CellCount" : Return Types = 1
            End Select
            ' Every FBaseItem* property is hidden when FBaseClass is 0 or negative; otherwise only
            ' the one named by BaseItemProperty stays, so FBaseClass = BaseClassType.Payee keeps
            ' FBaseItemPayee alone.
            If p.Name.StartsWith("FBaseItem") Then Return FBaseClass > 0 AndAlso p.Name = BaseItemProperty(FBaseClass)
            ' Properties not named above are always listed.
            Return True
        End Function

        Public Function GetProperties(ByVal attributes() As Attribute) As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            Dim l As New List(Of PropertyDescriptor)
            ' Passing True makes TypeDescriptor read the class's own properties without calling
            ' back into this ICustomTypeDescriptor, which would otherwise recurse into
            ' GetProperties.
            For Each p As PropertyDescriptor In TypeDescriptor.GetProperties(Me, attributes, True)
                If Shown(p) Then l.Add(p)
            Next
            ' The filter runs on every call, so whenever the grid re-reads the properties it
            ' reflects the current flag values.
            Return New PropertyDescriptorCollection(l.ToArray)
        End Function
        Public Function GetProperties() As PropertyDescriptorCollection Implements ICustomTypeDescriptor.GetProperties
            ' The overload without arguments filters with no attribute restriction.
            Return GetProperties(Nothing)
        End Function
        ''' <summary>
        ''' The remaining members return the standard reflection-based answers, each with True so
        ''' that they do not re-enter this descriptor.
        ''' </summary>
        Public Function GetAttributes() As AttributeCollection Implements ICustomTypeDescriptor.GetAttributes
            Return TypeDescriptor.GetAttributes(Me, True)
        End Function
        Public Function GetClassName() As String Implements ICustomTypeDescriptor.GetClassName
            Return TypeDescriptor.GetClassName(Me, True)
        End Function
        Public Function GetComponentName() As String Implements ICustomTypeDescriptor.GetComponentName
            Return TypeDescriptor.GetComponentName(Me, True)
        End Function
        Public Function GetConverter() As TypeConverter Implements ICustomTypeDescriptor.GetConverter
            Return TypeDescriptor.GetConverter(Me, True)
        End Function
        Public Function GetDefaultEvent() As EventDescriptor Implements ICustomTypeDescriptor.GetDefaultEvent
            Return TypeDescriptor.GetDefaultEvent(Me, True)
        End Function
        Public Function GetDefaultProperty() As PropertyDescriptor Implements ICustomTypeDescriptor.GetDefaultProperty
            Return TypeDescriptor.GetDefaultProperty(Me, True)
        End Function
        Public Function GetEditor(ByVal editorBaseType As Type) As Object Implements ICustomTypeDescriptor.GetEditor
            Return TypeDescriptor.GetEditor(Me, editorBaseType, True)
        End Function
        Public Function GetEvents(ByVal attributes() As Attribute) As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, attributes, True)
        End Function
        Public Function GetEvents() As EventDescriptorCollection Implements ICustomTypeDescriptor.GetEvents
            Return TypeDescriptor.GetEvents(Me, True)
        End Function
        Public Function GetPropertyOwner(ByVal pd As PropertyDescriptor) As Object Implements ICustomTypeDescriptor.GetPropertyOwner
            ' Every listed property is read and written on this object itself.
            Return Me
        End Function

#End Region

    End Class

End Namespace
