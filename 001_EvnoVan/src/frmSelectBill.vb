''' <summary>
''' A dialog that shows the S_NoteLink rows visible to the current role or user as a tree, and lets
''' the user either pick one node or tick several. The Load handler chooses a query from RoleId,
''' UserId and IsRoleOut and fills LinkTabel and, when set, _strTable. LoadInfo and the recursive
''' LoadBills then build the tree, and loadtree preselects relateNoteID. On OK the form either
''' gathers ticked nodes into NoteList or builds ResultGuid, ResultName, ResultNoteName and NoteGuid
''' from the selected node, and may open FrmRelateBridgeMap. In state mode, each tick cascades down
''' and up the tree and is written back as FState; callers must set the properties before the form
''' loads.
''' </summary>
Public Class frmSelectBill

    ''' <summary>
    ''' AllInfo true lists template rows (FType not 0) as well as type rows, and OK then demands a
    ''' template; false lists type rows only. An empty msg gives the default prompt, _IsFrmRelate
    ''' makes OK open the relate dialog, and a non-empty _relateNoteID is preselected.
    ''' </summary>
    Public Sub New(ByVal AllInfo As Boolean, ByVal msg As String, Optional ByVal _IsFrmRelate As Boolean = False, Optional ByVal _relateNoteID As String = "")
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me.Icon = CommonClass.ModCommon.GetIcon()
        '在 InitializeComponent() 调用之后添加任何初始化
        Me.AllInfo = AllInfo
        If AllInfo Then
            Me.Text = "浏览票据模板"
            lab.Text = IIf(msg = "", "选择需要的模板文件：", msg)
        Else
            Me.Text = "浏览票据类型"
            lab.Text = IIf(msg = "", "选择需要的模板类型：", msg)
        End If
        mIsFrmRelate = _IsFrmRelate
        relateNoteID = _relateNoteID
    End Sub

    ''' <summary>
    ''' Filled once in Load, then filtered again and again with DataTable.Select by LoadInfo,
    ''' LoadBills and btnOk_Click.
    ''' </summary>
    Private LinkTabel As DataTable
    Private AllInfo As Boolean

    ''' <summary>
    ''' Set only on a single-selection OK: the backslash-joined Tag path, the node FullPath, and the
    ''' node text with any "(模板)" prefix kept.
    ''' </summary>
    Public ResultGuid As String = ""
    Public ResultName As String = ""
    Public ResultNoteName As String = ""
    ''' <summary>
    ''' In tick modes, each entry is a "Text,Tag,FullPath" string taken from GetCheckedNode.
    ''' </summary>
    Public NoteList As New ArrayList
    Private mIsFrmRelate As Boolean = False
    ''' <summary>
    ''' True only when the relate dialog opened from OK returned OK.
    ''' </summary>
    Public BoolBridgeMap As Boolean = False
    Private relateNoteID As String = ""

    Private Sub frmSelectBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim sqlStr As String
            ' VB And binds tighter than Or, so the whole table is read when IsRoleOut is set, or
            ' when CheckUserNote is false with no role. A positive RoleId joins S_RoleNote and
            ' takes FState from the role row. Otherwise S_UserNote is joined on Fun.mUserID, not
            ' on the UserId property.
            If Fun.CheckUserNote() = False And (Me.RoleId <= 0) Or IsRoleOut Then
                sqlStr = "select * from S_NoteLink"
            ElseIf Me.RoleId > 0 Then
                sqlStr = "select FGuid,FCaption,FParent,FType,FOrderID,FImage,R.FState from S_NoteLink L,S_RoleNote R Where L.FGuid=R.NoteID And R.RoleID=" & Me.RoleId
            Else
                sqlStr = "select FGuid,FCaption,FParent,FType,FOrderID,FImage,U.FState from S_NoteLink L,S_UserNote U Where L.FGuid=U.NoteID And U.UserID=" & Fun.mUserID
            End If
            LinkTabel = CommonClass.ModCommon.SelectRecord(sqlStr, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If LinkTabel Is Nothing Then Exit Sub
            Dim str As String
            ' Exactly one of RoleId and UserId must be above -1 to load the granted NoteIDs. With
            ' both or neither set, _strTable stays Nothing and LoadBills keeps the FState ticks.
            If Me.RoleId > -1 And Me.UserId <= -1 Then
                str = "Select NoteID from S_RoleNote where RoleID=" & Me.RoleId & ""
                _strTable = CommonClass.ModCommon.SelectRecord(str, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            ElseIf Me.RoleId <= -1 And Me.UserId > -1 Then
                str = "Select NoteID from S_UserNote where UserID=" & Me.UserId & ""
                _strTable = CommonClass.ModCommon.SelectRecord(str, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            End If
            ' Must follow both queries, because LoadBills reads LinkTabel and _strTable.
            LoadInfo()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "85001", "", "")
        End Try
    End Sub

#Region "===设置或返回用户的用户号==="
    ''' <summary>
    ''' -1 means unset; any larger value switches LoadBills and btnOk_Click into permission-tick
    ''' mode.
    ''' </summary>
    Private _UsersId As Integer = -1
    Public Property UserId() As Integer
        Get
            Return _UsersId
        End Get
        Set(ByVal Value As Integer)
            _UsersId = Value
        End Set
    End Property
#End Region

    Private _RoleId As Integer = -1
    Public Property RoleId() As Integer
        Get
            Return _RoleId
        End Get
        Set(ByVal Value As Integer)
            _RoleId = Value
        End Set
    End Property

    ''' <summary>
    ''' When true, OK gathers ticked template nodes and refuses to close with none; double click is
    ''' ignored.
    ''' </summary>
    Private mIsOutBill As Boolean = False
    Public Property IsFOutBills() As Boolean
        Get
            Return mIsOutBill
        End Get
        Set(ByVal BoolValue As Boolean)
            mIsOutBill = BoolValue
        End Set
    End Property

    ''' <summary>
    ''' When true, ticks show FState and every tick change is written to the database; OK just
    ''' closes and double click is ignored.
    ''' </summary>
    Private mIsNoteState As Boolean = False
    Public Property IsFNoteState() As Boolean
        Get
            Return mIsNoteState
        End Get
        Set(ByVal BoolValue As Boolean)
            mIsNoteState = BoolValue
        End Set
    End Property

    '加载角色下用户权限的生份@角色范围
    Private _IsRoleOut As Boolean = False
    ''' <summary>
    ''' When true, Load reads the full S_NoteLink table whatever the role.
    ''' </summary>
    Public Property IsRoleOut() As Boolean
        Get
            Return _IsRoleOut
        End Get
        Set(ByVal BoolValue As Boolean)
            _IsRoleOut = BoolValue
        End Set
    End Property

    Private Sub LoadInfo()
        Try
            Dim rowList As DataRow()
            ' Roots are type rows (FType 0) whose FParent is '-1', ordered by FOrderID.
            rowList = LinkTabel.Select("FType=0 And FParent='-1'", "FOrderID")
            Dim Guid As String = ""
            Dim i As Integer
            For i = 0 To rowList.Length - 1
                Dim newNode As New TreeNode(Nes(rowList(i)("FCaption")))
                newNode.Tag = Nes(rowList(i)("FGuid"))
                If mIsNoteState = True Then
                    newNode.Checked = rowList(i)("FState")
                End If
                tree.Nodes.Add(newNode)
                ' Each root's whole subtree is built before the next root is added.
                LoadBills(newNode)
            Next
            ' Preselection runs only once the whole tree exists, so loadtree can reach every
            ' level.
            If relateNoteID <> "" Then
                Dim tnode As TreeNode
                For Each tnode In tree.Nodes
                    loadtree(tnode)
                Next
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "85002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Depth-first walk that compares each Tag with relateNoteID; it keeps walking after a match,
    ''' so the last matching node visited stays selected.
    ''' </summary>
    Private Sub loadtree(ByVal tn As TreeNode)
        If tn.Tag = relateNoteID Then
            tree.Select()
            tn.Parent.Expand()
            tree.SelectedNode = tn
        End If
        Dim y As TreeNode
        For Each y In tn.Nodes
            loadtree(y)
        Next
    End Sub
    Private _strTable As DataTable
    ''' <summary>
    ''' With AllInfo, all children are taken, sorted by FType descending and then FOrderID;
    ''' otherwise only FType 0 children are taken. Each child is added and then recursed into, so
    ''' the tree depth follows the FParent chain.
    ''' </summary>
    Private Sub LoadBills(ByVal aNode As TreeNode)
        Try
            Dim rowList As DataRow()
            If AllInfo Then
                rowList = LinkTabel.Select("FParent='" & aNode.Tag & "'", "FType DESC,FOrderID")
            Else
                rowList = LinkTabel.Select("FType=0 And FParent='" & aNode.Tag & "'", "FOrderID")
            End If
            If rowList.Length = 0 Then Exit Sub
            Dim i As Integer
            For i = 0 To rowList.Length - 1
                Dim newNode As New TreeNode()
                ' Any nonzero FType gets the 4-character "(模板)" prefix. btnOk_Click and
                ' tree_DoubleClick recognise templates by testing the first 4 characters of Text.
                If vNes(rowList(i)("FType")) = 0 Then
                    newNode.Text = Nes(rowList(i)("FCaption"))
                Else
                    newNode.Text = "(模板)" & Nes(rowList(i)("FCaption"))
                End If
                newNode.Tag = Nes(rowList(i)("FGuid"))
                If mIsNoteState = True Then
                    newNode.Checked = rowList(i)("FState")
                End If
                ' With a user or role and a loaded _strTable, the tick shows membership in
                ' _strTable and overrides FState. A granted child also ticks its parent aNode.
                If (Me.UserId > -1 Or Me.RoleId > -1) Then
                    If Not _strTable Is Nothing Then
                        If _strTable.Select("NoteID='" & Nes(rowList(i)("FGuid")) & "'").Length > 0 Then
                            newNode.Checked = True
                            aNode.Checked = True
                        Else
                            newNode.Checked = False
                        End If
                    End If
                End If
                aNode.Nodes.Add(newNode)
                LoadBills(newNode)
            Next
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "85003", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Shared accumulator that GetCheckedNode appends to and returns, so it must be cleared before
    ''' each call; btnOk_Click does this, which keeps an earlier click's entries from repeating.
    ''' </summary>
    Private _checkNodeList As New ArrayList
    Private Function GetCheckedNode(ByVal tnc As TreeNodeCollection) As ArrayList
        Dim tn As TreeNode
        For Each tn In tnc
            If tn.Checked = True Then
                ' Example: a ticked node "(模板)A" with Tag "g2" under root "R" gives
                ' "(模板)A,g2,R\(模板)A" under the default path separator.
                _checkNodeList.Add(tn.Text + "," + CType(tn.Tag, String) + "," + tn.FullPath)
            End If
            ' Children are visited whether or not their parent is ticked.
            GetCheckedNode(tn.Nodes)
        Next
        Return _checkNodeList
    End Function

    Private CheckNode As New ArrayList
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            ' Tick changes were already saved in tree_AfterCheck, so OK only closes.
            If mIsNoteState = True Then
                Me.DialogResult = DialogResult.OK
                Exit Sub
            End If
            BoolBridgeMap = False
            Dim aaa As String = ""
            If mIsOutBill = True Or Me.UserId > -1 Or Me.RoleId > -1 Then
                _checkNodeList.Clear()
                NoteList.Clear()
                CheckNode = GetCheckedNode(tree.Nodes)
                Dim i As Integer
                For i = 0 To CheckNode.Count - 1
                    aaa = CheckNode(i).ToString
                    ' Each entry starts with the node text, so this prefix test equals testing
                    ' Text. Out-bill mode keeps only templates; user or role mode keeps every
                    ' ticked entry.
                    If aaa.Length > 4 And aaa.Substring(0, 4) = "(模板)" And mIsOutBill = True Then
                        NoteList.Add(CheckNode(i))
                    ElseIf (Me.UserId > -1 Or Me.RoleId > -1) Then
                        NoteList.Add(CheckNode(i))
                    End If
                Next
                If mIsOutBill = True Then
                    ' Only out-bill mode insists on a selection; user or role mode may close with
                    ' an empty NoteList.
                    If NoteList.Count = 0 Then
                        MessageBox.Show("至少要勾选一个模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If
            Else
                If tree.SelectedNode Is Nothing Then Exit Sub
                aaa = tree.SelectedNode.Text
                ' Text of 4 characters or fewer cannot hold the prefix plus a caption, so it is
                ' refused as well.
                If AllInfo Then
                    '判断选择的是否可用的模板
                    If aaa.Length <= 4 Then
                        MessageBox.Show("请选择模板！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    ElseIf aaa.Substring(0, 4) <> "(模板)" Then
                        MessageBox.Show("请选择模板！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    End If
                End If
                Dim str2 As String = tree.SelectedNode.FullPath
                Dim Guid As String = ""
                Dim child As TreeNode = tree.SelectedNode
                Dim row As DataRow = LinkTabel.Select("FGuid='" & child.Tag & "'")(0)
                NoteGuid = child.Tag
                ' Tags are prepended up to the root. Example: root "a", child "b", selected "c"
                ' gives "a\b\c\", and the trailing backslash is then cut to give "a\b\c".
                While Not child Is Nothing
                    Guid = child.Tag & "\" & Guid
                    child = child.Parent
                End While
                Guid = Guid.Substring(0, Guid.Length - 1)
                ResultGuid = Guid
                ResultName = str2
                ResultNoteName = tree.SelectedNode.Text
            End If
            If mIsFrmRelate Then
                Dim s As New FrmRelateBridgeMap(tree.SelectedNode.Tag)
                ' Mid from character 5 drops the 4-character prefix, e.g. "(模板)Main" becomes
                ' "Main". The relate dialog's result sets only BoolBridgeMap; this form closes
                ' with OK either way.
                s.NoteName = Mid(ResultNoteName, 5, Len(ResultNoteName))
                If s.ShowDialog() = DialogResult.OK Then
                    BoolBridgeMap = True
                End If
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "85004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Doubles single quotes so a value can sit inside a quoted SQL literal, e.g. O'B becomes O''B.
    ''' </summary>
    Private Function SqlValue(ByVal value As Object) As String
        Return Replace(CStr(value), "'", "''")
    End Function

