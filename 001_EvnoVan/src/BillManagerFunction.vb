' Handles the link labels of the bill-rule panel: each click checks the user's rights and, where
' needed, that the main UI rule grid is not empty, then opens a modal dialog and disposes it
' afterwards. Deleting runs one delete statement per selected grid row, then refreshes the grid
' and the rule count through the main UI. The bill demand link keeps one display form across
' clicks and rebuilds its filter dialog whenever that form is hidden. Every handler logs
' exceptions and shows a message tagged with its own error code.
Imports CommonClass.ModCommon
Public Class BillManagerFunction
    ''' <summary>
    ''' Grid row index passed to loadInfo after a delete attempt. It keeps its value between clicks,
    ''' so a confirmed delete reuses whatever an earlier cancelled click stored.
    ''' </summary>
    Private selectChoose As Integer
    ''' <summary>
    ''' Display form shared across bill demand clicks. It is created on the first click and reused
    ''' after that.
    ''' </summary>
    Private _frmShowBill As FrmShowBillDemand  ''创建帧
    '新建票据规则
    Private Sub lklNew_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklNew.LinkClicked
        Dim frmNewRule As FrmNewBillRule
        Try
            '权限验证
            If Not (Fun.Managers() = True OrElse Fun.cNewRule() = True) Then MsgInfo() : Exit Sub
            frmNewRule = New FrmNewBillRule
            frmNewRule.ShowDialog()
            ' Dispose is called after ShowDialog returns because a form shown modally is not
            ' released when it closes.
            frmNewRule.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61002", "", "")
        End Try
    End Sub

    Public Sub New()
        ' 此调用是设计器所必需的。
        InitializeComponent()
    End Sub

    '修改
    Private Sub lklUpdate_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklUpdate.LinkClicked
        Dim frmUpdate As FrmUpdateManager
        Try
            If Fun.MainUI Is Nothing Then Exit Sub
            '权限验证
            If Not (Fun.Managers() = True OrElse Fun.cUpdateRule() = True) Then MsgInfo() : Exit Sub

            ' Update, delete, purchase and search all stop here when the main UI rule grid has no
            ' rows.
            If Fun.MainUI.NoteManager.dgvManager.Rows.Count = 0 Then '修改刚判断票据规则的数量，没有任何单据的时候。
                MessageBox.Show("没有票据规则，无法修改。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            End If

            frmUpdate = New FrmUpdateManager
            frmUpdate.ShowDialog()
            frmUpdate.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61003", "", "")
        End Try
    End Sub

    '删除
    Private Sub lklDel_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklDel.LinkClicked
        Try
            If Fun.MainUI Is Nothing Then Exit Sub
            ''   ''权限验证
            If Not (Fun.Managers() = True OrElse Fun.cDeleteRule() = True) Then MsgInfo() : Exit Sub
            If Fun.MainUI.NoteManager.dgvManager.Rows.Count = 0 Then                                                    '修改刚判断票据规则的数量，没有任何单据的时候。
                MessageBox.Show("没有票据规则，无法删除。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : selectChoose = -1 : Exit Sub
            End If

            If MessageBox.Show("确定要删除此票据规则吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' The first cell of each selected row is used as the rule ID. The loop stops at
                ' the first delete that returns False, so later selected rows are left as they
                ' are.
                For ints As Integer = 0 To Fun.MainUI.NoteManager.dgvManager.Rows.Count - 1
                    If Fun.MainUI.NoteManager.dgvManager.Rows(ints).Selected = True Then
                        If ExecuteQuerys("delete from S_BillRule where ID=" & Fun.MainUI.NoteManager.dgvManager.Rows(ints).Cells(0).Value, ConnType.DATA, True) = False Then Exit For
                    End If
                Next
            Else
                ' On cancel, selectChoose ends as the index of the last selected row; with rows 1
                ' and 3 selected it becomes 3.
                For ints As Integer = 0 To Fun.MainUI.NoteManager.dgvManager.Rows.Count - 1
                    If Fun.MainUI.NoteManager.dgvManager.Rows(ints).Selected = True Then
                        selectChoose = ints
                    End If
                Next
            End If
            ' Both the confirmed and the cancelled paths reload the rule grid at selectChoose and
            ' refresh the rule count.
            Fun.MainUI.NoteManager.loadInfo(selectChoose, Nothing)
            Fun.MainUI.billManagerCount()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61001", "删除票据规则出错。", "")
        End Try
    End Sub

    '过滤
    Private Sub lklFilter_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklFilter.LinkClicked
        Dim frmFilter As FrmBillFilter
        Try
            If Not (Fun.Managers() = True OrElse Fun.cFilterRule() = True) Then MsgInfo() : Exit Sub
            frmFilter = New FrmBillFilter
            frmFilter.ShowDialog()
            frmFilter.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61004", "", "")
        End Try
    End Sub

    Private Sub lklNewBill_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklNewBill.LinkClicked
        Dim newBillFrm As FrmBuyBill
        Try
            If Fun.MainUI Is Nothing Then Exit Sub

            If Not (Fun.Managers() = True OrElse Fun.cNewBill() = True) Then MsgInfo() : Exit Sub

            If Fun.MainUI.NoteManager.dgvManager.Rows.Count = 0 Then
                MessageBox.Show("没有票据规则，无法购置。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            End If

            newBillFrm = New FrmBuyBill(Nothing)
            newBillFrm.ShowDialog()
            newBillFrm.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61005", "", "")
        End Try
    End Sub

    Private Sub lklBillSearch_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklBillSearch.LinkClicked
        Dim fltBill As FrmNumberFilter
        Dim frmSearchBill As FrmSearchBill
        Try
            If Fun.MainUI Is Nothing Then Exit Sub
            If Fun.MainUI.NoteManager.dgvManager.Rows.Count = 0 Then
                MessageBox.Show("没有票据规则，无法查询。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            End If
            fltBill = New FrmNumberFilter
            ' The search form opens only when the number filter returns OK, and it takes that
            ' filter dialog as its argument. The filter is disposed either way.
            If fltBill.ShowDialog = Windows.Forms.DialogResult.OK Then
                frmSearchBill = New FrmSearchBill(fltBill)
                frmSearchBill.ShowDialog()
                frmSearchBill.Dispose()
            End If
            fltBill.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "61006", "", "")
        End Try
    End Sub

    Private Sub lkBillDemand_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lkBillDemand.LinkClicked
        Dim frmSelectBill As FrmBillDemand
        Dim ints As Integer
        Try
            'BEGIN
            '进行票据联查
            frmSelectBill = Nothing
            '帧为空则new
            If _frmShowBill Is Nothing Then
                frmSelectBill = New FrmBillDemand()
                _frmShowBill = New FrmShowBillDemand(frmSelectBill)
            End If
            '帧不可见则重建筛选窗体
            If _frmShowBill.Visible = False Then
                _frmShowBill.BillFltTemp.Dispose()
                _frmShowBill.BillFltTemp = Nothing
                frmSelectBill = New FrmBillDemand()
                _frmShowBill.BillFltTemp = frmSelectBill
            End If

            ' If the display form is already showing, it is only brought to the front and no new
            ' query runs.
            If _frmShowBill.Visible = True Then
                _frmShowBill.Activate()
                Exit Sub
            Else
                ' Cancelling the filter dialog leaves the display form unchanged.
                If _frmShowBill.BillFltTemp.ShowDialog <> Windows.Forms.DialogResult.OK Then
                    Exit Sub
                End If
                If frmSelectBill Is Nothing Then Exit Sub
            End If
            If Fun._Main Is Nothing Then Exit Sub

            'END
            frmSelectBill.FShowBillDemand = _frmShowBill
            With _frmShowBill
                If Not .IsDisposed Then
                    Cursor = Cursors.WaitCursor
                    '装载
                    .dgvInfo.DataSource = Nothing
                    .DataInfo = frmSelectBill.dgvInfo
                    .Billdt = .loadData(.DataInfo)
                    .SoluctionName = frmSelectBill.cbChooseSolution.Text
                    ' CInt throws if the solution combo's selected value cannot be converted; the
                    ' catch below then restores the cursor.
                    .SoluctionID = CInt(frmSelectBill.cbChooseSolution.SelectedValue)
                    .loadInfo(True)
                    '加载统计
                    .loadCount()
                    .SoluctionBillName = ""
                    ' Joins cell 0 of the filter grid rows from index 1 onward, each followed by
                    ' "+". For example, rows X, Y, Z give "Y+Z+".
                    For ints = 1 To frmSelectBill.dgvInfo.Rows.Count - 1
                        .SoluctionBillName += frmSelectBill.dgvInfo.Rows(ints).Cells(0).Value & "+"
                    Next
                    Cursor = Cursors.Default
                End If
                ' The display form is shown as an MDI child of the main form, not modally.
                .MdiParent = Fun._Main
                .Show()
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Resets the cursor so that a failure during loading does not leave the wait cursor
            ' showing.
            Cursor = Cursors.Default
            MsgShow(ex, "61007", "", "")
        End Try
    End Sub
End Class
