' Shows one note type as a clickable label with collapse/expand icons and reports a selection
' through TypeSelect. The constructor puts the display name in the label's text and the path in
' the label's Tag. Every later event and the TypeGuid property read the path back from that Tag.
' Collapse switches the icons back without raising anything, so a container must call it on the
' other items itself.
Imports System.Windows

Public Class NoteType : Inherits UserControl

#Region "定义变量"
    Event TypeSelect(ByVal typeGuid As String)

    Private mDefaultColor As Color = Color.FromArgb(0, 78, 152)
    Private mOnColor As Color = Color.OrangeRed
    Private mSelectColor As Color = Color.OrangeRed
    Private mIndex As Integer


#End Region


#Region "属性"
    ''' <summary>
    ''' Starts collapsed, with only pbxCollapse visible; index is only stored and read back through
    ''' the index property.
    ''' </summary>
    Public Sub New(ByVal strName As String, ByVal strPath As String, ByVal index As Integer)

        ' 此调用是设计器所必需的。
        InitializeComponent()
        labTypeName.Text = strName
        labTypeName.Tag = strPath
        mIndex = index
        pbxCollapse.Visible = True
        pbxExpand.Visible = False


        CheckForIllegalCrossThreadCalls = False
        '背景透明
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
    End Sub
    ReadOnly Property TypeName() As String
        Get
            Return labTypeName.Text
        End Get
    End Property

    ReadOnly Property TypeGuid() As String
        Get
            ' Returns the strPath passed to the constructor, not a separately stored id.
            Return labTypeName.Tag
        End Get
    End Property

    Public ReadOnly Property index() As Integer
        Get
            Return mIndex
        End Get
    End Property
#End Region

#Region "事件"


    Private Sub labTypeName_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles labTypeName.MouseEnter
        Me.Cursor = Cursors.Hand                '光标变手指
        labTypeName.ForeColor = mOnColor
    End Sub

    Private Sub labTypeName_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles labTypeName.MouseLeave
        Me.Cursor = Cursors.Default             '光标变默认
        labTypeName.ForeColor = mDefaultColor   '状态默认
    End Sub

    ''' <summary>
    ''' Shared by the label and the collapsed icon, and it raises TypeSelect even when the item is
    ''' already expanded.
    ''' </summary>
    Private Sub labTypeName_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labTypeName.Click, pbxCollapse.Click
        pbxExpand.Visible = True
        pbxCollapse.Visible = False
        RaiseEvent TypeSelect(labTypeName.Tag)
    End Sub

    ''' <summary>
    ''' Clicking an already expanded item raises TypeSelect again but leaves the icons unchanged.
    ''' </summary>
    Private Sub pbxExpand_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pbxExpand.Click
        RaiseEvent TypeSelect(labTypeName.Tag)
    End Sub

    Sub Collapse()
        pbxExpand.Visible = False
        pbxCollapse.Visible = True
        Me.Refresh()
    End Sub

    Sub Expand()
        Dim e As New EventArgs
        ' Reuses the click handler, so expanding from code also raises TypeSelect.
        labTypeName_Click(labTypeName, e)
    End Sub

#End Region
 
End Class
