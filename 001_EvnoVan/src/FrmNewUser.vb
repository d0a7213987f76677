Imports CommonClass.ModCommon

''' <summary>
''' Dialog for adding a user or editing one, where the user is the selected row of the owning
''' FrmUserManager grid. It maps each permission check box to a 0/1 column of S_Users. IsManager
''' holds -1 for the top-level account, 1 for a manager and 0 for an ordinary user.
''' </summary>
Public Class FrmNewUser
    ''' <summary>
    ''' Holds the record read from S_Users. In add mode this is the duplicate-name lookup. In edit
    ''' mode it is the row for the selected grid row.
    ''' </summary>
    Dim ds As DataSet
    Dim dt As DataTable
    ''' <summary>
    ''' Owning grid form. It may be Nothing; edit-mode loading then stops early and the grid refresh
    ''' after saving is skipped.
    ''' </summary>
    Dim _frmUserM As FrmUserManager
    ''' <summary>
    ''' ID of the user being edited, read from the first cell of the selected grid row and used in
    ''' the UPDATE's WHERE clause.
    ''' </summary>
    Dim uID As Integer
    ''' <summary>
    ''' Empty means add mode; any non-empty string passed to New switches to edit mode. Its content
    ''' is not otherwise used.
    ''' </summary>
    Dim sUpdate As String = ""
    ''' <summary>
    ''' Index of the selected grid row, handed back to loadInfo so the manager form can restore its
    ''' position after a save.
    ''' </summary>
    Dim seletI As Integer = 0
    ''' <summary>
    ''' IsManager value of the user being edited: -1, 1 or 0. It stays 0 in add mode, so a new
    ''' manager is always saved as 1, never -1.
    ''' </summary>
    Dim ManagerUser As Integer = 0

    Public Property FRoleID() As Integer

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every control inside gbUseSet is cast to CheckBox. Any other control type there would throw,
    ''' and the error is logged under code 83001.
    ''' </summary>
    Private Sub cbChooseAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbChooseAll.CheckedChanged
        Try
            Dim i As Integer
            Dim cbTemp As CheckBox
            For i = 0 To Me.gbUseSet.Controls.Count - 1
                cbTemp = Me.gbUseSet.Controls(i)
                If Me.cbChooseAll.Checked = True Then
                    cbTemp.Checked = True
                Else
                    cbTemp.Checked = False
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "83001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' For a -1 user the whole permission area is locked fully checked, and this box disables
    ''' itself so the status cannot be removed. Otherwise checking grants every permission and locks
    ''' the area, while unchecking clears every permission and unlocks it.
    ''' </summary>
    Private Sub cbSetManager_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbSetManager.CheckedChanged
        If ManagerUser = -1 Then
            Me.gbUseSet.Enabled = False
            Me.cbChooseAll.Checked = True
            Me.cbChooseAll.Enabled = False
            Me.cbSetManager.Enabled = False
        Else
            If Me.cbSetManager.Checked = True Then
                gChooseAll(True)
                Me.gbUseSet.Enabled = False
                Me.cbChooseAll.Enabled = False
            Else
                gChooseAll(False)
                Me.gbUseSet.Enabled = True
                Me.cbChooseAll.Enabled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Setting cbChooseAll also fires its handler, which sets every check box in gbUseSet. The
    ''' explicit assignments then apply the same value again.
    ''' </summary>
    Private Sub gChooseAll(ByVal bool As Boolean)
        Me.cbChooseAll.Checked = bool
        Me.cbNewNote.Checked = bool
        Me.cbDeleteNote.Checked = bool
        Me.cbUpdateNote.Checked = bool
        Me.cbNewRule.Checked = bool
        Me.cbUpdateRule.Checked = bool
        Me.cbDeleteRule.Checked = bool
        Me.cbFilterRule.Checked = bool
        Me.cbBuyBill.Checked = bool
        Me.cbBillUpdate.Checked = bool
        Me.cbDeleteBill.Checked = bool
        Me.cbCancelBill.Checked = bool
        Me.cbPrint.Checked = bool
        Me.cbShowOwnBill.Checked = bool
        Me.cbBillNew.Checked = bool
    End Sub
    ''' <summary>
    ''' Called from the Note group box's handler to set its three member boxes together.
    ''' </summary>
    Private Sub AllNoteSet(ByVal bool As Boolean)
        Me.cbNewNote.Checked = bool
        Me.cbDeleteNote.Checked = bool
        Me.cbUpdateNote.Checked = bool
    End Sub
    ''' <summary>
    ''' Same as AllNoteSet for the four rule permissions.
    ''' </summary>
    Private Sub AllRuleSet(ByVal bool As Boolean)
        Me.cbNewRule.Checked = bool
        Me.cbUpdateRule.Checked = bool
        Me.cbDeleteRule.Checked = bool
        Me.cbFilterRule.Checked = bool
    End Sub
    ''' <summary>
    ''' cbShowOwnBill is not part of the bill group here, so toggling cbBill leaves it unchanged.
    ''' </summary>
    Private Sub AllBillSet(ByVal bool As Boolean)
        Me.cbBuyBill.Checked = bool
        Me.cbBillUpdate.Checked = bool
        Me.cbDeleteBill.Checked = bool
        Me.cbCancelBill.Checked = bool
        Me.cbPrint.Checked = bool
        Me.cbBillNew.Checked = bool
    End Sub

    ''' <summary>
    ''' Validates the name and the two password fields, then builds fifteen 0/1 flags from the check
    ''' boxes. It inserts or updates the S_Users row, refreshes the owner grid and closes.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If Me.txtUserName.Text.Trim = "" Then
                MessageBox.Show("用户名不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtUserName.Focus()
                Exit Sub
            Else
                ' CheckSpecialChar is expected to report the problem itself. Here the name is only
                ' cleared and refocused.
                If Not EvnoVan.NControls.IO.InOutPut.CheckSpecialChar(Me.txtUserName.Text.Trim) Then
                    Me.txtUserName.Text = ""
                    Me.txtUserName.Focus()
                    Exit Sub
                End If
            End If
            If Me.txtUserPwd.Text = "" Then
                MessageBox.Show("密码不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtUserPwd.Focus()
                Exit Sub
            End If
            If Me.txtUserPwd.Text <> Me.txtSencondPwd.Text Then
                MessageBox.Show("两次输入的密码不同，请重新检查。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If
            ' Flags not set below keep the Integer default of 0, so each unchecked permission is
            ' written as 0.
            Dim strName As String = ""
            Dim bIsManager As Integer
            Dim NoteN, NoteU, NoteD As Integer
            Dim RuleN, RuleU, RuleD, RuleF As Integer
            Dim BillN, BillD, BillU, BillC, BillP, BillO, BillA As Integer
            If Me.cbSetManager.Checked = True Then
                strName = "管理员"
                ' Keeps an existing -1 account at -1 when it is edited. For every other case a
                ' checked manager box stores 1.
                bIsManager = If(ManagerUser = -1, -1, 1)
                NoteN = 1
                NoteU = 1
                RuleN = 1
                RuleU = 1
                RuleD = 1
                NoteD = 1
                RuleF = 1
                BillN = 1
                BillD = 1
                BillU = 1
                BillC = 1
                BillP = 1
                BillO = 1
                BillA = 1
            Else
                ' Ordinary user: each flag is 1 only if its box is checked. Example: with only
                ' cbPrint checked, the values after the description are IsManager 0, twelve zeros,
                ' then 1 for CanPrint, then 0 and 0.
                strName = "普通用户"
                bIsManager = 0
                If Me.cbNewRule.Checked = True Then
                    RuleN = 1
                End If
                If Me.cbUpdateRule.Checked = True Then
                    RuleU = 1
                End If
                If Me.cbDeleteRule.Checked = True Then
                    RuleD = 1
                End If
                If Me.cbFilterRule.Checked = True Then
                    RuleF = 1
                End If
                If Me.cbNewNote.Checked = True Then
                    NoteN = 1
                End If
                If Me.cbUpdateNote.Checked = True Then
                    NoteU = 1
                End If
                If Me.cbDeleteNote.Checked = True Then
                    NoteD = 1
                End If
                ' cbBuyBill feeds the NewBill column, and further down cbBillNew feeds AddBill.
                If Me.cbBuyBill.Checked = True Then
                    BillN = 1
                End If
                If Me.cbBillUpdate.Checked = True Then
                    BillU = 1
                End If
                If Me.cbDeleteBill.Checked = True Then
                    BillD = 1
                End If
                If Me.cbPrint.Checked = True Then
                    BillP = 1
                End If
                If Me.cbCancelBill.Checked = True Then
                    BillC = 1
                End If
                If Me.cbShowOwnBill.Checked = True Then
                    BillO = 1
                End If
                If Me.cbBillNew.Checked = True Then
                    BillA = 1
                End If
            End If
            ' The password is stored encoded with the key selected from Fun.PwdStr. Load decodes
            ' it with the same key, so the two calls must stay paired.
            Dim strPWD As String = mdlBase64.Encode(Me.txtUserPwd.Text, mdlBase64.SelectEncryptKey(Fun.PwdStr))
            If sUpdate = "" Then
                ' Case-insensitive duplicate check, done only when adding. Both the column and the
                ' input are upper-cased. In edit mode the name box is disabled, so the name cannot
                ' change.
                ds = SelectRecord("select * from S_Users where ucase(UserName)='" & CheckSQL(Me.txtUserName.Text.Trim.ToUpper) & "'", ConnType.DATA, True)
                ' A failed query (Nothing) ends the save silently. SelectRecord's last argument
                ' presumably reports the error.
                If ds Is Nothing Then Exit Sub
                If ds.Tables(0).Rows.Count > 0 Then
                    MessageBox.Show("该用户名已存在，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                ' The column list order must match the order of values below: NewBill, DeleteBill,
                ' UpdateBill, CancelBill, CanPrint, ShowOwnBill and AddBill take BillN, BillD,
                ' BillU, BillC, BillP, BillO and BillA.
                Dim mystrSQl As String = _
                                        "Insert into S_Users " & _
                                        "(UserName,UserPwd,Description,IsManager,NewNote,UpdateNote,DeleteNote," & _
                                        "NewRule,UpdateRule,DeleteRule,FilterRule,NewBill,DeleteBill,UpdateBill," & _
                                        "CancelBill,CanPrint,ShowOwnBill,AddBill) " & _
                                        "values ('" & CheckSQL(Me.txtUserName.Text.Trim) & "','" & strPWD & "','" & _
                                        strName & "'," & bIsManager & "," & NoteN & "," & NoteU & "," & NoteD & "," & _
                                        RuleN & "," & RuleU & "," & RuleD & "," & RuleF & "," & BillN & "," & BillD & _
                                        "," & BillU & "," & BillC & "," & BillP & "," & BillO & "," & BillA & ")"
                If ExecuteQuerys(mystrSQl, ConnType.DATA, False) = True Then
                    MessageBox.Show("添加用户成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Fun.Save_Logs(Fun.LogMsgType.AddUser, Fun.eStatusType.Success)
                Else
                    MessageBox.Show("添加用户失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Fun.Save_Logs(Fun.LogMsgType.AddUser, Fun.eStatusType.Failure)
                    ' A failed insert leaves the dialog open so the user can retry. The refresh
                    ' and close below are skipped.
                    Exit Sub
                End If
            Else
                ' Every column is rewritten, including the password. If the password fields were
                ' disabled, they still hold the decoded stored value, so it is saved back
                ' unchanged.
                Dim mystrSQl As String = _
                                        "Update S_Users Set " & _
                                            "UserName='" & CheckSQL(Me.txtUserName.Text.Trim) & "'," & _
                                            "UserPwd='" & strPWD & "'," & _
                                            "Description='" & strName & "'," & _
                                            "IsManager=" & bIsManager & "," & _
                                            "NewNote=" & NoteN & "," & _
                                            "UpdateNote=" & NoteU & "," & _
                                            "DeleteNote=" & NoteD & "," & _
                                            "NewRule=" & RuleN & "," & _
                                            "UpdateRule=" & RuleU & "," & _
                                            "DeleteRule=" & RuleD & "," & _
                                            "FilterRule=" & RuleF & "," & _
                                            "NewBill=" & BillN & "," & _
                                            "CanPrint=" & BillP & "," & _
                                            "CancelBill=" & BillC & "," & _
                                            "UpdateBill=" & BillU & "," & _
                                            "DeleteBill=" & BillD & "," & _
                                            "ShowOwnBill=" & BillO & "," & _
                                            "AddBill=" & BillA & " " & _
                                            "where ID=" & uID & ""
                ' On failure this path still falls through to refresh the owner grid and close the
                ' dialog, unlike the insert path.
                If ExecuteQuerys(mystrSQl, ConnType.DATA, False) = True Then
                    MessageBox.Show("修改用户成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Fun.Save_Logs(Fun.LogMsgType.ModUser, Fun.eStatusType.Success)
                Else
                    MessageBox.Show("修改用户失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Fun.Save_Logs(Fun.LogMsgType.ModUser, Fun.eStatusType.Failure)
                End If
            End If
            If Not _frmUserM Is Nothing Then
                _frmUserM.loadInfo(seletI)
            End If
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "83002", "添加用户失败。", "")
        End Try
    End Sub

    ''' <summary>
    ''' InitializeComponent must run before Me.Text is changed. In edit mode Load reads the target
    ''' row from the owner's current grid selection, so that selection must be set before the form
    ''' is shown.
    ''' </summary>
    Public Sub New(ByVal _frm As FrmUserManager, Optional ByVal str As String = "")
        Me.InitializeComponent()
        Me._frmUserM = _frm
        If str <> "" Then
            sUpdate = str
            Me.Text = "修改用户"
        End If
    End Sub

    Private Sub FrmNewUser_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.btnOK.Visible = True
            If sUpdate = "" Then '增加用户
                ' In add mode only a -1 current user may grant manager status.
                If Fun.mIsManager = -1 Then
                    Me.cbSetManager.Enabled = True
                Else
                    Me.cbSetManager.Enabled = False
                End If
            Else '修改用户
                If _frmUserM Is Nothing Then Exit Sub
                Dim i As Integer
                ' Scans every row. If several rows are selected, the last one wins. If none is
                ' selected, ds stays Nothing and loading stops below.
                For i = 0 To _frmUserM.dgvUsers.Rows.Count - 1
                    If _frmUserM.dgvUsers.Rows(i).Selected = True Then
                        seletI = i
                        uID = _frmUserM.dgvUsers.Rows(i).Cells(0).Value
                        ds = SelectRecord("select * from S_Users where ID=" & _frmUserM.dgvUsers.Rows(i).Cells(0).Value, ConnType.DATA, True)
                    End If
                Next
                If ds Is Nothing Then Exit Sub
                dt = ds.Tables(0)
                ' ManagerUser must be set before cbSetManager is checked further down, because
                ' that box's handler branches on it.
                ManagerUser = CInt(Fun.vNes(dt.Rows(0).Item("IsManager")))
                Me.txtUserName.Text = Fun.Nes(dt.Rows(0).Item("UserName"))
                Me.txtUserName.Enabled = False
                ' An empty result table makes Rows(0) throw, which is logged under code 83003.
                Me.txtUserPwd.Text = mdlBase64.Decode(Fun.Nes(dt.Rows(0).Item("UserPwd")), mdlBase64.SelectEncryptKey(Fun.PwdStr))
                Me.txtSencondPwd.Text = Me.txtUserPwd.Text
                ' The current session's level decides editability. A -1 session may edit any
                ' password and leaves cbSetManager as designed. Other sessions cannot change
                ' manager status.
                If Fun.mIsManager = -1 Then
                    Me.txtUserPwd.Enabled = True
                    Me.txtSencondPwd.Enabled = True
                Else
                    Me.cbSetManager.Enabled = False
                    If ManagerUser = -1 Then '超级管理员
                        Me.txtUserPwd.Enabled = False
                        Me.txtSencondPwd.Enabled = False
                        Me.btnOK.Visible = False
                    Else
                        ' If Fun.Managers() is False, the password fields keep their designer
                        ' state.
                        If Fun.Managers() = True Then
                            If ManagerUser = 1 Then '密码不可修改
                                If Fun.mUserName = Me.txtUserName.Text Then
                                    Me.txtUserPwd.Enabled = True
                                    Me.txtSencondPwd.Enabled = True
                                Else
                                    Me.txtUserPwd.Enabled = False
                                    Me.txtSencondPwd.Enabled = False
                                End If
                            Else '管理员，密码可修改
                                Me.txtUserPwd.Enabled = True
                                Me.txtSencondPwd.Enabled = True
                            End If
                        End If
                    End If
                End If
                ' Checking the box fires cbSetManager_CheckedChanged, which checks every
                ' permission box and locks the group. The per-column loads below then only
                ' re-check boxes that are already checked.
                If ManagerUser = 1 Or ManagerUser = -1 Then
                    Me.cbSetManager.Checked = True
                End If
                ' A column counts as granted only when vNes yields exactly 1.
                If Fun.vNes(dt.Rows(0).Item("NewNote")) = 1 Then
                    Me.cbNewNote.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("UpdateNote")) = 1 Then
                    Me.cbUpdateNote.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("DeleteNote")) = 1 Then
                    Me.cbDeleteNote.Checked = True
                End If

                If Fun.vNes(dt.Rows(0).Item("NewRule")) = 1 Then
                    Me.cbNewRule.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("UpdateRule")) = 1 Then
                    Me.cbUpdateRule.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("DeleteRule")) = 1 Then
                    Me.cbDeleteRule.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("FilterRule")) = 1 Then
                    Me.cbFilterRule.Checked = True
                End If

                If Fun.vNes(dt.Rows(0).Item("NewBill")) = 1 Then
                    Me.cbBuyBill.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("CanPrint")) = 1 Then
                    Me.cbPrint.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("CancelBill")) = 1 Then
                    Me.cbCancelBill.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("UpdateBill")) = 1 Then
                    Me.cbBillUpdate.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("DeleteBill")) = 1 Then
                    Me.cbDeleteBill.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("ShowOwnBill")) = 1 Then
                    Me.cbShowOwnBill.Checked = True
                End If
                If Fun.vNes(dt.Rows(0).Item("AddBill")) = 1 Then
                    Me.cbBillNew.Checked = True
                End If
            End If
            ' These run after the boxes are loaded, so group and "all" boxes reflect the stored
            ' permissions. They only ever check, so in add mode everything starts cleared.
            setNote()
            setRule()
            setBill()
            AllSet()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "83003", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The group boxes drive their members in one direction only. Unchecking a member does not
    ''' uncheck the group box.
    ''' </summary>
    Private Sub cbNoteSet_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbNoteSet.CheckedChanged
        Me.AllNoteSet(cbNoteSet.Checked)
    End Sub
    Private Sub cbRule_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbRule.CheckedChanged
        Me.AllRuleSet(cbRule.Checked)
    End Sub
    Private Sub cbBill_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBill.CheckedChanged
        Me.AllBillSet(cbBill.Checked)
    End Sub
    ''' <summary>
    ''' cbShowOwnBill is tested separately because it belongs to none of the three groups. Checking
    ''' cbChooseAll then fires its handler and sets every box in gbUseSet.
    ''' </summary>
    Private Sub AllSet()
        If cbNoteSet.Checked = True And cbRule.Checked = True And cbBill.Checked = True And cbShowOwnBill.Checked = True Then
            cbChooseAll.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Checking cbNoteSet here fires its handler, which re-applies True to members that are already
    ''' true, so there is no visible change.
    ''' </summary>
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
    ''' <summary>
    ''' cbShowOwnBill is left out, matching AllBillSet.
    ''' </summary>
    Private Sub setBill()
        If cbBuyBill.Checked = True And cbBillUpdate.Checked = True And cbDeleteBill.Checked = True And cbCancelBill.Checked = True And cbPrint.Checked = True And cbBillNew.Checked = True Then
            cbBill.Checked = True
        End If
    End Sub
    ''' <summary>
    ''' Clears every permission box and cbChooseAll through gChooseAll(False).
    ''' </summary>
    Private Sub setAllUnChecked()
        gChooseAll(False)
    End Sub
End Class
