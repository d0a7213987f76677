Imports CommonClass
Imports CommonClass.ModCommon
''' <summary>
''' Auxiliary data: the tree lists the customers (S_Payee), the suppliers (S_BillDrawer) and the
''' named custom classes of S_LevelClass; dgvInfo shows the rows of the selected table. The add and
''' edit dialogs (FrmNewPayee, FrmNewBillDrawer, FrmNewData) read the selected row from dgvInfo and
''' call LoadSubItemsInfo back; FrmBasicDefType calls LoadAllInfo when it closes.
''' </summary>
Public Class FrmBasicDef
    ''' <summary>
    ''' Table whose rows dgvInfo shows.
    ''' </summary>
    Private mTable As String = ""
    ''' <summary>
    ''' The table bound to dgvInfo, handed to FrmBaseFilter; it is Nothing until a load succeeds.
    ''' </summary>
    Private mDt As DataTable

    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub

    ''' <summary>
    ''' The table named here has its node selected when the form loads.
    ''' </summary>
    Public Sub New(ByVal _table As String)
        Me.New()
        mTable = _table
    End Sub

    Private Sub FrmBasicDef_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call LoadAllInfo()
    End Sub

    Public Sub LoadAllInfo()
        Try
            tvType.Nodes.Clear()
            Dim root As New TreeNode("辅助资料")
            ' The root's empty Tag makes tvType_AfterSelect ignore it.
            root.Tag = ""
            tvType.Nodes.Add(root)
            root.Nodes.Add(New TreeNode("客户") With {.Tag = "S_Payee"})
            root.Nodes.Add(New TreeNode("供应商") With {.Tag = "S_BillDrawer"})
            ' Only classes with a non-empty ClassName and IsDef = 1 are listed, in ClassID order;
            ' iif and isnull are the database's own SQL functions.
            Dim ds As DataSet = SelectRecord("select ClassName,TableName from S_LevelClass Where iif(isnull(ClassName),'',ClassName)<>'' And IsDef=1 Order By ClassID")
            If ds IsNot Nothing Then
                For Each r As DataRow In ds.Tables(0).Rows
                    root.Nodes.Add(New TreeNode(Fun.Nes(r("ClassName"))) With {.Tag = Fun.Nes(r("TableName"))})
                Next
            End If
            tvType.ExpandAll()
            ' The table shown before the reload stays selected when it is still listed.
            Dim sel As TreeNode = root.Nodes(0)
            For Each n As TreeNode In root.Nodes
                If CStr(n.Tag) = mTable Then sel = n
            Next
            tvType.SelectedNode = sel
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "112001")
        End Try
    End Sub

    Private Sub tvType_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles tvType.AfterSelect
        If CStr(e.Node.Tag) = "" Then Exit Sub
        LoadSubItemsInfo(CStr(e.Node.Tag))
    End Sub

    Private ReadOnly Property IsFixed() As Boolean
        Get
            ' Customers and suppliers share one fixed column layout; every other table builds its
            ' columns from S_BaseFiled.
            Return mTable = "S_Payee" Or mTable = "S_BillDrawer"
        End Get
    End Property

    ''' <summary>
    ''' Column 0 is the hidden ID. Customers and suppliers show their eleven fields in the order the
    ''' edit dialogs read them (cells 1 to 11); a custom class shows its named fields, headed by
    ''' their FieldShowName, in FieldID order.
    ''' </summary>
    Public Sub LoadSubItemsInfo(ByVal _table As String)
        Try
            mTable = _table
            Dim sSql As String
            If IsFixed Then
                sSql = "Select ID,FNumber as 代码,UserName as 名称,UserAccount as 账号,UserBank as 开户银行,LinkMan as 联系人,FTel as 电话,Province as 省,City as 市,District as 区,UserAddress as 地址,FDec as 备注 From " & _table
            Else
                ' Only fields with a non-empty FieldShowName are shown; if this query fails the
                ' grid keeps its old contents.
                Dim fds As DataSet = SelectRecord("Select FieldName,FieldShowName from S_BaseFiled where ClassID=" & Fun.getLevelClassID(_table) & " And iif(isnull(FieldShowName),'',FieldShowName)<>'' Order By FieldID")
                If fds Is Nothing Then Exit Sub
                sSql = "Select ID"
                For Each r As DataRow In fds.Tables(0).Rows
                    ' The show name is bracketed so it can be used as a column header even when it
                    ' has spaces or symbols.
                    sSql &= "," & Fun.Nes(r("FieldName")) & " as [" & Fun.Nes(r("FieldShowName")) & "]"
                Next
                sSql &= " From " & _table
            End If
            Dim ds As DataSet = SelectRecord(sSql)
            If ds Is Nothing Then Exit Sub
            mDt = ds.Tables(0)
            dgvInfo.DataSource = mDt
            ' The ID column is hidden but still read by SelectedID and the delete.
            dgvInfo.Columns(0).Visible = False
            ' The title takes the tree's selected node, which is set both by a tree click and when
            ' a dialog calls back.
            Me.Text = "辅助资料 - " & tvType.SelectedNode.Text
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "112002")
        End Try
    End Sub

    ''' <summary>
    ''' ID of the first selected row, or 0 when none is selected.
    ''' </summary>
    Private Function SelectedID() As Integer
        For Each r As DataGridViewRow In dgvInfo.Rows
            If r.Selected Then Return CInt(r.Cells(0).Value)
        Next
        Return 0
    End Function

    Private Sub EditItem(ByVal _id As Integer)
        Try
            If mTable = "" Then Exit Sub
            Dim frm As Form
            Select Case mTable
                Case "S_Payee"
                    ' An ID of 0 opens the dialog in add mode; each dialog gets this form so it
                    ' can call LoadSubItemsInfo afterwards.
                    Dim f As New FrmNewPayee(IIf(_id = 0, "add", "update"), _id)
                    f.frmNpayee = Me
                    frm = f
                Case "S_BillDrawer"
                    Dim f As New FrmNewBillDrawer(IIf(_id = 0, "add", "update"), _id)
                    f._frmDrawer = Me
                    frm = f
                Case Else
                    Dim f As New FrmNewData(Fun.getLevelClassID(mTable), _id)
                    f.FFrmBaseItem = Me
                    f.mTName = mTable
                    frm = f
            End Select
            frm.ShowDialog()
            frm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "112003")
        End Try
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        EditItem(0)
    End Sub

    ''' <summary>
    ''' Double-clicking a cell edits the selected row; nothing happens when no row is selected.
    ''' </summary>
    Private Sub tsUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUpdate.Click, dgvInfo.CellDoubleClick
        Dim id As Integer = SelectedID()
        If id <> 0 Then EditItem(id)
    End Sub

    Private Sub tsDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelete.Click
        Try
            ' Nothing is asked or deleted unless a table is shown and at least one row is
            ' selected.
            If mTable = "" Or SelectedID() = 0 Then Exit Sub
            If MessageBox.Show("确定要删除所选记录吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) <> Windows.Forms.DialogResult.OK Then Exit Sub
            ' Each selected row is deleted by its ID on its own, and each customer deletion writes
            ' its own log entry.
            For Each r As DataGridViewRow In dgvInfo.SelectedRows
                ExecuteParams("Delete from " & mTable & " where ID=?", ConnType.DATA, Nothing, CInt(r.Cells(0).Value))
                If mTable = "S_Payee" Then Fun.Save_Logs(Fun.LogMsgType.BaseDelPayee, Fun.eStatusType.Success)
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "112004", "删除记录失败。")
            If mTable = "S_Payee" Then Fun.Save_Logs(Fun.LogMsgType.BaseDelPayee, Fun.eStatusType.Failure)
        End Try
        ' The list is reloaded after the delete, whether or not it succeeded.
        LoadSubItemsInfo(mTable)
    End Sub

    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        If mDt Is Nothing Then Exit Sub
        Dim frm As New FrmBaseFilter(Fun.getLevelClassID(mTable), dgvInfo, mDt)
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub tsOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsOutput.Click
        Try
            If dgvInfo.DataSource Is Nothing Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The export takes whatever dgvInfo is bound to.
            Dim excl As New DataSet_Excel(dgvInfo.DataSource, "")
            excl.Save()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "112005", "引出Excel失败。")
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub tsType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsType.Click
        Dim frm As New FrmBasicDefType
        frm.FFrmBItem = Me
        frm.ShowDialog()
        frm.Dispose()
    End Sub

    Private Sub tsExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsExit.Click
        Me.Close()
    End Sub
End Class