#Region "######### 操纵模板权限 #############"
    ''' <summary>
    ''' Sets every descendant to nodeChecked. In state mode it writes the node's own row and the
    ''' rows whose FParent is that node, or only the user's S_UserNote row when the last branch
    ''' applies. Setting Checked in code raises AfterCheck with an Unknown action, which the handler
    ''' ignores, so there is no loop; errors are only logged.
    ''' </summary>
    Private Sub CheckAllChildNodes(ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        Try
            Dim node As TreeNode
            For Each node In treeNode.Nodes
                node.Checked = nodeChecked
                If mIsNoteState = True Then
                    If mIsManager = True Or mIsManager = 1 Then
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(node.Checked) & "' where  FGuid='" & SqlValue(node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(node.Checked) & "' where  FParent='" & SqlValue(node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    ElseIf CheckUserNote() = False Then
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(node.Checked) & "' where  FGuid='" & SqlValue(node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(node.Checked) & "' where  FParent='" & SqlValue(node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    Else
                        CommonClass.ModCommon.ExecuteQuerys("Update S_UserNote set FState='" & sNes(node.Checked) & "' where  NoteID='" & SqlValue(node.Tag) & "' And UserID=" & mUserID, CommonClass.ModCommon.ConnType.DATA, True)
                    End If
                End If
                If node.Nodes.Count > 0 Then
                    CheckAllChildNodes(node, nodeChecked)
                End If
            Next
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' A parent becomes ticked when any sibling differs from nodeChecked, and otherwise takes
    ''' nodeChecked. Example: siblings A ticked and B unticked, with B just unticked, leaves the
    ''' parent ticked. It recurses with the parent's new state up to the root, saving each parent in
    ''' state mode.
    ''' </summary>
    Private Sub CheckAllFatherNodes(ByVal treeNode As TreeNode, ByVal nodeChecked As Boolean)
        Try
            Dim flag As Boolean = True
            Dim i As TreeNode
            If (Not (treeNode.Parent Is Nothing)) Then
                For Each i In treeNode.Parent.Nodes
                    If i.Checked <> nodeChecked Then
                        flag = False
                        Exit For
                    End If
                Next
                If flag = False Then
                    treeNode.Parent.Checked = True
                Else
                    treeNode.Parent.Checked = nodeChecked
                End If
                If mIsNoteState = True Then
                    If mIsManager = True Or mIsManager = 1 Then
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(treeNode.Parent.Checked) & "' where FGuid='" & SqlValue(treeNode.Parent.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    ElseIf CheckUserNote() = False Then
                        CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(treeNode.Parent.Checked) & "' where FGuid='" & SqlValue(treeNode.Parent.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    Else
                        CommonClass.ModCommon.ExecuteQuerys("Update S_UserNote set FState='" & sNes(treeNode.Parent.Checked) & "' where NoteID='" & SqlValue(treeNode.Parent.Tag) & "' And UserID=" & mUserID, CommonClass.ModCommon.ConnType.DATA, True)
                    End If
                End If
                CheckAllFatherNodes(treeNode.Parent, treeNode.Parent.Checked)
            End If
            i = Nothing
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Expanding or collapsing also selects the node, so OK and double click act on the node last
    ''' expanded or collapsed.
    ''' </summary>
    Private Sub tree_AfterCollapse(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree.AfterCollapse
        tree.SelectedNode = e.Node
    End Sub

    Private Sub tree_AfterExpand(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree.AfterExpand
        tree.SelectedNode = e.Node
    End Sub
#End Region


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Acts like OK only outside out-bill and state modes. In AllInfo mode a non-template node is
    ''' ignored without the message that OK would show.
    ''' </summary>
    Private Sub tree_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tree.DoubleClick
        Try
            If mIsOutBill = True Then Exit Sub
            If IsFNoteState Then Exit Sub
            If tree.SelectedNode Is Nothing Then Exit Sub
            Dim aaa As String = tree.SelectedNode.Text
            If AllInfo Then
                '判断选择的是否可用的模板
                If aaa.Length <= 4 Then
                    Exit Sub
                ElseIf aaa.Substring(0, 4) <> "(模板)" Then
                    Exit Sub
                End If
            End If
            Me.btnOk_Click(sender, e)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "85005", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Holds just the selected node's Tag, not the path kept in ResultGuid.
    ''' </summary>
    Public Property NoteGuid() As String = ""

    ''' <summary>
    ''' Only user ticks are handled, because programmatic changes come with an Unknown action.
    ''' Descendants are updated first, then ancestors, then the node's own row. On Error Resume Next
    ''' lets a failing statement fall through to the next one.
    ''' </summary>
    Private Sub tree_AfterCheck(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tree.AfterCheck
        On Error Resume Next
        If e.Action <> TreeViewAction.Unknown Then
            If e.Node.Nodes.Count > 0 Then
                CheckAllChildNodes(e.Node, e.Node.Checked)
            End If
            CheckAllFatherNodes(e.Node, e.Node.Checked)
            If mIsNoteState = True Then
                If mIsManager = True Or mIsManager = 1 Then
                    CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(e.Node.Checked) & "' where  FGuid='" & SqlValue(e.Node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(e.Node.Checked) & "' where  FParent='" & SqlValue(e.Node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                ElseIf CheckUserNote() = False Then
                    CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(e.Node.Checked) & "' where  FGuid='" & SqlValue(e.Node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                    CommonClass.ModCommon.ExecuteQuerys("Update S_NoteLink set FState='" & sNes(e.Node.Checked) & "' where  FParent='" & SqlValue(e.Node.Tag) & "'", CommonClass.ModCommon.ConnType.DATA, True)
                Else
                    CommonClass.ModCommon.ExecuteQuerys("Update S_UserNote set FState='" & sNes(e.Node.Checked) & "' where  NoteID='" & SqlValue(e.Node.Tag) & "' And UserID=" & mUserID, CommonClass.ModCommon.ConnType.DATA, True)
                End If
            End If
        End If
    End Sub
End Class
