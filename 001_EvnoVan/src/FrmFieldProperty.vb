' Lets the user choose, for the parent demand form, which fields are shown, how each is sorted and
' how wide it is, with the settings kept per bill in S_DisPlay. On load, loadInfo builds a list of
' five fixed fields plus the bill's template fields from S_PartProperty and binds it to dgvInfo.
' LoadIsSelect then resets every row to defaults and overlays the saved settings. btnOk writes
' each row back as an UPDATE, runs them as one batch and asks the parent to reload its column
' layout. The display checkbox is the inverse of the stored IsDisPlay flag, both when loading and
' when saving.
Imports CommonClass.ModCommon
Public Class FrmFieldProperty
    Private _frm As frmDemand
    Private dt As DataTable
    Private ds As DataSet
    ''' <summary>
    ''' The table bound to dgvInfo; its hidden Name column holds the key matched against
    ''' S_DisPlay.ColumnName.
    ''' </summary>
    Private dgt As New DataTable         '显示列表
    ''' <summary>
    ''' Backing field of BillID; when it is empty, loadInfo falls back to NoteID.
    ''' </summary>
    Private FNoteID As String = ""       '所选择的ID
    Public Sub New(ByVal mfrm As frmDemand)
        MyBase.New()
        InitializeComponent()
        On Error Resume Next
        ' The parent is needed by loadInfo and btnOk, and both exit early when it is Nothing.
        Me._frm = mfrm
    End Sub

    Private Sub FrmFieldProperty_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '1加载字段显示信息
            Me.loadInfo()
            Me.dgvInfo.Columns(2).ReadOnly = True
            Me.dgvInfo.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
            Me.dgvInfo.Columns(3).SortMode = DataGridViewColumnSortMode.NotSortable
            '2加载已选择需要显示的字段
            Me.LoadIsSelect()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59001")
        End Try
    End Sub
    ''' <summary>
    ''' 加载已选择需要显示的字段
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadIsSelect()
        Try
            ' Defaults are applied first, so fields with no row in S_DisPlay show as displayed,
            ' unsorted and 100 wide.
            Me.SetInit()
            Dim sql As String = ""
            Dim dsTbs As DataTable = Nothing
            sql = "Select * from S_DisPlay where NoteID='" & Replace(Me.BillID, "'", "''") & "'"
            dsTbs = SelectRecord(sql).Tables(0)
            If IsNothing(dsTbs) = True Then Exit Sub
            For i As Integer = 0 To dsTbs.Rows.Count - 1
                For j As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                    ' Rows are paired by the hidden Name column; if S_DisPlay holds two rows for
                    ' the same ColumnName, the later one wins.
                    If Nes(dsTbs.Rows(i)("ColumnName")) = Nes(Me.dgvInfo.Rows(j).Cells("Name").Value) Then
                        ' The stored flag is inverted: a saved IsDisPlay that bNes reads as False
                        ' ticks the checkbox, matching the Not applied when btnOk saves.
                        Me.dgvInfo.Rows(j).Cells(0).Value = Not (bNes(dsTbs.Rows(i)("IsDisPlay")))

                        ' Only the exact values "asc" and "desc" map to the sort labels; any other
                        ' value leaves the blank set by SetInit.
                        If Nes(dsTbs.Rows(i)("OrderColumn")) = "asc" Then
                            Me.dgvInfo.Rows(j).Cells(1).Value = "升序"
                        ElseIf Nes(dsTbs.Rows(i)("OrderColumn")) = "desc" Then
                            Me.dgvInfo.Rows(j).Cells(1).Value = "降序"
                        End If
                        Me.dgvInfo.Rows(j).Cells("宽度").Value = vNes(dsTbs.Rows(i)("ColumnWidth"))
                    End If
                Next
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 加载列表字段
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub loadInfo()
        Try
            If Me._frm Is Nothing Then Exit Sub
            '加载动态的字段
            Dim sql As String = ""
            ' With no BillID, the template connection and query use NoteID instead; the connection
            ' must open before SelectRecord runs on ConnType.Template.
            If Me.BillID = "" Then
                If OpenConnections(ReadLinkIni_NotePath(NoteID), ConnType.Template) = False Then Exit Sub
                dt = SelectRecord("Select FName From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(NoteID, "'", "''") & "'", ConnType.Template).Tables(0)
            Else
                If OpenConnections(ReadLinkIni_NotePath(Me.BillID), ConnType.Template) = False Then Exit Sub
                dt = SelectRecord("Select FName From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(Me.BillID, "'", "''") & "'", ConnType.Template).Tables(0)
            End If
            ' The columns are added before the Nothing check, so a failed query leaves dgt with
            ' its columns but the grid unbound.
            dgt.Columns.Add("字段名称")
            dgt.Columns.Add("宽度")
            dgt.Columns.Add("Name")
            If dt Is Nothing Then Exit Sub

            '1加载制单人
            Dim dr As DataRow
            ' The five fixed rows are added before the template fields, so the grid always lists
            ' them first and in this order; for them the display name and key differ, while
            ' template fields use FName for both.
            dr = dgt.NewRow
            dr.BeginEdit()
            dr.Item("字段名称") = "制单人"
            dr.Item("Name") = "FWhoNewBill"
            dr.EndEdit()
            dgt.Rows.Add(dr)
            dr = dgt.NewRow
            dr.BeginEdit()
            dr.Item("字段名称") = "领用人"
            dr.Item("Name") = "FWho"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            '2加载票据号码
            dr = dgt.NewRow
            dr.BeginEdit()
            dr.Item("字段名称") = "票据号码"
            dr.Item("Name") = "FNoteNum"
            dr.EndEdit()
            dgt.Rows.Add(dr)

            '3加载票据状态
            dr = dgt.NewRow
            dr.BeginEdit()
            dr.Item("字段名称") = "票据状态"
            dr.Item("Name") = "BillState"
            dr.EndEdit()
            dgt.Rows.Add(dr)
            '4加载开单日期
            dr = dgt.NewRow
            dr.BeginEdit()
            dr.Item("字段名称") = "开单日期"
            dr.Item("Name") = "Dates"
            dr.EndEdit()
            dgt.Rows.Add(dr)
            For i As Integer = 0 To dt.Rows.Count - 1
                dr = dgt.NewRow
                dr.BeginEdit()
                dr.Item("字段名称") = Nes(dt.Rows(i)("FName"))
                dr.Item("Name") = Nes(dt.Rows(i)("FName"))
                dr.EndEdit()
                dgt.Rows.Add(dr)
            Next
            dgvInfo.DataSource = dgt
            dgvInfo.Columns(2).Width = 120
            dgvInfo.Columns(3).Width = 60
            ' Name stays in the bound table as the key used by LoadIsSelect and btnOk, but the
            ' user does not see it.
            dgvInfo.Columns("Name").Visible = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59002")
        End Try
    End Sub
    ''' <summary>
    ''' 设置初始值
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SetInit()
        Try
            ' Resets every row to displayed, no sort and width 100.
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                Me.dgvInfo.Rows(i).Cells(0).Value = True
                Me.dgvInfo.Rows(i).Cells(1).Value = ""
                Me.dgvInfo.Rows(i).Cells("宽度").Value = 100

            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 所要打开票据的ID
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property BillID() As String
        Get
            Return FNoteID
        End Get
        Set(ByVal value As String)
            FNoteID = value
        End Set
    End Property

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim sort As String = ""
            Dim sql As String = ""
            Dim sColl As New Collection
            If Me._frm Is Nothing Then Exit Sub
            Dim dt As New DataTable
            ' Builds one UPDATE per grid row. For example, a ticked row labelled 降序 with width 80
            ' yields IsDisPlay=iNes(False), ColumnWidth='80' and OrderColumn='desc'.
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                sort = ""
                If Me.dgvInfo.Rows(i).Cells(1).Value = "升序" Then
                    sort = "asc"
                ElseIf Me.dgvInfo.Rows(i).Cells(1).Value = "降序" Then
                    sort = "desc"
                End If
                ' Only rows that already exist in S_DisPlay for this bill are changed, since no
                ' INSERT is issued; quotes in the bill ID and column name are doubled to keep the
                ' literals intact.
                sql = "Update S_DisPlay Set IsDisPlay=" & iNes(Not Me.dgvInfo.Rows(i).Cells(0).Value) _
                      & ",ColumnWidth='" & vNes(Me.dgvInfo.Rows(i).Cells("宽度").Value) & "',OrderColumn='" & sort & "' where NoteID='" & Replace(Me.BillID, "'", "''") & "' And ColumnName='" & Replace(Nes(Me.dgvInfo.Rows(i).Cells("Name").Value), "'", "''") & "'"
                sColl.Add(sql)
            Next
            ' All statements are sent together. Only a positive result refreshes the parent's
            ' columns, logs success and closes the dialog with OK; otherwise the dialog stays
            ' open.
            If ExecuteNonQuerys(sColl, oOlecon) > 0 Then
                Me._frm.LoadColumnLoc()
                Save_Logs(LogMsgType.FiledProperty, eStatusType.Success)
                Me.DialogResult = DialogResult.OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "59003")
            Save_Logs(LogMsgType.FiledProperty, eStatusType.Failure)
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a modally shown form without saving anything.
        Me.DialogResult = DialogResult.Cancel
    End Sub
End Class
