' Shows a tree of note types from a DataSet as vertically stacked levels inside a UserControl,
' with one TypeCollection of NoteType controls per level. LoadNoteInfo must run first; it creates
' the level list and builds level 1 from the root rows. When an item is picked,
' TypeCollection.NoteTypeSelect first raises TypeCollapse, and aTypeCollapse then removes every
' deeper level and moves the remaining items up. It next raises TypeSelect, and aTypeSelect adds
' the picked item's children as a new level just below it and pushes later items down. The control
' then raises its own TypeSelect with the backslash-joined path of names and GUIDs.
Imports System.Windows.Forms
Imports CommonClass

Public Class NoteTypes
    Inherits System.Windows.Forms.UserControl

    ''' <summary>
    ''' Indent in pixels of a child level relative to the item it expands under.
    ''' </summary>
    Const OFFSET As Short = 20

#Region " Windows 窗体设计器生成的代码 "

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
    End Sub

    Private Sub NoteTypes_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The designer height becomes the minimum; AddTypes and aTypeCollapse never set Height
        ' below it.
        mInitHeight = Me.Height
    End Sub


    ''' <summary>
    ''' typeName and typeGuids are paths over levels 1..level, each segment followed by "\", e.g.
    ''' "A\B\".
    ''' </summary>
    Public Event TypeSelect(ByVal typeGuid As String, ByVal typeName As String, ByVal typeGuids As String)

    Public Event TypeCollapse()

    ''' <summary>
    ''' 1-based; item i is the TypeCollection of level i, so a level's number equals its position
    ''' here.
    ''' </summary>
    Private NoteTypeLevel As Collection

#End Region


    Private mInitHeight As Integer

    ''' <summary>
    ''' Number of children shown for the last selected item; 0 when it had none.
    ''' </summary>
    Private mCount As Integer

    Private mNoteInfo As DataSet

    Private mLinkTable As DataTable

    Public Sub LoadNoteInfo(ByRef dsLink As DataSet)

        Try


            If dsLink Is Nothing Then
                MessageBox.Show("配置文件已损坏。", "请重新安装", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End
            End If

            ' Controls are copied to an array and cleared before disposing, so disposal does not
            ' alter the collection being iterated.
            Dim oldControls(Me.Controls.Count - 1) As Control
            Me.Controls.CopyTo(oldControls, 0)
            Me.Controls.Clear()
            For Each oldControl As Control In oldControls
                oldControl.Dispose()
            Next

            NoteTypeLevel = New Collection

            mLinkTable = New DataTable

            mLinkTable = dsLink.Tables(0)

            ' Commits pending edits on the supplied table so every row is Unchanged before it is
            ' queried.
            mLinkTable.AcceptChanges()

            Dim tmpTypes As TypeCollection

            Dim uL As Integer

            Dim rowCount As DataRow()

            Dim i As Int16

            ' Always 1 here, since NoteTypeLevel was just recreated empty.
            uL = NoteTypeLevel.Count + 1

            tmpTypes = New TypeCollection(uL, New Point(8, 8), Me)

            ' Root rows have FParent '-1' and are shown in FOrderID order.
            rowCount = mLinkTable.Select("FType=0 And FParent='-1'", "FOrderID")

            For i = 0 To rowCount.Length - 1

                tmpTypes.add(CStr(rowCount(i).Item("FCaption")), CStr(rowCount(i).Item("FGuid")))

            Next

            ' With no root rows, no level is added and NoteTypeLevel stays empty.
            If rowCount.Length > 0 Then
                AddTypes(tmpTypes)
            End If

        Catch ex As Exception

            ModCommon.WriteErrorLogs(ex.ToString)

            ModCommon.MsgShow(ex, "49001", "加载票据类型出错。", "")

        End Try

    End Sub

    Public Sub LoadDefaultType(ByVal types As String)

        Try

            Dim typeStruct As String()
            Dim i As Int32
            Dim lvType As TypeCollection

            ' An empty path expands the first item of every existing level.
            If types = "" Then
                For i = 1 To NoteTypeLevel.Count
                    lvType = CType(NoteTypeLevel.Item(i), TypeCollection)
                    lvType.ExpandType(1)
                Next
                Exit Sub
            End If

            ' The path is backslash-separated GUIDs, one per level; e.g. "g1\g2" expands g1 in
            ' level 1, then g2 in level 2.
            typeStruct = Split(types, "\")
            Dim lvCount As Int16

            For lvCount = 0 To typeStruct.Length - 1
                ' NoteTypeLevel.Count is re-read on each pass, so the walk stops as soon as the
                ' next level does not exist.
                If lvCount > NoteTypeLevel.Count - 1 Then
                    ''' 默认票据类型数据与实际不符
                    Exit Sub
                End If

                lvType = CType(NoteTypeLevel.Item(lvCount + 1), TypeCollection)

                ' ExpandType logs and returns False when the GUID is not a key of that level,
                ' which abandons the rest of the path.
                If lvType.ExpandType(typeStruct(lvCount)) = False Then
                    ''' 展开失败
                    Exit Sub
                End If

            Next

        Catch ex As Exception

            ModCommon.WriteErrorLogs(ex.ToString)

        End Try

    End Sub

    Private Sub aTypeSelect(ByVal sender As NoteType, ByVal level As Integer)

        Try

            Dim uL As Integer

            ' NoteTypeSelect already removed the levels below the sender, so this index is the
            ' sender's level plus one.
            uL = NoteTypeLevel.Count + 1

            Dim tmpTypes As TypeCollection

            ' The child level starts indented and directly below the sender; for a sender at (8,8)
            ' with height 20 it starts at (28,28).
            tmpTypes = New TypeCollection(uL, New Point(sender.Left + OFFSET, sender.Top + sender.Height), Me)

            Dim rowCount As DataRow()

            Dim i As Int16

            rowCount = mLinkTable.Select("FType=0 And FParent='" & sender.TypeGuid & "'", "FOrderID")

            If rowCount.Length > 0 Then

                For i = 0 To rowCount.Length - 1

                    tmpTypes.add(CStr(rowCount(i).Item("FCaption")), CStr(rowCount(i).Item("FGuid")))

                Next

                AddTypes(tmpTypes)

                mCount = tmpTypes.Count

                Dim collHeight As Integer

                collHeight = tmpTypes.TypesHeight

                Dim j As Integer

                ' Count - 1 skips the level just added; each earlier level moves only the items
                ' after its expanded item.
                For j = 1 To NoteTypeLevel.Count - 1
                    tmpTypes = CType(NoteTypeLevel.Item(j), TypeCollection)
                    tmpTypes.MoveUpDown(collHeight, TypeMove.down)
                Next

            Else
                mCount = 0
            End If

            Dim tmptypeName As String = ""
            Dim tmptypeGuid As String = ""

            For i = 1 To level
                tmpTypes = CType(NoteTypeLevel.Item(i), TypeCollection)
                ' SelectItem uses ExpandGuid, which NoteTypeSelect sets before raising TypeSelect.
                tmptypeName = tmptypeName + tmpTypes.SelectItem.TypeName + "\"
                tmptypeGuid = tmptypeGuid + tmpTypes.SelectItem.TypeGuid + "\"
            Next


            ' Raised even when the item has no children, in which case Count reads 0.
            RaiseEvent TypeSelect(sender.TypeGuid, tmptypeName, tmptypeGuid)

        Catch ex As Exception

            ModCommon.WriteErrorLogs(ex.ToString)

        End Try
    End Sub

    Private Sub aTypeCollapse(ByVal CollapseType As NoteType, ByVal level As Integer)

        ''' 收缩最末级节点
        If level = NoteTypeLevel.Count Then
            Exit Sub
        End If

        Dim i As Integer
        Dim DownHeight As Integer
        Dim levelTypes As TypeCollection

        ' Levels are removed from the deepest upward while their heights are summed. For example,
        ' with levels 2 and 3 holding 3 and 2 items of height 20, collapsing level 1 frees 100
        ' pixels.
        i = NoteTypeLevel.Count
        DownHeight = 0
        Do While i > level
            ''' 收缩最后一层类型 
            levelTypes = CType(NoteTypeLevel.Item(i), TypeCollection)
            DownHeight += levelTypes.TypesHeight
            levelTypes.Clear()
            NoteTypeLevel.Remove(i)
            i -= 1
        Loop

        ''' 上移
        i = NoteTypeLevel.Count
        ' Every remaining level shifts its items below the expanded one up by the freed height.
        Do While i >= 1
            levelTypes = CType(NoteTypeLevel.Item(i), TypeCollection)
            levelTypes.MoveUpDown(DownHeight, TypeMove.up)
            i -= 1
        Loop

        If Me.TotalHeight + 8 <= mInitHeight Then
            Me.Height = mInitHeight
        Else
            Me.Height = Me.TotalHeight + 8
        End If

        RaiseEvent TypeCollapse()

    End Sub


    Private Sub AddTypes(ByVal aTypes As TypeCollection)
        ' The handlers are wired before the level is registered, so a click on any of its items
        ' reaches aTypeSelect and aTypeCollapse.
        AddHandler aTypes.TypeCollapse, AddressOf aTypeCollapse
        AddHandler aTypes.TypeSelect, AddressOf aTypeSelect
        NoteTypeLevel.Add(aTypes)
        ' The 8 pixels are the margin below the last row.
        If mInitHeight < Me.TotalHeight + 8 Then
            Me.Height = Me.TotalHeight + 8
        Else
            Me.Height = mInitHeight
        End If
    End Sub

    Private ReadOnly Property TotalHeight() As Integer
        Get
            Dim tmpTypes As TypeCollection
            Dim tH As Integer
            ' Sums row heights only; indentation does not affect it.
            For Each tmpTypes In NoteTypeLevel
                tH = tH + tmpTypes.TypesHeight
            Next
            Return tH
        End Get

    End Property

    Public ReadOnly Property ItemHeight() As Integer
        Get
            If NoteTypeLevel IsNot Nothing AndAlso NoteTypeLevel.Count <> 0 Then
                Dim tmpTypes As TypeCollection
                ' Taken from the first item of level 1; returns 0 before any level exists.
                tmpTypes = CType(NoteTypeLevel.Item(1), TypeCollection)
                Return tmpTypes.ItemHeight
            Else
                Return 0
            End If
        End Get
    End Property

    Public ReadOnly Property Count() As Integer
        Get
            Return mCount
        End Get
    End Property

    Public ReadOnly Property InitHeight() As Integer
        Get
            Return mInitHeight
        End Get

    End Property

End Class

''' <summary>
''' One level of items stacked vertically from mStart, keyed by GUID in mCollection and also
''' reachable by 1-based position. ExpandGuid holds the currently expanded item's GUID, or "" when
''' there is none.
''' </summary>
Friend Class TypeCollection

    Public Event TypeSelect(ByVal sender As NoteType, ByVal level As Integer)
    Private mCollection As Collection

    Private mStart As Point
    Private mControl As Control
    Dim ExpandGuid As String

    Private mLevel As Integer

    Public ReadOnly Property Level() As Integer
        Get
            Return mLevel
        End Get
    End Property

    Public Sub New(ByVal index As Integer, ByVal startPosition As Point, ByVal ControlParent As Control)
        mLevel = index
        mCollection = New Collection
        mStart = startPosition
        mControl = ControlParent
        ExpandGuid = ""
    End Sub

    Public Sub add(ByVal strName As String, ByVal strGuid As String)
        Try
            Dim newType As NoteType
            ' The index passed is the item's 1-based position, which MoveUpDown uses to find the
            ' items after it.
            newType = New NoteType(strName, strGuid, mCollection.Count + 1)

            ' Items stack from the start point; with start Y 28 and height 20, the third item goes
            ' at Y 68.
            newType.Location = New Point(mStart.X, mStart.Y + mCollection.Count * newType.Height)

            ' Stretches the item to the right edge of the parent control.
            newType.Width = mControl.Width - newType.Left

            mControl.Controls.Add(newType)

            ' A duplicate GUID makes Add throw here; the error is logged and the item is neither
            ' in mCollection nor wired to NoteTypeSelect.
            mCollection.Add(newType, strGuid)

            AddHandler newType.TypeSelect, AddressOf NoteTypeSelect

        Catch ex As Exception

            ModCommon.WriteErrorLogs(ex.ToString)

        End Try

    End Sub

    Public Sub NoteTypeSelect(ByVal typeGuid As String)
        Dim tmpTypes As NoteType
        ' The collapse notification comes first so NoteTypes drops the deeper levels before the
        ' new child level is built.
        If ExpandGuid <> "" Then

            tmpTypes = CType(mCollection.Item(ExpandGuid), NoteType)

            If typeGuid <> ExpandGuid Then
                tmpTypes.Collapse()
            End If

            RaiseEvent TypeCollapse(tmpTypes, Level)

        End If
        ' Lets pending window messages such as repaints run between the collapse and the new
        ' selection.
        Application.DoEvents()
        ' Set before raising TypeSelect because the handler reads SelectItem and MoveUpDown
        ' through ExpandGuid.
        ExpandGuid = typeGuid

        RaiseEvent TypeSelect(CType(mCollection.Item(typeGuid), NoteType), Level)

    End Sub

    Public Event TypeCollapse(ByVal CollapseType As NoteType, ByVal level As Integer)

    Public Sub MoveUpDown(ByVal height As Integer, ByVal UpDown As TypeMove)
        ' Requires an expanded item; only the items after it, by position, are shifted.
        Dim itmType As NoteType = CType(mCollection.Item(ExpandGuid), NoteType)

        For i As Integer = itmType.index + 1 To mCollection.Count

            itmType = CType(mCollection.Item(i), NoteType)

            itmType.Top = CInt(IIf(TypeMove.up = UpDown, itmType.Top - height, itmType.Top + height))

        Next
    End Sub

    Public Function ExpandType(ByVal TypeGuid As String) As Boolean
        Try
            Dim tmpNoteType As NoteType
            tmpNoteType = CType(mCollection.Item(TypeGuid), NoteType)
            tmpNoteType.Expand()
            Return True
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Position-based overload; LoadDefaultType passes 1 to expand a level's first item.
    ''' </summary>
    Public Function ExpandType(ByVal index As Integer) As Boolean
        Try
            Dim tmpNoteType As NoteType
            tmpNoteType = CType(mCollection.Item(index), NoteType)
            tmpNoteType.Expand()
            Return True
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Public Sub Clear()
        For Each itmType As NoteType In mCollection
            itmType.Dispose()
        Next
        Finalize()
    End Sub

    Public ReadOnly Property Count() As Integer
        Get
            Return mCollection.Count
        End Get
    End Property

    Public ReadOnly Property TypesHeight() As Integer
        Get
            ' Assumes all items share the first item's height; for example, 3 items of 20 give 60.
            Return Me.Count * mCollection.Item(1).height
        End Get
    End Property

    Public ReadOnly Property ItemHeight() As Integer
        Get
            Return mCollection.Item(1).height
        End Get
    End Property

    Public ReadOnly Property SelectItem() As NoteType
        Get
            ' The item whose GUID is in ExpandGuid, i.e. the last one selected on this level.
            Return CType(mCollection.Item(ExpandGuid), NoteType)
        End Get
    End Property


End Class
