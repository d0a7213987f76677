' A dialog for editing one account's cashier permission flags in S_CNCashierManager. On load it
' reads the row for mFAcctID into the checkboxes, and on OK it deletes that row and inserts a new
' one built from the checkbox states. Both the load query and the save queries use mFAcctID, so
' the caller must set it before the form loads. cbALL sets or clears every box in gbAll.
Imports CommonClass

Public Class FrmCNManager
    ''' <summary>
    ''' Account key used by the load, delete and insert queries. It defaults to 0, so it must be
    ''' assigned before the form is shown.
    ''' </summary>
    Dim _mFAcctID As Integer = 0
    Public Property mFAcctID() As Integer
        Get
            Return _mFAcctID
        End Get
        Set(ByVal Value As Integer)
            _mFAcctID = Value
        End Set
    End Property

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    '窗体加载事件
    Private Sub FrmCNManager_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As DataTable
            Dim strSQL As String = ""
            dt = Nothing
            ' Only the first returned row is read. If no row exists, every checkbox keeps its
            ' designer state.
            strSQL = "Select * from S_CNCashierManager where FAcctID=" & mFAcctID & ""
            dt = SelectRecord(strSQL, ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            If dt.Rows.Count > 0 Then
                ' Each box shows the negation of bNes applied to the stored integer. btnOK_Click
                ' writes back the counterpart, iNes of the negated box state, to the same column.
                cbAccountNotReach.Checked = Not bNes(CInt(dt.Rows(0).Item("FAccountNotReach")))
                cbBalanceReport.Checked = Not bNes(CInt(dt.Rows(0).Item("FBalanceReport")))
                cbBankStatement.Checked = Not bNes(CInt(dt.Rows(0).Item("FBankStatement")))
                cbCash.Checked = Not bNes(CInt(dt.Rows(0).Item("FCash")))
                cbCashReport.Checked = Not bNes(CInt(dt.Rows(0).Item("FCashReport")))
                cbClose.Checked = Not bNes(CInt(dt.Rows(0).Item("FMonthClose")))
                cbDayNoteAdd.Checked = Not bNes(CInt(dt.Rows(0).Item("FDayNoteAdd")))
                cbDayNoteCheck.Checked = Not bNes(CInt(dt.Rows(0).Item("FDayNoteCheck")))
                cbDayNoteDel.Checked = Not bNes(CInt(dt.Rows(0).Item("FDayNoteDel")))
                cbDayNoteEdit.Checked = Not bNes(CInt(dt.Rows(0).Item("FDayNoteEdit")))
                cbDayNoteReport.Checked = Not bNes(CInt(dt.Rows(0).Item("FDayNoteReport")))
                cbPrint.Checked = Not bNes(CInt(dt.Rows(0).Item("FPrint")))
                cbUnclose.Checked = Not bNes(CInt(dt.Rows(0).Item("FUnMonthClose")))
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    '按钮的onclick-[确定]
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strSQL As String = ""
            ' Saving replaces the row instead of updating it. The insert of all thirteen flags
            ' runs only when the delete reports success.
            strSQL = "Delete from S_CNCashierManager where FAcctID=" & mFAcctID & ""
            If ExecuteQuerys(strSQL, ConnType.DATA, True) = True Then
                strSQL = "Insert into S_CNCashierManager(FAcctID,FDayNoteAdd,FDayNoteEdit,FDayNoteDel,FDayNoteCheck,FPrint,FCash,FBankStatement,FMonthClose,FUnMonthClose,FCashReport,FDayNoteReport,FAccountNotReach,FBalanceReport) values (" & mFAcctID & "," & iNes(Not cbDayNoteAdd.Checked) & "," & iNes(Not cbDayNoteEdit.Checked) & "," & iNes(Not cbDayNoteDel.Checked) & "," & iNes(Not cbDayNoteCheck.Checked) & "," & iNes(Not cbPrint.Checked) & "," & iNes(Not cbCash.Checked) & "," & iNes(Not cbBankStatement.Checked) & "," & iNes(Not cbClose.Checked) & "," & iNes(Not cbUnclose.Checked) & "," & iNes(Not cbCashReport.Checked) & "," & iNes(Not cbDayNoteReport.Checked) & "," & iNes(Not cbAccountNotReach.Checked) & "," & iNes(Not cbBalanceReport.Checked) & ")"
                If ExecuteQuerys(strSQL, ConnType.DATA, True) = True Then
                    ' Setting DialogResult closes the modal form and tells the caller it
                    ' succeeded. Exit Sub then skips the failure message below.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            End If
            ' Reached whenever either ExecuteQuerys call returns False.
            MessageBox.Show("出纳权限分配失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    '全选/反选
    Private Sub cbALL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbALL.CheckedChanged
        Try
            Dim cb As CheckBox
            ' Every control in gbAll is cast to CheckBox. If any control is not a CheckBox, the
            ' cast throws and the Catch block reports the error.
            For i As Integer = 0 To gbAll.Controls.Count - 1
                cb = CType(gbAll.Controls.Item(i), CheckBox)
                ' Each box simply copies cbALL's new state, so unchecking cbALL clears every box.
                If cbALL.Checked = True Then
                    cb.Checked = True
                Else
                    cb.Checked = False
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
