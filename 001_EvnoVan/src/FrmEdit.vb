' Designer-generated half of an editing form: it declares the toolbar buttons, drop-down menu
' items, calendar, combo boxes and print documents, plus the fields that hold the current record's
' state. Dispose tears down the designer's component container before handing off to the base
' Form. The DataTable, DataSet, string and flag fields are declared here but never assigned in
' this part, so their values depend on the methods that use them.
Imports System.Data.OracleClient
Imports System.Math
Imports System.Drawing
Imports System.Windows.Forms
Imports EvnoVan.NControls
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    'Form 重写 Dispose，以清理组件列表。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The check runs only on an explicit Dispose, not from the finalizer, and components stays
        ' Nothing when the designer created no container, so the guard avoids a null dereference.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        ' Runs on both paths so the base Form always releases its own window handle and child
        ' controls.
        MyBase.Dispose(disposing)
    End Sub

    'Windows 窗体设计器所必需的
    Private components As System.ComponentModel.IContainer

    ''' <summary>
    ''' Declaring these WithEvents lets handler methods attach to their Click events through Handles
    ''' clauses instead of AddHandler calls.
    ''' </summary>
    Friend WithEvents tsClose As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsSave As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPreview As System.Windows.Forms.ToolStripButton
    Friend WithEvents panel3 As System.Windows.Forms.Panel
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents btnHide As System.Windows.Forms.Button
    Friend WithEvents mcMonth As System.Windows.Forms.MonthCalendar
    Friend WithEvents tsNewBill As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsSearch As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDesign As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPrintSet As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPrint As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents cbxGetUser As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cbxBillNum As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents tsRelate As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsConnect As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsFirst As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsPre As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsNext As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsLast As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsCopy As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsDelBill As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsOptions As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsTools As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents tsBillToBase As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBaseData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsUse As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsSummary As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tscalc As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsCheckExpress As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsInvoices As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsPwdSeting As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsBasicDef As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDayInfo As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsRepeatBill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsmWLDBD As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents tsDataBridge As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsBillDemand As System.Windows.Forms.ToolStripMenuItem

#Region "模板原始记录数据索引"
    Dim _tdt As DataTable  '存储当前记录用户
    Dim _txtpwdBox As TextBox
    Friend WithEvents MenuItemA As CommonClass.MenuItemArray
    Private WithEvents F7ListBoxs As ControlArray
    ''' <summary>
    ''' Two separate PrintDocument instances, each declared WithEvents, can each carry their own
    ''' PrintPage handler, so a print run and a preview run do not share event wiring.
    ''' </summary>
    Friend WithEvents mPrintDoc As System.Drawing.Printing.PrintDocument
    Friend WithEvents mPreViewDoc As System.Drawing.Printing.PrintDocument
    Private InfoID As Integer        '母单ID
    Private _NoteName As String
    Private _FilePath As String
    Private BillID As String         ' 联络单号
    Private ifoID As Integer         ' 母单snno
    Private fID As String            ' 是否流程
    Private cobMachineName As String   ' 计算机名字
    ''' <summary>
    ''' Both names are typed DataTable by the single As clause.
    ''' </summary>
    Private dpt As DataTable, ddt As DataTable
    Friend WithEvents aEdit As mEdits
    Friend WithEvents aDropDown As myDropDown
    Friend WithEvents aLabel As mLabels
    Friend WithEvents aImage As myPicture
    Friend WithEvents aCurrency As AcctCuy
    Friend WithEvents aSplit As AcctSplit
    Friend WithEvents aQRCode As QRCode
#End Region
    Dim _BillNum As String
    Dim _BillNumUser As String
    Dim _frmSearch As FrmSearchBill
    Dim List_ds As DataSet
    ''' <summary>
    ''' Four Integer fields hold a left, top, width and height for positioning a list.
    ''' </summary>
    Dim lstLeft As Integer, lstTop As Integer, lstWidth As Integer, lstHeight As Integer
    Dim _Gid As String
    Dim _BCancel As Boolean
    Dim bselectID As Integer
    Public CheckIsSaveClick As Boolean
    Dim IsUpdateToBase As Boolean
    Dim _NewBillbool As Boolean
    Dim _mdr As DataTable
    Dim _MainKeyDt As DataTable
    Dim _BorderStyle As Boolean
    Dim backWidth As Integer        '当前背景宽度
    Dim backHeight As Integer       '当前背景高度
    Dim _drawDt As DataTable
    Dim _Mainkey As ArrayList
    Public frmView As FrmPreView
    ''' <summary>
    ''' Splitting on commas gives 14 place labels, ordered from the highest digit down to the two
    ''' fractional units. Index 11 is the yuan place, and indexes 12 and 13 are jiao and fen. An
    ''' amount with two decimals therefore fills the last 14 minus n labels when it has n fewer
    ''' digits than 14.
    ''' </summary>
    Const AcctStr = "千,百,十,亿,千,百,十,万,千,百,十,元,角,分"

#Region "软件用户操作"
    Dim _iEdit As Boolean

    ''' <summary>
    ''' Win32 call that moves the scroll box of window hWnd on the bar chosen by nBar to nPos. It
    ''' returns the previous position and repaints the bar when bRedraw is True.
    ''' </summary>
    Private Declare Function SetScrollPos Lib "user32.dll" (ByVal hWnd As IntPtr, ByVal nBar As Int32, ByVal nPos As Int32, ByVal bRedraw As Boolean) As Int32

#End Region
    Dim _frmDemand As frmDemand
    Dim BuyBillTime As String      ' 打开联络单的时间
    Dim sStatus As String
    Private mIsFrmEdit As Boolean
    Private _mainS As String
    ''' <summary>
    ''' In VB.NET one As clause types every name in the list, so HorChange is an Integer as well,
    ''' not an Object.
    ''' </summary>
    Dim HorChange, VerChange As Integer

    ''' <summary>
    ''' Each pair shares a line, but every name gets its own type from the As clause after it.
    ''' </summary>
    Dim _edit As mEdits, _currency As AcctCuy
    Dim _split As AcctSplit, _dropDown As myDropDown
    Dim l As Integer
    Dim _rdt As DataTable
    Dim _relateNoteID As String, _relatePath As String   '关联的判级单的ID或关联单的名称
    Dim _relateNoteName As String        '关联的判级单的名称

    '日记账做入部变量
    Private _mIsJournalBuild As Boolean   '是否是日记账做入
    Private _mJournalID As Integer        '生成的JOURNALID
    Private _mJournalType As Integer      '做入的日记账类型
    Private _mJournalNoteGuid As String   '做入的联络单ID
    Private _frmShowBill As FrmShowBillDemand

End Class
