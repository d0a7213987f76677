' Edits the permission flags of one S_Role row, identified by sFID, through fourteen permission
' check boxes grouped under note, rule and bill headers plus a select-all box. On load, the row's
' FRoleLimit text is split on commas and each field sets one box by position. On OK, the boxes are
' written back in that same order as a comma-separated string of 1s and 0s. Group and select-all
' boxes push their state down to their children through CheckedChanged handlers, and the set
' helpers tick a group once all its children are ticked. sFID must be assigned before the form
' loads.
Imports CommonClass
Imports CommonClass.ModCommon

Public Class FrmLimit

#Region "参数定义"
    ''' <summary>
    ''' Key of the S_Role row that is read in FrmLimit_Load and updated on OK; it stays 0 if never
    ''' assigned.
    ''' </summary>
    Private _sFID As Integer
    Public Property sFID() As Integer
        Get
            Return _sFID
        End Get
        Set(ByVal value As Integer)
            _sFID = value
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Closes without writing anything back to S_Role.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' The order of these calls must match the mem indices read in FrmLimit_Load, or flags
            ' land on the wrong boxes when the form is reopened.
            Dim sLimit As String = ""
            sLimit += setLimit(cbNewNote.Checked)
            sLimit += setLimit(cbUpdateNote.Checked)
            sLimit += setLimit(cbDeleteNote.Checked)
            sLimit += setLimit(cbNewRule.Checked)
            sLimit += setLimit(cbUpdateRule.Checked)
            sLimit += setLimit(cbDeleteRule.Checked)
            sLimit += setLimit(cbFilterRule.Checked)
            sLimit += setLimit(cbBillNew.Checked)
            sLimit += setLimit(cbPrint.Checked)
            sLimit += setLimit(cbCancelBill.Checked)
            sLimit += setLimit(cbBillUpdate.Checked)
            sLimit += setLimit(cbDeleteBill.Checked)
            sLimit += setLimit(cbShowOwnBill.Checked)
            sLimit += setLimit(cbBuyBill.Checked)
            ' Drops the trailing comma left by the last setLimit piece; with every box ticked,
            ' fourteen "1," pieces (28 characters) become "1,1,...,1" (27 characters).
            sLimit = sLimit.Remove(sLimit.Length - 1)
            ' The form closes only when ExecuteQuerys reports success, so a failed update leaves
            ' it open for another try.
            If ModCommon.ExecuteQuerys("Update S_Role Set FRoleLimit='" & ModCommon.CheckSQL(sLimit) & "' where FID=" & sFID & "", ModCommon.ConnType.DATA, True) Then
                Me.Close()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Returns one field plus its separator, "1," when checked and "0," otherwise. No return type
    ''' is declared, so the value comes back as Object and is joined as text by +=.
    ''' </summary>
    Private Function setLimit(ByVal _checkState As Boolean)
        Dim sLimit As String
        If _checkState Then
            sLimit = "1,"
        Else
            sLimit = "0,"
        End If
        Return sLimit
    End Function
    ''' <summary>
    ''' Also sets the three group boxes. Each change raises that group's CheckedChanged handler,
    ''' which sets the same children again. Setting cbChooseAll raises no further event when called
    ''' from its own handler, because its value is already unchanged.
    ''' </summary>
    Private Sub gChooseAll(ByVal bool As Boolean)
        cbChooseAll.Checked = bool
        cbNewNote.Checked = bool
        cbDeleteNote.Checked = bool
        cbUpdateNote.Checked = bool
        cbNewRule.Checked = bool
        cbUpdateRule.Checked = bool
        cbDeleteRule.Checked = bool
        cbFilterRule.Checked = bool
        cbBuyBill.Checked = bool
        cbBillUpdate.Checked = bool
        cbDeleteBill.Checked = bool
        cbCancelBill.Checked = bool
        cbPrint.Checked = bool
        cbShowOwnBill.Checked = bool
        cbBillNew.Checked = bool

        cbNoteSet.Checked = bool
        cbRule.Checked = bool
        cbBill.Checked = bool
    End Sub
    Private Sub AllNoteSet(ByVal bool As Boolean)
        cbNewNote.Checked = bool
        cbDeleteNote.Checked = bool
        cbUpdateNote.Checked = bool
    End Sub
    Private Sub AllRuleSet(ByVal bool As Boolean)
        cbNewRule.Checked = bool
        cbUpdateRule.Checked = bool
        cbDeleteRule.Checked = bool
        cbFilterRule.Checked = bool
    End Sub
    Private Sub AllBillSet(ByVal bool As Boolean)
        cbBuyBill.Checked = bool
        cbBillUpdate.Checked = bool
        cbDeleteBill.Checked = bool
        cbCancelBill.Checked = bool
        cbPrint.Checked = bool
        cbBillNew.Checked = bool
    End Sub
    ''' <summary>
    ''' Like setNote, setRule and setBill, this only ever ticks the parent and never clears it. It
    ''' is called only from FrmLimit_Load, so unticking a child afterwards leaves the parent box
    ''' ticked.
    ''' </summary>
    Private Sub AllSet()
        If cbNoteSet.Checked = True And cbRule.Checked = True And cbBill.Checked = True And cbShowOwnBill.Checked = True Then
            cbChooseAll.Checked = True
        End If
    End Sub
    Private Sub setNote()
        If cbNewNote.Checked = True And cbDeleteNote.Checked = True And cbUpdateNote.Checked = True Then
            cbNoteSet.Checked = True
        End If
    End Sub
    Private Sub setRule()
        If cbNewRule.Checked = True And cbUpdateRule.Checked = True And cbDeleteRule.Checked = True And cbFilterRule.Checked = True Then
            cbRule.Checked = True
        End If
    End Sub
    Private Sub setBill()
        If cbBuyBill.Checked = True And cbBillUpdate.Checked = True And cbDeleteBill.Checked = True And cbCancelBill.Checked = True And cbPrint.Checked = True And cbBillNew.Checked = True Then
            cbBill.Checked = True
        End If
    End Sub
    Private Sub FrmLimit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim dt As DataTable
            Dim strSql As String
            Dim strMen As String = ""
            strSql = "Select * from S_Role where FID=" & sFID & ""
            dt = SelectRecord(strSql, ModCommon.ConnType.DATA, True).Tables(0)
            Dim mem() As String
            ' With no matching row the boxes keep their designer state, and the group checks below
            ' still run.
            If Not dt Is Nothing Then
                If dt.Rows.Count > 0 Then
                    strMen = Fun.Nes(dt.Rows(0).Item("FRoleLimit").ToString.Trim)
                    ' An empty FRoleLimit exits before the group checks, leaving every box at its
                    ' designer state.
                    If strMen = "" Then
                        Exit Sub
                    End If
                    ' Fields map by position, from mem(0) to cbNewNote through mem(13) to
                    ' cbBuyBill. A stored value with fewer than fourteen fields throws
                    ' IndexOutOfRangeException, which is caught and logged below, leaving the
                    ' later boxes unset.
                    mem = strMen.Split(",")
                    cbNewNote.Checked = Not Fun.bNes(mem(0))
                    cbUpdateNote.Checked = Not Fun.bNes(mem(1))
                    cbDeleteNote.Checked = Not Fun.bNes(mem(2))
                    cbNewRule.Checked = Not Fun.bNes(mem(3))
                    cbUpdateRule.Checked = Not Fun.bNes(mem(4))
                    cbDeleteRule.Checked = Not Fun.bNes(mem(5))
                    cbFilterRule.Checked = Not Fun.bNes(mem(6))
                    cbBillNew.Checked = Not Fun.bNes(mem(7))
                    cbPrint.Checked = Not Fun.bNes(mem(8))
                    cbCancelBill.Checked = Not Fun.bNes(mem(9))
                    cbBillUpdate.Checked = Not Fun.bNes(mem(10))
                    cbDeleteBill.Checked = Not Fun.bNes(mem(11))
                    cbShowOwnBill.Checked = Not Fun.bNes(mem(12))
                    cbBuyBill.Checked = Not Fun.bNes(mem(13))
                End If

            End If
            ' Group boxes are derived only after all children are loaded. Ticking a group here
            ' fires its handler, which re-ticks children that are already ticked.
            setNote()
            setRule()
            setBill()
            AllSet()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Ticking or unticking select-all cascades through gChooseAll to every other box on the form.
    ''' </summary>
    Private Sub cbChooseAll_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbChooseAll.CheckedChanged
        gChooseAll(cbChooseAll.Checked)
    End Sub

    ''' <summary>
    ''' A group box sets all of its children at once, including clearing them when it is unticked.
    ''' </summary>
    Private Sub cbNoteSet_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbNoteSet.CheckedChanged
        AllNoteSet(cbNoteSet.Checked)
    End Sub

    Private Sub cbRule_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbRule.CheckedChanged
        AllRuleSet(cbRule.Checked)
    End Sub

    Private Sub cbBill_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbBill.CheckedChanged
        AllBillSet(cbBill.Checked)
    End Sub
End Class
