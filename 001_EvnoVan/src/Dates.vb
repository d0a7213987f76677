' A Windows Forms user control that shows a date as three value labels, each followed by a silver
' caption label (年, 月, 日), placed side by side in 15-pixel slots. Year, month and day are held in
' integer fields behind properties. The mode, format, tag, border, tag-visibility and colour
' properties store their value and then pass it to a matching helper. FIsNotValue either zeroes
' the date or loads today's date, re-applies the current format and, when zeroed, blanks the value
' labels. firstinitialize resizes and moves the labels for the layout named by its datesign and
' tagsign arguments, then records the resulting widths in fields.
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Dates
    Inherits System.Windows.Forms.UserControl

    'UserControl 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Designer components are released only on an explicit dispose, while the base Dispose
        ' runs in both cases and runs last.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblShowYear = New System.Windows.Forms.Label()
        Me.lblYear = New System.Windows.Forms.Label()
        Me.lblMonth = New System.Windows.Forms.Label()
        Me.lblShowMonth = New System.Windows.Forms.Label()
        Me.lblShowDay = New System.Windows.Forms.Label()
        Me.lblDay = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'lblShowYear
        '
        Me.lblShowYear.BackColor = System.Drawing.Color.Transparent
        Me.lblShowYear.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.lblShowYear.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblShowYear.Location = New System.Drawing.Point(0, 0)
        Me.lblShowYear.Margin = New System.Windows.Forms.Padding(0)
        Me.lblShowYear.MinimumSize = New System.Drawing.Size(15, 0)
        Me.lblShowYear.Name = "lblShowYear"
        Me.lblShowYear.Size = New System.Drawing.Size(15, 20)
        Me.lblShowYear.TabIndex = 4
        Me.lblShowYear.Text = "label1"
        Me.lblShowYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblYear
        '
        Me.lblYear.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblYear.BackColor = System.Drawing.Color.Silver
        Me.lblYear.Location = New System.Drawing.Point(15, 0)
        Me.lblYear.Margin = New System.Windows.Forms.Padding(0)
        Me.lblYear.MinimumSize = New System.Drawing.Size(15, 20)
        Me.lblYear.Name = "lblYear"
        Me.lblYear.Size = New System.Drawing.Size(15, 20)
        Me.lblYear.TabIndex = 5
        Me.lblYear.Text = "年"
        Me.lblYear.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMonth
        '
        Me.lblMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblMonth.BackColor = System.Drawing.Color.Silver
        Me.lblMonth.Location = New System.Drawing.Point(45, 0)
        Me.lblMonth.Margin = New System.Windows.Forms.Padding(0)
        Me.lblMonth.MinimumSize = New System.Drawing.Size(15, 20)
        Me.lblMonth.Name = "lblMonth"
        Me.lblMonth.Size = New System.Drawing.Size(15, 20)
        Me.lblMonth.TabIndex = 7
        Me.lblMonth.Text = "月"
        Me.lblMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShowMonth
        '
        Me.lblShowMonth.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblShowMonth.BackColor = System.Drawing.Color.Transparent
        Me.lblShowMonth.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblShowMonth.Location = New System.Drawing.Point(30, 0)
        Me.lblShowMonth.Margin = New System.Windows.Forms.Padding(0)
        Me.lblShowMonth.MinimumSize = New System.Drawing.Size(15, 0)
        Me.lblShowMonth.Name = "lblShowMonth"
        Me.lblShowMonth.Size = New System.Drawing.Size(15, 20)
        Me.lblShowMonth.TabIndex = 6
        Me.lblShowMonth.Text = "Label2"
        Me.lblShowMonth.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblShowDay
        '
        Me.lblShowDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Left), System.Windows.Forms.AnchorStyles)
        Me.lblShowDay.BackColor = System.Drawing.Color.Transparent
        Me.lblShowDay.Font = New System.Drawing.Font("宋体", 7.5!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(134, Byte))
        Me.lblShowDay.Location = New System.Drawing.Point(60, 0)
        Me.lblShowDay.Margin = New System.Windows.Forms.Padding(0)
        Me.lblShowDay.MinimumSize = New System.Drawing.Size(15, 20)
        Me.lblShowDay.Name = "lblShowDay"
        Me.lblShowDay.Size = New System.Drawing.Size(15, 20)
        Me.lblShowDay.TabIndex = 8
        Me.lblShowDay.Text = "Label3"
        Me.lblShowDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDay
        '
        Me.lblDay.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.lblDay.BackColor = System.Drawing.Color.Silver
        Me.lblDay.Location = New System.Drawing.Point(75, 0)
        Me.lblDay.Margin = New System.Windows.Forms.Padding(0)
        Me.lblDay.MinimumSize = New System.Drawing.Size(15, 20)
        Me.lblDay.Name = "lblDay"
        Me.lblDay.Size = New System.Drawing.Size(15, 20)
        Me.lblDay.TabIndex = 9
        Me.lblDay.Text = "日"
        Me.lblDay.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Dates
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.SystemColors.ControlLightLight
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.lblMonth)
        Me.Controls.Add(Me.lblYear)
        Me.Controls.Add(Me.lblDay)
        Me.Controls.Add(Me.lblShowDay)
        Me.Controls.Add(Me.lblShowMonth)
        Me.Controls.Add(Me.lblShowYear)
        Me.Cursor = System.Windows.Forms.Cursors.SizeAll
        Me.DoubleBuffered = True
        Me.Margin = New System.Windows.Forms.Padding(0)
        Me.MinimumSize = New System.Drawing.Size(90, 22)
        Me.Name = "Dates"
        Me.Size = New System.Drawing.Size(90, 20)
        Me.ResumeLayout(False)

    End Sub
    ''' <summary>
    ''' In the designer layout the labels take alternating 15-pixel slots across the 90-pixel
    ''' control: show-year at 0, 年 at 15, show-month at 30, 月 at 45, show-day at 60 and 日 at 75.
    ''' </summary>
    Friend WithEvents lblYear As System.Windows.Forms.Label
    Friend WithEvents lblMonth As System.Windows.Forms.Label
    Friend WithEvents lblShowMonth As System.Windows.Forms.Label
    Friend WithEvents lblShowDay As System.Windows.Forms.Label
    Friend WithEvents lblDay As System.Windows.Forms.Label
    Friend WithEvents lblShowYear As System.Windows.Forms.Label

    '初始日期格式
    Private tagsign As String  '初始标识 
    Private datesign As String  '初始时间类型 
    Private dateformatsign As String  '日期格式（年月日）
    ''' <summary>
    ''' Holds the last value given to datemode, dateformat and tagmode; the field type is [Enum], so
    ''' each getter converts it back to its own enum type.
    ''' </summary>
    Private dateval, formatval, tagval As [Enum] '定义索引
    ''' <summary>
    ''' fyear, fmonth and fday back the year, month and day properties; dcwidth, lsDay, lsMonth and
    ''' lsYear receive the widths recorded at the end of firstinitialize.
    ''' </summary>
    Private fyear, fmonth, fday, dcwidth, lsDay, lsMonth, lsYear, str As Integer
    Private thisShowYearWidth As Integer
    Private thisShowMonthWidth As Integer
    Private thisShowDayWidth As Integer
    Private thisYearX As Integer
    Private thisMonthX As Integer
    Private thisWidth As Integer
    Private mvlblyear As InnerCtrlMove
    Private mvlblmonth As InnerCtrlMove
    Private showDayWidth As Integer
    Private showMonthWidth As Integer
    Private showYearWidth As Integer
    Private showWidth As Integer
    Private mdmsYear As Integer
    Private mdmsMonth As Integer
    Private mdmsDay As Integer
    Private mdmMeWidth As Integer
    Private savesYear As Integer
    Private savesMonth As Integer
    Private savesDay As Integer
    Private mdwidth As Integer

