Imports CommonClass.EmsPublic
Imports CommonClass.CommonProcess
Imports CommonClass
Imports System.Drawing.Printing
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmRelate
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is created only inside InitializeComponent, so it can still be
        ' Nothing here. It is released only on an explicit Dispose, never from the finalizer.
        If disposing AndAlso components IsNot Nothing Then
            ' Disposing the container also disposes MainMenu1, because InitializeComponent created
            ' that menu with the container as its owner.
            components.Dispose()
        End If
        ' This runs on both paths so the base form always releases its window handle.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器所必需的
    '可以使用 Windows 窗体设计器修改它。
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.MainMenu1 = New System.Windows.Forms.MainMenu(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.toolStrip1 = New System.Windows.Forms.ToolStrip
        Me.panel3 = New System.Windows.Forms.Panel
        Me.mcMonth = New System.Windows.Forms.MonthCalendar
        Me.btnHide = New System.Windows.Forms.Button
        Me.tsSave = New System.Windows.Forms.ToolStripButton
        Me.tsNewBill = New System.Windows.Forms.ToolStripButton
        Me.tsPrintSet = New System.Windows.Forms.ToolStripButton
        Me.tsPreview = New System.Windows.Forms.ToolStripButton
        Me.tsPrint = New System.Windows.Forms.ToolStripButton
        Me.tsContinsPrint = New System.Windows.Forms.ToolStripButton
        Me.tsClose = New System.Windows.Forms.ToolStripButton
        Me.drawDesigner = New EvnoVan.NControls.Designer
        Me.toolStrip1.SuspendLayout()
        Me.panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 35)
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 35)
        '
        'toolStrip1
        '
        Me.toolStrip1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.toolStrip1.GripMargin = New System.Windows.Forms.Padding(0)
        Me.toolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsSave, Me.tsNewBill, Me.ToolStripSeparator1, Me.tsPrintSet, Me.tsPreview, Me.tsPrint, Me.tsContinsPrint, Me.ToolStripSeparator2, Me.tsClose})
        Me.toolStrip1.LayoutStyle = System.Windows.Forms.ToolStripLayoutStyle.HorizontalStackWithOverflow
        Me.toolStrip1.Location = New System.Drawing.Point(0, 0)
        Me.toolStrip1.Name = "toolStrip1"
        Me.toolStrip1.Padding = New System.Windows.Forms.Padding(0)
        Me.toolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.toolStrip1.Size = New System.Drawing.Size(842, 35)
        Me.toolStrip1.TabIndex = 21
        Me.toolStrip1.Text = "ToolStrip1"
        '
        'panel3
        '
        Me.panel3.AutoScroll = True
        Me.panel3.BackColor = System.Drawing.Color.DimGray
        Me.panel3.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.panel3.Controls.Add(Me.mcMonth)
        Me.panel3.Controls.Add(Me.btnHide)
        Me.panel3.Controls.Add(Me.drawDesigner)
        Me.panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel3.Location = New System.Drawing.Point(0, 35)
        Me.panel3.Margin = New System.Windows.Forms.Padding(0)
        Me.panel3.Name = "panel3"
        Me.panel3.Size = New System.Drawing.Size(842, 723)
        Me.panel3.TabIndex = 23
        '
        'mcMonth
        '
        Me.mcMonth.Location = New System.Drawing.Point(190, 171)
        Me.mcMonth.Margin = New System.Windows.Forms.Padding(0)
        Me.mcMonth.Name = "mcMonth"
        Me.mcMonth.TabIndex = 3
        Me.mcMonth.TitleBackColor = System.Drawing.SystemColors.GradientActiveCaption
        Me.mcMonth.TitleForeColor = System.Drawing.SystemColors.ActiveCaption
        Me.mcMonth.TrailingForeColor = System.Drawing.SystemColors.ControlDark
        Me.mcMonth.Visible = False
        '
        'btnHide
        '
        Me.btnHide.Location = New System.Drawing.Point(64, 98)
        Me.btnHide.Name = "btnHide"
        Me.btnHide.Size = New System.Drawing.Size(75, 23)
        Me.btnHide.TabIndex = 2
        Me.btnHide.Text = "btnHide"
        Me.btnHide.UseVisualStyleBackColor = True
        Me.btnHide.Visible = False
        '
        'tsSave
        '
        Me.tsSave.Image = My.Resources.Resources.save16
        Me.tsSave.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsSave.Name = "tsSave"
        Me.tsSave.Size = New System.Drawing.Size(33, 32)
        Me.tsSave.Text = "保存"
        Me.tsSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsSave.ToolTipText = "保存单据(Ctrl+S)"
        '
        'tsNewBill
        '
        Me.tsNewBill.Image = My.Resources.Resources.note
        Me.tsNewBill.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsNewBill.Name = "tsNewBill"
        Me.tsNewBill.Size = New System.Drawing.Size(33, 32)
        Me.tsNewBill.Text = "开单"
        Me.tsNewBill.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsNewBill.ToolTipText = "开单(Ctrl+Q)"
        '
        'tsPrintSet
        '
        Me.tsPrintSet.Image = My.Resources.Resources.pagesetting
        Me.tsPrintSet.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrintSet.Name = "tsPrintSet"
        Me.tsPrintSet.Size = New System.Drawing.Size(33, 32)
        Me.tsPrintSet.Text = "设置"
        Me.tsPrintSet.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.tsPrintSet.ToolTipText = "打印设置"
        '
        'tsPreview
        '
        Me.tsPreview.Image = My.Resources.Resources.PrintPreview
        Me.tsPreview.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPreview.Name = "tsPreview"
        Me.tsPreview.Size = New System.Drawing.Size(33, 32)
        Me.tsPreview.Text = "预览"
        Me.tsPreview.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsPrint
        '
        Me.tsPrint.Image = My.Resources.Resources.print16
        Me.tsPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsPrint.Name = "tsPrint"
        Me.tsPrint.Size = New System.Drawing.Size(33, 32)
        Me.tsPrint.Text = "打印"
        Me.tsPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsContinsPrint
        '
        Me.tsContinsPrint.Image = My.Resources.Resources.tbtn_printAll
        Me.tsContinsPrint.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsContinsPrint.Name = "tsContinsPrint"
        Me.tsContinsPrint.Size = New System.Drawing.Size(33, 32)
        Me.tsContinsPrint.Text = "连打"
        Me.tsContinsPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'tsClose
        '
        Me.tsClose.Image = My.Resources.Resources._exit
        Me.tsClose.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsClose.Name = "tsClose"
        Me.tsClose.Size = New System.Drawing.Size(33, 32)
        Me.tsClose.Text = "关闭"
        Me.tsClose.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        '
        'drawDesigner
        '
        Me.drawDesigner.BackColor = System.Drawing.Color.White
        Me.drawDesigner.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.drawDesigner.CanSelectItem = True
        Me.drawDesigner.GID = Nothing
        Me.drawDesigner.ImagPath = Nothing
        Me.drawDesigner.IsDrawMousePosition = False
        Me.drawDesigner.IsDrawSelectRectangle = False
        Me.drawDesigner.IsPrintBackImg = 0
        Me.drawDesigner.IsSystem = 0
        Me.drawDesigner.Location = New System.Drawing.Point(24, 55)
        Me.drawDesigner.Margin = New System.Windows.Forms.Padding(0)
        Me.drawDesigner.Name = "drawDesigner"
        Me.drawDesigner.RowHeight = 15
        Me.drawDesigner.ShowGrid = False
        Me.drawDesigner.Size = New System.Drawing.Size(780, 330)
        Me.drawDesigner.TabIndex = 1
        Me.drawDesigner.TabStop = False
        Me.drawDesigner.Types = 0
        '
        'FrmRelate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(842, 758)
        Me.Controls.Add(Me.panel3)
        Me.Controls.Add(Me.toolStrip1)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedToolWindow
        Me.MaximizeBox = False
        Me.Menu = Me.MainMenu1
        Me.MinimizeBox = False
        Me.Name = "FrmRelate"
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "关联单据"
        Me.toolStrip1.ResumeLayout(False)
        Me.toolStrip1.PerformLayout()
        Me.panel3.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' The end of InitializeComponent assigns this to the form's Menu property, and its lifetime is
    ''' tied to the components container.
    ''' </summary>
    Friend WithEvents MainMenu1 As System.Windows.Forms.MainMenu
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsNewBill As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsPrintSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Private WithEvents tsClose As System.Windows.Forms.ToolStripButton
    ''' <summary>
    ''' Stacks its nine items horizontally at a fixed 35-pixel height, and items that do not fit
    ''' move to the overflow menu.
    ''' </summary>
    Friend WithEvents toolStrip1 As System.Windows.Forms.ToolStrip
    ''' <summary>
    ''' It fills everything below the toolbar and has AutoScroll on, so the designer surface and the
    ''' hidden controls scroll once they grow past the 842 by 723 area left over.
    ''' </summary>
    Private WithEvents panel3 As System.Windows.Forms.Panel
    ''' <summary>
    ''' Starts hidden, and because it sits inside panel3 it scrolls together with the designer
    ''' surface once shown.
    ''' </summary>
    Friend WithEvents mcMonth As System.Windows.Forms.MonthCalendar
    Friend WithEvents btnHide As System.Windows.Forms.Button
    ''' <summary>
    ''' Placed at 24,55 inside the scrolling panel, with TabStop off so keyboard focus skips it;
    ''' ShowGrid off and RowHeight 15 are only its starting settings.
    ''' </summary>
    Private WithEvents drawDesigner As EvnoVan.NControls.Designer
    Friend WithEvents tsContinsPrint As System.Windows.Forms.ToolStripButton

    Dim _tdt As DataTable
    '用于右键菜单控制
    Private WithEvents MenuItemA As CommonClass.MenuItemArray
    Private WithEvents F7ListBoxs As ControlArray
    ''' <summary>
    ''' Being WithEvents, any handler declared with Handles on this field follows whatever object
    ''' the field currently holds, and moves to a new object when it is reassigned.
    ''' </summary>
    Public WithEvents mPrintDoc As PrintDocument
    Public WithEvents mPreViewDoc As PrintDocument


    Private InfoID As Integer
    Private cobMachineName As String

    Private dpt As DataTable
    Private ddt As DataTable

    Private WithEvents aEdit As mEdits
    Private WithEvents aDropDown As myDropDown
    Private WithEvents aLabel As mLabels
    Private WithEvents aImage As myPicture
    Private WithEvents aCurrency As AcctCuy
    Private WithEvents aSplit As AcctSplit
    Private WithEvents aQRCode As QRCode

    Dim List_ds As DataSet

    ''' <summary>
    ''' Public and starting as False, so other forms can read or set it directly.
    ''' </summary>
    Public ChkSaveClk As Boolean

    Private _mdr As DataTable
    Private _MainKeyDt As DataTable
    Private _fedit As FrmEdit

    Dim backWidth As Integer
    Dim backHeight As Integer
    Private _drawDt As DataTable
    Private _Mainkey As ArrayList
    Dim frmView As FrmPreView '用于实时预览的窗体

    ''' <summary>
    ''' Fourteen comma-separated place labels, highest place first. The last two come after 元, so an
    ''' amount gets twelve places before the decimal point and two after it.
    ''' </summary>
    Private Const AcctStr As String = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"
    Dim mdtRelate As DataTable
    Private _rs As DataRowView
    Private _databridge As DataTable
    Private _mainS As String

    ''' <summary>
    ''' A plain pass-through to _fedit with no checks, so Nothing can be stored and returned.
    ''' </summary>
    Public Property _frmEdit() As FrmEdit
        Get
            Return _fedit
        End Get
        Set(ByVal value As FrmEdit)
            Me._fedit = value
        End Set
    End Property


    ''' <summary>
    ''' Both names are Integer, because the As clause applies to every name in the list, and each
    ''' starts at 0.
    ''' </summary>
    Dim HorChange, VerChange As Integer

    Private _edit As mEdits
    Private _currency As AcctCuy
    Private _split As AcctSplit
    Private _dropDown As myDropDown
    Dim l As Integer
    ''' <summary>
    ''' Win32 SetScrollPos only moves the scroll box of the bar chosen by nBar. It does not scroll
    ''' the window contents, and the position it returns is the previous one.
    ''' </summary>
    Private Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Integer, ByVal nPos As Integer, ByVal bRedraw As Boolean) As Integer

End Class
