Imports CommonClass
Imports CommonClass.ModCommon
''' <summary>
''' 票据号码查询结果：按 FrmNumberFilter 的条件列出 S_BillManager 中的票据（号码、模板、规则、状态、领用人）。
''' 双击一行以票据管理方式打开 FrmEdit；FrmEdit 关闭时调用 loadInfo(Nothing, 行号) 刷新本列表。
''' </summary>
Public Class FrmSearchBill
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Grid bound to the query result. It is read-only, allows no added or deleted rows, and
    ''' selects one whole row at a time.
    ''' </summary>
    Private WithEvents dgvInfo As New DataGridView
    ''' <summary>
    ''' Filter of the last query. loadInfo keeps it, so a call with Nothing reruns the same
    ''' conditions.
    ''' </summary>
    Private mFilter As FrmNumberFilter

    Public Sub New(ByVal fs As FrmNumberFilter)
        Me.Text = "票据号码查询"
        Me.Icon = GetIcon()
        Me.StartPosition = FormStartPosition.CenterParent
        Me.Size = New Size(820, 480)
        With dgvInfo
            .Dock = DockStyle.Fill
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .ReadOnly = True
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .BackgroundColor = Color.White
        End With
        Me.Controls.Add(dgvInfo)
        mFilter = fs
    End Sub

    Private Sub FrmSearchBill_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The first query selects no row.
        loadInfo(mFilter, -1)
    End Sub

    ''' <summary>
    ''' 按条件重新查询；flt 为 Nothing 时沿用上次的条件，selectID 为要选中的行（-1 不选）。
    ''' </summary>
    Public Sub loadInfo(ByVal flt As FrmNumberFilter, Optional ByVal selectID As Integer = -1)
        Try
            If flt IsNot Nothing Then mFilter = flt
            ' With no filter passed and none stored, the grid stays empty.
            If mFilter Is Nothing Then Exit Sub
            ' Jet's nested iif turns BillState into text: -1 is 未使用, 0 is 已开单, 1 is 已打印, and any
            ' other value is 已作废. The left joins keep bills whose rule or template row is missing,
            ' with empty names. "where 1=1" lets each condition below start with " and".
            Dim sql As String = "select b.InfoID,b.FNoteID,b.FNoteNum as 票据号码,n.FNoteName as 票据名称,r.FBillName as 规则名称," & _
                "iif(b.BillState=-1,'未使用',iif(b.BillState=0,'已开单',iif(b.BillState=1,'已打印','已作废'))) as 票据状态," & _
                "b.FWho as 领用人,b.FWhoNewBill as 制单人,b.FDate as 日期 " & _
                "from (S_BillManager b left join S_BillRule r on b.FRuleID=r.ID) left join S_NoteName n on b.FNoteID=n.FNoteID where 1=1"
            ' Values for the positional ? placeholders. They must be added in the same order as
            ' their conditions.
            Dim values As New List(Of Object)
            ' RuleID 0 means any rule.
            If mFilter.RuleID <> 0 Then
                sql &= " and b.FRuleID=?"
                values.Add(mFilter.RuleID)
            End If
            If mFilter.BillNum <> "" Then
                ' A substring match, so "123" finds "A00123".
                sql &= " and b.FNoteNum like ?"
                values.Add("%" & mFilter.BillNum & "%")
            End If
            ' -2 means any state, because -1 already stands for an unused bill.
            If mFilter.BillState <> -2 Then
                sql &= " and b.BillState=?"
                values.Add(mFilter.BillState)
            End If
            sql &= " order by b.FNoteID,b.FNoteNum"
            Dim dt As DataTable = SelectParams(sql, ConnType.DATA, False, values.ToArray)
            ' A failed query leaves the previous rows in the grid.
            If dt Is Nothing Then Exit Sub
            dgvInfo.DataSource = dt
            ' The two ID columns stay in the table for the double-click handler but are not shown.
            dgvInfo.Columns("InfoID").Visible = False
            dgvInfo.Columns("FNoteID").Visible = False
            ' selectID is a row index in the new result. If the list shrank below it, nothing is
            ' selected.
            If selectID >= 0 AndAlso selectID < dgvInfo.Rows.Count Then
                dgvInfo.CurrentCell = dgvInfo.Rows(selectID).Cells("票据号码")
            End If
            Me.Text = "票据号码查询 - 共 " & dt.Rows.Count & " 张"
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "66001", "票据查询出错。", "")
        End Try
    End Sub

    '双击打开票据（票据管理方式）
    Private Sub dgvInfo_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvInfo.CellDoubleClick
        Try
            ' A header double-click has RowIndex -1.
            If e.RowIndex < 0 Then Exit Sub
            Dim r As DataGridViewRow = dgvInfo.Rows(e.RowIndex)
            Dim sNoteID As String = Nes(r.Cells("FNoteID").Value)
            Dim sPath As String = ReadLinkIni_NotePath(sNoteID)
            If Not System.IO.File.Exists(sPath) Then
                MessageBox.Show(sPath & vbNewLine & "该模板文件已经不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' The template's connection must be open before FrmEdit is built. NoteID is also read
            ' by print code such as PrintSetingVH when it gets no ID.
            If Not OpenConnections(sPath, ConnType.Template) Then Exit Sub
            NoteID = sNoteID
            Dim sState As String = Nes(r.Cells("票据状态").Value)
            ' 未使用 is passed as empty text. Other states are passed as their shown caption.
            If sState = "未使用" Then sState = ""
            ' The row index passed here is the one later used to reselect this bill.
            Dim frm As New FrmEdit(CInt(vNes(r.Cells("InfoID").Value)), sNoteID, True, Nes(r.Cells("票据名称").Value), Nes(r.Cells("票据号码").Value), Nothing, e.RowIndex, "", sState)
            frm.getFrmSearch = Me
            frm.FBorderStyle = True
            frm.plShowManager.Visible = True
            frm.FilePath = sPath
            frm.ShowDialog()
            ' ShowDialog does not dispose the form when it closes, so it is disposed here.
            frm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "66002", "打开票据出错。", "")
        End Try
    End Sub
End Class