#Region "区域  属性"
    ''' <summary>
    ''' 年分值
    ''' </summary>
    ''' <value>年</value>
    ''' <returns>返回年</returns>
    Public Property year As Integer
        Get
            Return fyear
        End Get
        Set(ByVal value As Integer)
            ' The year, month and day setters only store the number; no label text changes here.
            fyear = value
        End Set
    End Property

    ''' <summary>
    ''' 月份值
    ''' </summary>
    ''' <value>月份</value>
    ''' <returns>月份</returns>
    Public Property month As Integer
        Get
            Return fmonth
        End Get
        Set(ByVal value As Integer)
            fmonth = value
        End Set
    End Property
    ''' <summary>
    ''' 日分值
    ''' </summary>
    ''' <value>日</value>
    ''' <returns>日</returns>
    Public Property day As Integer
        Get
            Return fday
        End Get
        Set(ByVal value As Integer)
            fday = value
        End Set
    End Property

    ''' <summary>
    ''' 项目的唯一标示
    ''' </summary>
    ''' <value>项目标识</value>
    ''' <returns>Gid</returns>
    Public Property GID As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    ''' <summary>
    ''' 名称(主要用于标识)
    ''' </summary>
    ''' <value>自定义名称</value>
    ''' <returns>标识</returns>
    Public Property FName As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    ''' <summary>
    ''' 是否打印项目
    ''' </summary>
    ''' <value>是否打印</value>
    ''' <returns>True 或 False</returns>
    ''' <remarks>主要用于判定项目在打印状态下是否显示</remarks>
    Public Property IsPrint As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    ''' <summary>
    ''' 是否锁定项目
    ''' </summary>
    ''' <value>是否锁定项目</value>
    ''' <returns>True 或 False</returns>
    ''' <remarks>默认为未锁定,设计中手动锁定为锁定</remarks>
    Public Property IsLock As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property
#End Region
#Region "区域  属性"

    '日期模式
    Public Property datemode As dmode
        Get
            Return dateval
        End Get
        Set(ByVal value As dmode)
            dateval = value
            ' The field is assigned before datechoose runs, so the datemode getter already returns
            ' the new mode during that call; the other mode and display setters keep the same
            ' order.
            datechoose(value)
        End Set
    End Property

    Public Property dateformat As fmode
        Get
            Return formatval
        End Get
        Set(ByVal value As fmode)
            formatval = value
            formatdate(value)
        End Set
    End Property

    Public Property tagmode As tmode
        Get
            Return tagval
        End Get
        Set(ByVal value As tmode)
            tagval = value
            tagchoose(value)
        End Set
    End Property
    '是否显示边框、标签、背景色
    Public Property bordershow As Boolean
        Get
            Return showborder
        End Get
        Set(ByVal value As Boolean)
            showborder = value
            sborder(value)
        End Set
    End Property

    Public Property showtag As Boolean
        Get
            Return tagshow
        End Get
        Set(ByVal value As Boolean)
            tagshow = value
            stag(value)
        End Set
    End Property

    Public Property showcolor As Boolean
        Get
            Return showbackcolor
        End Get
        Set(ByVal value As Boolean)
            showbackcolor = value
            colorshow(value)
        End Set
    End Property

    ''' <summary>
    ''' 项目字体
    ''' </summary>
    ''' <value>字体</value>
    ''' <returns>字体</returns>
    Public Property FFonts As Drawing.Font
        Get
            Return _Font
        End Get
        Set(ByVal value As Drawing.Font)
            _Font = value
            ' Only the three value labels take the new font; the caption labels keep the font set
            ' by the designer.
            DateValueFont()
        End Set
    End Property

    ''' <summary>
    ''' 更改字体
    ''' </summary>
    Private Sub DateValueFont()
        '根据选中的值设置字体.
        lblShowYear.Font = _Font
        lblShowMonth.Font = _Font
        lblShowDay.Font = _Font
    End Sub

    ''' <summary>
    ''' 是否使用当前值
    ''' </summary>
    ''' <value>True 或 False</value>
    ''' <returns>True 或 False</returns>
    Public Property FIsNotValue As Boolean
        Get
            Return _IsNotValue
        End Get
        Set(ByVal value As Boolean)
            _IsNotValue = value
            DateIsNotValue()
        End Set
    End Property

    ''' <summary>
    ''' 将日期控件的值都清0
    ''' </summary>
    Private Sub DateIsNotValue()
        ' True clears all three parts to 0; False loads the current year, month and day.
        If _IsNotValue Then
            fyear = 0
            fmonth = 0
            fday = 0
        Else
            fyear = Now.Year
            fmonth = Now.Month
            fday = Now.Day
        End If
        ' The current format is re-applied so that it reflects the values just set.
        formatdate(formatval)

        ' Blanking comes after formatdate, so the value labels end up empty whatever that call
        ' leaves in them.
        If _IsNotValue Then  '不使用默认值，空白
            lblShowYear.Text = ""
            lblShowMonth.Text = ""
            lblShowDay.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' 项目表达式
    ''' </summary>
    ''' <value>表达式</value>
    ''' <returns>表达式</returns>
    ''' <remarks>此属性用于运行操作,储存的是数据库对应的字段or表达式的值,非名称</remarks>
    Public Property FExpression As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

#End Region
#Region "区域   函数"

    ''' <summary>
    ''' tagsign defaults to "lable1", which keeps the 日 caption and subtracts its width; any other
    ''' text lets the last value label take that space as well. Errors are logged and reported, not
    ''' rethrown.
    ''' </summary>
    Private Sub firstinitialize(ByVal datesign As String, Optional ByVal tagsign As String = "lable1")
        Try

            ' When showWidth is 0, no label is resized or moved, but the current widths are still
            ' recorded below.
            If showWidth = 0 Then
            Else
                If datesign = "mmdd" Then
                    ' The year label is widened to cover the month slot as well: with the designer
                    ' sizes that is 15 + 15 + 15 = 45.
                    lblShowYear.Width = lblShowYear.MinimumSize.Width + lblShowMonth.MinimumSize.Width + lblShowMonth.Width
                    If tagsign = "lable1" Then
                        ' With a 90-pixel control and the tag kept, the day label gets 90 − 45 −
                        ' 15 − 15 = 15.
                        lblShowDay.Width = (Me.Width - lblShowYear.Width - lblYear.Width - lblDay.Width)
                    Else
                        lblShowDay.Width = (Me.Width - lblShowYear.Width - lblYear.Width)
                    End If

                    lblMonth.Location = New Point(lblShowYear.Width, 0)
                    lblShowDay.Location = New Point(lblShowYear.Width + lblMonth.Width, 0)

                ElseIf datesign = "dd" Then

                    If tagsign = "lable1" Then
                        ' The year label fills the whole control except for the 日 caption, for
                        ' example 90 − 15 = 75, or the full 90 when the tag is dropped.
                        lblShowYear.Width = Me.Width - lblDay.Width
                    Else
                        lblShowYear.Width = Me.Width
                    End If
                Else
                    lblShowYear.Width = lblShowYear.MinimumSize.Width
                    lblShowMonth.Width = lblShowMonth.MinimumSize.Width

                    If tagsign = "lable1" Then
                        ' For the full year-month-day layout the value labels go back to their
                        ' minimum widths, and the day label takes what is left: 90 − 15 − 15 − 15
                        ' − 15 − 15 = 15 with the tag, or 30 without it.
                        lblShowDay.Width = Me.Width - lblShowYear.MinimumSize.Width - lblShowMonth.MinimumSize.Width - lblYear.Width - lblMonth.Width - lblDay.Width
                    Else
                        lblShowDay.Width = Me.Width - lblShowYear.MinimumSize.Width - lblShowMonth.MinimumSize.Width - lblYear.Width - lblMonth.Width
                    End If

                    ' Captions and value labels are placed left to right from the new widths, so
                    ' each caption sits directly after its value label.
                    lblYear.Location = New Point(lblShowYear.Width, 0)
                    lblMonth.Location = New Point(lblShowYear.Width + lblShowMonth.Width + lblYear.Width, 0)
                    lblShowMonth.Location = New Point(lblShowYear.Width + lblYear.Width)
                    lblShowDay.Location = New Point(lblShowYear.Width + lblYear.Width + lblShowMonth.Width + lblMonth.Width)
                End If
            End If

            '记录分值
            dcwidth = Me.Width
            ' These recorded widths are the layout as it stands after this call, whether or not it
            ' changed anything.
            lsDay = lblShowDay.Width
            lsMonth = lblShowMonth.Width
            lsYear = lblShowYear.Width
        Catch excep As Exception
            ' The full exception text is written to the error log before the message with code
            ' "05001" is shown.
            Call CommonClass.ModCommon.WriteErrorLogs(excep.ToString())
            CommonClass.ModCommon.MsgShow(excep, "05001", "", "")
        End Try
    End Sub

#End Region
End Class
