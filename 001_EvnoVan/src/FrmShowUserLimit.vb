' Shows, as a grid of check boxes, which operations the current user may perform. On load,
' per-item Boolean checks tick the note, rule and bill boxes. The set helpers then tick each group
' box only when all of its items are ticked, and AllSet ticks the overall box from those group
' boxes. A second block reads the user's row from S_CNCashierManager to tick the cashier boxes,
' and the close button only closes the form.
Imports CommonClass

Public Class FrmShowUserLimit
    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' The group helpers must run after the item boxes are ticked and before AllSet, because each
    ''' one reads boxes set by the step before it. For example, if the filter rule box stays
    ''' unticked, setRule leaves cbRule clear, so AllSet leaves cbChooseAll clear as well.
    ''' </summary>
    Private Sub FrmShowUserLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.gbAll.Visible = True
        Me.btnClose.Location = New Point(338, 352)
        Me.Size = New Size(429, 414)

        If cNewNote() = True Then Me.cbNewNote.Checked = True
        If cUpdateNote() = True Then Me.cbUpdateNote.Checked = True
        If cDeleteNote() = True Then Me.cbDeleteNote.Checked = True
        If cNewRule() = True Then Me.cbNewRule.Checked = True
        If cUpdateRule() = True Then Me.cbUpdateRule.Checked = True
        If cDeleteRule() = True Then Me.cbDeleteRule.Checked = True
        If cFilterRule() = True Then Me.cbFilterRule.Checked = True
        If cNewBill() = True Then Me.cbBuyBill.Checked = True
        If cCanPrint() = True Then Me.cbPrint.Checked = True
        If cCancelBill() = True Then Me.cbCancelBill.Checked = True
        If cUpdateBill() = True Then Me.cbBillUpdate.Checked = True
        If uDeleteBill() = True Then Me.cbDeleteBill.Checked = True
        If cShowOwnBill() = True Then Me.cbShowOwnBill.Checked = True
        If cNewBillData() = True Then Me.cbBillNew.Checked = True
        Call setNote()
        Call setRule()
        Call setBill()
        Call AllSet()

        ' Only the first matching row is read, and if no row matches, the cashier boxes keep the
        ' state they already had. Each box is ticked when bNes returns False for its column. Any
        ' failure is written to the error log and shown with code CN00120, and boxes ticked
        ' earlier stay ticked.
        Try
            Dim sSql As String = ""
            Dim ds As DataTable = Nothing
            sSql = "Select * from S_CNCashierManager where FAcctID=" & mUserID & ""
            ds = SelectRecord(sSql).Tables(0)
            If ds Is Nothing Then
                Exit Sub
            End If
            If ds.Rows.Count > 0 Then
                Me.cbAccountNotReach.Checked = Not bNes(ds.Rows(0).Item("FAccountNotReach"))
                Me.cbBalanceReport.Checked = Not bNes(ds.Rows(0).Item("FBalanceReport"))
                Me.cbBankStatement.Checked = Not bNes(ds.Rows(0).Item("FBankStatement"))
                Me.cbCash.Checked = Not bNes(ds.Rows(0).Item("FCash"))
                Me.cbCashReport.Checked = Not bNes(ds.Rows(0).Item("FCashReport"))
                Me.cbClose.Checked = Not bNes(ds.Rows(0).Item("FMonthClose"))
                Me.cbDayNoteAdd.Checked = Not bNes(ds.Rows(0).Item("FDayNoteAdd"))
                Me.cbDayNoteCheck.Checked = Not bNes(ds.Rows(0).Item("FDayNoteCheck"))
                Me.cbDayNoteDel.Checked = Not bNes(ds.Rows(0).Item("FDayNoteDel"))
                Me.cbDayNoteEdit.Checked = Not bNes(ds.Rows(0).Item("FDayNoteEdit"))
                Me.cbDayNoteReport.Checked = Not bNes(ds.Rows(0).Item("FDayNoteReport"))
                Me.cbCNPrint.Checked = Not bNes(ds.Rows(0).Item("FPrint"))
                Me.cbUnclose.Checked = Not bNes(ds.Rows(0).Item("FUnMonthClose"))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try

    End Sub
    ''' <summary>
    ''' Needs the group boxes to be settled first. cbShowOwnBill is counted here directly because no
    ''' group covers it.
    ''' </summary>
    Private Sub AllSet()
        If Me.cbNoteSet.Checked = True And Me.cbRule.Checked = True And Me.cbBill.Checked = True And Me.cbShowOwnBill.Checked = True Then
            Me.cbChooseAll.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Like the other set helpers, this only ticks its group box and never clears it.
    ''' </summary>
    Private Sub setNote()
        If Me.cbNewNote.Checked = True And Me.cbDeleteNote.Checked = True And Me.cbUpdateNote.Checked = True Then
            Me.cbNoteSet.Checked = True
        End If
    End Sub
    Private Sub setRule()
        If Me.cbNewRule.Checked = True And Me.cbUpdateRule.Checked = True And Me.cbDeleteRule.Checked = True And Me.cbFilterRule.Checked = True Then
            Me.cbRule.Checked = True
        End If
    End Sub
    Private Sub setBill()
        If Me.cbBuyBill.Checked = True And Me.cbBillUpdate.Checked = True And Me.cbDeleteBill.Checked = True And _
           Me.cbCancelBill.Checked = True And Me.cbPrint.Checked = True And Me.cbBillNew.Checked = True Then
            Me.cbBill.Checked = True
        End If
    End Sub

    Public Sub New()
        InitializeComponent()

        ' 此调用是 Windows 窗体设计器所必需的。
        Me.Icon = GetIcon()
        ' 在 InitializeComponent() 调用之后添加任何初始化。

    End Sub
End Class
