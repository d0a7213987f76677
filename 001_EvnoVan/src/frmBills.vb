Imports CommonClass
Imports CommonClass.ModCommon
''' <summary>
''' Manages the rows of S_NoteLink that the bill-printing screen lists: template types (FType 0,
''' FParent '-1' at the root), the templates under them (FType -1) and the templates' icons
''' (FImage, a key of ini\Notesimage.resources). btnTypes, btnBills or btnIcon is checked by the
''' caller before the form is shown and picks the page. On close the home screen's type tree and
''' template list are reloaded.
''' </summary>
Public Class frmBills
    ''' <summary>
    ''' Holds all of S_NoteLink and is replaced by every LoadTree. AddNodes and tvNote_AfterSelect
    ''' filter it in memory instead of querying the database.
    ''' </summary>
    Private mLink As DataTable
    ''' <summary>
    ''' Set after any edit that reached the database; only then does closing the form reload the
    ''' home screen.
    ''' </summary>
    Private mChanged As Boolean = False

    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub

#Region "S_NoteLink"
    ''' <summary>
    ''' Adds a type under parentGuid ('-1' for the root) after its last sibling and returns its FGuid.
    ''' </summary>
    Public Shared Function AddType(ByVal name As String, ByVal parentGuid As String) As String
        ' The new type's FOrderID is one past the largest FOrderID among the types already under
        ' the parent, so it sorts last. Types are stored with FImage -1.
        Dim guid As String = (New MyGuid).NewGuid
        Dim dt As DataTable = SelectParams("select max(FOrderID) from S_NoteLink where FType=0 And FParent=?", ConnType.DATA, Nothing, parentGuid)
        Dim order As Integer = CInt(Fun.vNes(dt.Rows(0)(0))) + 1
        ExecuteParams("insert into S_NoteLink(FGuid,FCaption,FParent,FType,FOrderID,FImage,FState) values (?,?,?,0,?,-1,?)", ConnType.DATA, Nothing, guid, name, parentGuid, order, Fun.sNes(True))
        Return guid
    End Function

    Public Shared Sub RenameType(ByVal guid As String, ByVal name As String)
        ExecuteParams("update S_NoteLink set FCaption=? where FGuid=? And FType=0", ConnType.DATA, Nothing, name, guid)
    End Sub

    ''' <summary>
    ''' A type that still holds types or templates is not deleted; returns whether it was.
    ''' </summary>
    Public Shared Function DeleteType(ByVal guid As String) As Boolean
        ' Any child row blocks deletion, whether it is a type or a template and whichever page is
        ' shown.
        If SelectParams("select FGuid from S_NoteLink where FParent=?", ConnType.DATA, Nothing, guid).Rows.Count > 0 Then Return False
        ExecuteParams("delete from S_NoteLink where FGuid=? And FType=0", ConnType.DATA, Nothing, guid)
        Return True
    End Function

    ''' <summary>
    ''' Swaps a row with its neighbour of the same kind under the same parent; the siblings are
    ''' renumbered 0, 1, 2... in their new order. Returns False at either end.
    ''' </summary>
    Public Shared Function MoveOrder(ByVal guid As String, ByVal direction As TypeMove) As Boolean
        ' For example, take siblings A, B and C with FOrderID 5, 7 and 9. Moving C up swaps it
        ' with B in the list, then writes 0, 1 and 2 to A, C and B, one update per sibling.
        Dim row As DataTable = SelectParams("select FParent,FType from S_NoteLink where FGuid=?", ConnType.DATA, Nothing, guid)
        If row.Rows.Count = 0 Then Return False
        Dim sibs As DataTable = SelectParams("select FGuid from S_NoteLink where FParent=? And FType=? order by FOrderID", ConnType.DATA, Nothing, row.Rows(0)("FParent"), row.Rows(0)("FType"))
        Dim list As New List(Of String)
        For Each r As DataRow In sibs.Rows
            list.Add(Fun.Nes(r(0)))
        Next
        Dim i As Integer = list.IndexOf(guid)
        Dim j As Integer = IIf(direction = TypeMove.up, i - 1, i + 1)
        ' i is -1 when the row is no longer among its siblings. j falls outside the list when
        ' moving the first row up or the last row down.
        If i < 0 Or j < 0 Or j >= list.Count Then Return False
        list(i) = list(j) : list(j) = guid
        For k As Integer = 0 To list.Count - 1
            ExecuteParams("update S_NoteLink set FOrderID=? where FGuid=?", ConnType.DATA, Nothing, k, list(k))
        Next
        Return True
    End Function

    ''' <summary>
    ''' Puts a template under another type, after that type's last template.
    ''' </summary>
    Public Shared Sub MoveToType(ByVal guid As String, ByVal typeGuid As String)
        ' Only templates under the target type are counted, so the moved template sorts after
        ' them; types are never moved here.
        Dim dt As DataTable = SelectParams("select max(FOrderID) from S_NoteLink where FType=-1 And FParent=?", ConnType.DATA, Nothing, typeGuid)
        ExecuteParams("update S_NoteLink set FParent=?,FOrderID=? where FGuid=? And FType=-1", ConnType.DATA, Nothing, typeGuid, CInt(Fun.vNes(dt.Rows(0)(0))) + 1, guid)
    End Sub

    ''' <summary>
    ''' The update is restricted to FType -1, so a type's FImage is left as it is.
    ''' </summary>
    Public Shared Sub SetIcon(ByVal guid As String, ByVal image As Integer)
        ExecuteParams("update S_NoteLink set FImage=? where FGuid=? And FType=-1", ConnType.DATA, Nothing, image, guid)
    End Sub
#End Region

#Region "窗体"
    Private Sub frmBills_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Icon keys are the resource names, as NotesSelect reads them.
            Dim rr As New System.Resources.ResourceReader(MainPath & "ini\Notesimage.resources")
            ' Each resource goes into imgIcons under its name and becomes a list item whose key,
            ' text and image key are that name. A read failure is logged and the page still opens,
            ' possibly with fewer icons.
            Dim dic As IDictionaryEnumerator = rr.GetEnumerator()
            While dic.MoveNext()
                imgIcons.Images.Add(CStr(dic.Key), CType(dic.Value, Image))
                lvIcon.Items.Add(CStr(dic.Key), CStr(dic.Key), CStr(dic.Key))
            End While
            rr.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
        ' When the caller checked no page button, the types page is used.
        If Not (btnBills.Checked Or btnIcon.Checked) Then btnTypes.Checked = True
        ShowPage()
    End Sub

    Private Sub Page_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnTypes.CheckedChanged, btnBills.CheckedChanged, btnIcon.CheckedChanged
        ' CheckedChanged also fires for the button that loses its check, so only the newly checked
        ' one reloads. Before the handle exists, e.g. while the caller picks the page, changes are
        ' ignored and Load does the first ShowPage.
        If CType(sender, RadioButton).Checked And IsHandleCreated Then ShowPage()
    End Sub

    Private Sub ShowPage()
        ' The page's buttons are shown stacked from the top, the others hidden.
        Dim btns() As Button = {btnAdd, btnRename, btnDelete, btnUp, btnDown, btnMove}
        ' The types page shows every button but Move, and the templates page shows Up, Down and
        ' Move. The icons page shows none of them and shows the icon list instead.
        Dim shown() As Boolean = {btnTypes.Checked, btnTypes.Checked, btnTypes.Checked, Not btnIcon.Checked, Not btnIcon.Checked, btnBills.Checked}
        Dim y As Integer = 42
        For i As Integer = 0 To btns.Length - 1
            btns(i).Visible = shown(i)
            If shown(i) Then btns(i).Top = y : y += 32
        Next
        lvIcon.Visible = btnIcon.Checked
        Me.Text = IIf(btnTypes.Checked, "票据类型管理", IIf(btnBills.Checked, "票据模板管理", "票据图标管理"))
        ' Reloading with the current selection keeps the same node selected when it exists on the
        ' new page.
        LoadTree(SelectedGuid)
    End Sub

    Private Function SelectedGuid() As String
        If tvNote.SelectedNode Is Nothing Then Return ""
        Return CStr(tvNote.SelectedNode.Tag)
    End Function

    Private Function SelectedIsType() As Boolean
        ' AddNodes names type nodes "0" and template nodes "-1".
        Return tvNote.SelectedNode IsNot Nothing AndAlso tvNote.SelectedNode.Name = "0"
    End Function

    ''' <summary>
    ''' Types in FOrderID order with, except on the types page, their templates after them.
    ''' </summary>
    Private Sub LoadTree(ByVal selGuid As String)
        Try
            mLink = SelectParams("select * from S_NoteLink", ConnType.DATA, Nothing)
            tvNote.BeginUpdate()
            tvNote.Nodes.Clear()
            AddNodes(tvNote.Nodes, "-1")
            tvNote.ExpandAll()
            tvNote.EndUpdate()
            ' When no node carries selGuid, the freshly cleared tree is left with nothing
            ' selected.
            For Each n As TreeNode In AllNodes(tvNote.Nodes)
                If CStr(n.Tag) = selGuid Then tvNote.SelectedNode = n
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86001", "加载模板配置出错。")
        End Try
    End Sub

    Private Sub AddNodes(ByVal nodes As TreeNodeCollection, ByVal parent As String)
        ' Quotes are doubled for the filter expression, and the types page leaves templates out.
        ' FType DESC puts types (0) before templates (-1), with each group in FOrderID order.
        Dim rows() As DataRow = mLink.Select("FParent='" & parent.Replace("'", "''") & "'" & IIf(btnTypes.Checked, " And FType=0", ""), "FType DESC,FOrderID")
        For Each r As DataRow In rows
            Dim isType As Boolean = Fun.vNes(r("FType")) = 0
            Dim n As New TreeNode(IIf(isType, "", "(模板)") & Fun.Nes(r("FCaption")))
            n.Tag = Fun.Nes(r("FGuid"))
            n.Name = IIf(isType, "0", "-1")
            nodes.Add(n)
            ' Only types recurse, so templates are always leaves.
            If isType Then AddNodes(n.Nodes, CStr(n.Tag))
        Next
    End Sub

    ''' <summary>
    ''' Walks the tree depth-first, listing each node before its children.
    ''' </summary>
    Private Function AllNodes(ByVal nodes As TreeNodeCollection) As List(Of TreeNode)
        Dim list As New List(Of TreeNode)
        For Each n As TreeNode In nodes
            list.Add(n)
            list.AddRange(AllNodes(n.Nodes))
        Next
        Return list
    End Function

    Private Function AskName(ByVal title As String, ByVal value As String) As String
        Dim frm As New FrmInputBox
        frm.Text = title
        frm.lblShowText.Text = "类型名称："
        frm.DefaultValue = value
        ' An empty result means the dialog was cancelled, and every caller checks for it.
        AskName = ""
        ' FrmInputBox refuses an empty name itself.
        If frm.ShowDialog() = Windows.Forms.DialogResult.OK Then AskName = frm.txtInput.Text.Trim
        frm.Dispose()
    End Function

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim name As String = AskName("新增类型", "")
            If name = "" Then Exit Sub
            ' The new type goes under the selected type, or at the root when none is selected.
            Dim parent As String = IIf(SelectedIsType(), SelectedGuid(), "-1")
            Dim guid As String = AddType(name, parent)
            mChanged = True
            LoadTree(guid)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86002", "新增类型出错。")
        End Try
    End Sub

    Private Sub btnRename_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnRename.Click
        Try
            If Not SelectedIsType() Then Exit Sub
            ' Type nodes carry no prefix, so the node text is the caption as stored.
            Dim name As String = AskName("重命名类型", tvNote.SelectedNode.Text)
            If name = "" Then Exit Sub
            RenameType(SelectedGuid(), name)
            mChanged = True
            LoadTree(SelectedGuid())
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86003", "修改类型出错。")
        End Try
    End Sub

    Private Sub btnDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        Try
            If Not SelectedIsType() Then Exit Sub
            If MessageBox.Show("确定要删除类型""" & tvNote.SelectedNode.Text & """吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then Exit Sub
            If Not DeleteType(SelectedGuid()) Then
                MessageBox.Show("该类型下有类型或模板，不能删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            mChanged = True
            ' After a delete, nothing is selected.
            LoadTree("")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86004", "删除类型出错。")
        End Try
    End Sub

    Private Sub btnUpDown_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUp.Click, btnDown.Click
        Try
            Dim guid As String = SelectedGuid()
            If guid = "" Then Exit Sub
            ' At either end MoveOrder changes nothing and returns False, so neither the flag nor
            ' the tree is touched.
            If MoveOrder(guid, IIf(sender Is btnUp, TypeMove.up, TypeMove.down)) Then
                mChanged = True
                LoadTree(guid)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86005", "移动出错。")
        End Try
    End Sub

    Private Sub btnMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMove.Click
        Try
            If tvNote.SelectedNode Is Nothing OrElse SelectedIsType() Then
                MessageBox.Show("请选择模板！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            Dim guid As String = SelectedGuid()
            Dim frm As New frmSelectBill(False, "选择模板要移至的类型：", False, "")
            frm.ShowDialog()
            ' ResultGuid is the path of type guids from the root; its last part is the target.
            Dim target As String = frm.ResultGuid
            frm.Dispose()
            If target = "" Then Exit Sub
            ' For a path A\B the target is B; a single guid without a backslash is used as it is.
            Dim parts() As String = target.Split("\"c)
            MoveToType(guid, parts(parts.Length - 1))
            mChanged = True
            LoadTree(guid)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86006", "移动模板出错。")
        End Try
    End Sub

    Private Sub tvNote_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvNote.AfterSelect
        ' Only the icons page reacts, and only after LoadTree has filled mLink.
        If Not btnIcon.Checked Or mLink Is Nothing Then Exit Sub
        Dim rows() As DataRow = mLink.Select("FGuid='" & CStr(e.Node.Tag).Replace("'", "''") & "'")
        lvIcon.SelectedItems.Clear()
        If rows.Length = 0 Then Exit Sub
        Dim key As String = Fun.Nes(rows(0)("FImage"))
        ' Highlights the icon already set for the template; a key with no matching item leaves the
        ' list unselected.
        If lvIcon.Items.ContainsKey(key) Then lvIcon.Items(key).Selected = True
    End Sub

    ''' <summary>
    ''' Click is handled as well, so a single click assigns the icon. The item name is the resource
    ''' key, which CInt must parse as a number, or the Catch reports the error.
    ''' </summary>
    Private Sub lvIcon_ItemActivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles lvIcon.ItemActivate, lvIcon.Click
        Try
            If lvIcon.SelectedItems.Count = 0 Or tvNote.SelectedNode Is Nothing Or SelectedIsType() Then Exit Sub
            SetIcon(SelectedGuid(), CInt(lvIcon.SelectedItems(0).Name))
            mChanged = True
            LoadTree(SelectedGuid())
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86007", "设置图标出错。")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Both home-screen views are rebuilt from Fun.dsLinkIni(), so they show the changed types,
    ''' order and icons.
    ''' </summary>
    Private Sub frmBills_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Try
            If mChanged And Fun.MainUI IsNot Nothing Then
                Fun.MainUI.NoteType.LoadNoteInfo(Fun.dsLinkIni())
                Fun.MainUI.NoteSelect.ReLoad(Fun.dsLinkIni())
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region
End Class
