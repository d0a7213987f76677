' Lists the templates of one category as a vertical stack of aNote controls and forwards a clicked
' note's path, caption and id through SelectNote. ReLoad must run first: it takes the DataSet's
' first table as the template table and fills an image collection from a resource file. LoadNotes
' then clears the previous stack, filters that table by parent id and adds one note per row. The
' control's height grows to fit the stack but never drops below the height recorded at Load.
Imports CommonClass.ModCommon
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Resources


Public Class NotesSelect : Inherits UserControl

    ''' <summary>
    ''' Added notes, keyed by their zero-based position as text; Clear and ReLoad reset it.
    ''' </summary>
    Private mNotes As Collection
    Private mLinkTable As DataTable

    Event SelectNote(ByVal Notepath As String, ByVal Notename As String, ByVal FGuid As String)

    Sub New(ByRef dsLink As DataSet)
        MyBase.New()
        'This call is necessary by the Windows Form Designer.
        InitializeComponent()
        'Add any initialization after the InitializeComponent() call.
        ReLoad(dsLink)
    End Sub

    Private rr As System.Resources.ResourceReader
    Private dic As System.Collections.IDictionaryEnumerator
    ''' <summary>
    ''' Icons from the resource file, keyed "img" plus the resource key, so a row with FImage 3
    ''' looks up "img3".
    ''' </summary>
    Private mImages As Collection
    ''' <summary>
    ''' Captured in the Load event; it is 0 if LoadNotes runs before Load.
    ''' </summary>
    Private mInitHeight As Integer

    Sub LoadNotes(ByVal FGuid As String)
        Try

            Clear()
            Dim rows() As DataRow

            ' Quotes in FGuid are doubled so the value stays inside the filter's string literal;
            ' only rows with FType -1 match, ordered by FOrderID.
            rows = mLinkTable.Select("FType=-1 And FParent='" & Replace(FGuid, "'", "''") & "'", "FOrderID")
            If rows.Length = 0 Then
                ' Built directly rather than through add, so its empty path does not get it
                ' dropped; it is not put in mNotes or wired to Note_Select.
                Dim btn0 As New aNote(DirectCast(mImages("img0"), Image), "当前类型无模板", "", "")
                btn0.Location = New Point(0, 0)
                Me.Controls.Add(btn0)
                Me.Height = mInitHeight
                Exit Sub
            End If
            For i As Int16 = 0 To rows.Length - 1
                Dim imgKey As String
                Dim tmperror As Exception
                ' FImage -1 means the row has no icon.
                If rows(i).Item("FImage") = -1 Then
                    add(Nothing, rows(i).Item("FCaption"), rows(i).Item("FFileName"), rows(i).Item("FGuid"))
                Else
                    imgKey = "img" & rows(i).Item("FImage")
                    ' A missing key makes the Collection lookup throw; after logging and telling
                    ' the user, the note is still added without an icon.
                    Try
                        add(mImages(imgKey), rows(i).Item("FCaption"), rows(i).Item("FFileName"), rows(i).Item("FGuid"))
                    Catch tmperror
                        Call WriteErrorLogs(tmperror.ToString)
                        MessageBox.Show("票据模板""" & rows(i).Item("FCaption") & """图标设置有误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                        add(Nothing, rows(i).Item("FCaption"), rows(i).Item("FFileName"), rows(i).Item("FGuid"))
                    End Try

                End If
            Next

        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "48001", "加载模板出错。", "")
        End Try
    End Sub

    Private Sub add(ByVal img As Image, ByVal NoteName As String, ByVal NotePath As String, ByVal FGuid As String)
        ' Rows with an empty caption or file name are dropped without any message.
        If NoteName = "" Or NotePath = "" Then Exit Sub
        Try
            Dim note As New aNote(img, NoteName, NotePath, FGuid)
            ' Placed before the add, so the count is the index: the third note with height 30 goes
            ' at y = 60.
            note.Location = New Point(0, note.Height * mNotes.Count)

            mNotes.Add(note, mNotes.Count)
            AddHandler note.SelectNote, AddressOf Note_Select
            Me.Controls.Add(note)

            ' With an initial height of 200 and notes 30 high, six notes (180) keep 200 and seven
            ' raise the height to 210.
            If mInitHeight < note.Height * mNotes.Count Then
                Me.Height = note.Height * mNotes.Count
            Else
                Me.Height = mInitHeight
            End If
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "48002", "", "")
        End Try
    End Sub

    Sub ReLoad(ByRef dsLink As DataSet)
        Dim key As String
        Try

            If dsLink Is Nothing Then Exit Sub
            mNotes = New Collection
            mLinkTable = New DataTable
            ' The new DataTable is replaced by the DataSet's first table, so later changes to that
            ' table are seen here.
            mLinkTable = dsLink.Tables(0)
            mLinkTable.AcceptChanges()

            mImages = New Collection
            rr = New System.Resources.ResourceReader(MainPath & "ini\Notesimage.resources")
            dic = rr.GetEnumerator()
            dic.Reset()
            While dic.MoveNext()
                key = "img" & dic.Key
                ' Collection.Add throws on a repeated key, which ends loading in the Catch below.
                mImages.Add(dic.Value, key)
            End While
            rr.Close()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            Call MsgShow(ex, "48003", "", "")
        End Try
    End Sub

    Private Sub Note_Select(ByVal Notename As String, ByVal Notepath As String, ByVal FGuid As String)
        ' Reorders the arguments: aNote supplies the name first, while SelectNote puts the path
        ' first.
        RaiseEvent SelectNote(Notepath, Notename, FGuid)
    End Sub

    Sub Clear()
        ' Snapshot taken because disposing a child removes it from Controls, which would change
        ' the collection during the loop.
        Dim oldControls(Me.Controls.Count - 1) As Control
        Me.Controls.CopyTo(oldControls, 0)
        mNotes = New Collection
        Me.Controls.Clear()
        For Each c As Control In oldControls
            c.Dispose()
        Next
        Me.Refresh()
    End Sub

    ReadOnly Property Count() As Integer
        Get
            Return mNotes.Count
        End Get
    End Property

    ReadOnly Property ItemHeight() As Integer
        Get
            ' With no notes the Get falls through and returns 0, so NotesHeight is 0 too.
            If mNotes.Count <> 0 Then
                ' The Integer 1 is a 1-based position, not the string key "1", so this reads the
                ' first note added.
                Return DirectCast(mNotes.Item(1), aNote).Height
            End If
        End Get
    End Property

    Private ReadOnly Property NotesHeight() As Integer
        Get
            Return ItemHeight * Count
        End Get
    End Property

    Private Sub NotesSelect_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        mInitHeight = Me.Height
    End Sub

    ReadOnly Property InitHeight() As Integer
        Get
            Return mInitHeight
        End Get
    End Property
End Class
