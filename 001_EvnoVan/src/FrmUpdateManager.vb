' Edits one bill rule chosen in the note manager's grid. On load, loadInfo copies the selected
' grid row into the form. It calls comboxBind first, so the field combo holds that note's fields
' before a field name is looked up in it. OK writes the form back to S_BillRule for the stored
' RuleID, logs the outcome, and has the manager reload with the remembered row index before
' closing.
Imports System
Imports System.Data
Imports ADODB
Imports System.Security.Cryptography
Imports CommonClass.ModCommon
Public Class FrmUpdateManager
    Dim ds As DataSet
    ''' <summary>
    ''' Key of the S_BillRule row, taken from cell 0; it is the only filter of the UPDATE.
    ''' </summary>
    Dim RuleID As Integer
    ''' <summary>
    ''' Grid row index, handed back to the manager's loadInfo after a successful save.
    ''' </summary>
    Dim selectID As Integer        ''取选中行的ID
    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = CommonClass.ModCommon.GetIcon
    End Sub
#Region "方法函数"
    Private Sub loadInfo()
        Try
            Dim i As Integer
            If MainUI Is Nothing Then Return
            ' Every row is checked, so if several are selected, the last one overwrites the values
            ' set by earlier ones.
            For i = 0 To MainUI.NoteManager.dgvManager.Rows.Count - 1
                If MainUI.NoteManager.dgvManager.Rows(i).Selected Then
                    Me.selectID = i
                    ''将选中的行的数据赋值
                    RuleID = MainUI.NoteManager.dgvManager.Rows(i).Cells(0).Value
                    ' Binding must come before the FindString below, which searches the items
                    ' loaded here.
                    comboxBind(MainUI.NoteManager.dgvManager.Rows(i).Cells(12).Value)
                    Me.txtNum.Text = MainUI.NoteManager.dgvManager.Rows(i).Cells(6).Value
                    Me.txtUser.Text = mUserName
                    ' An empty field name in cell 7 means the rule covers all fields, so ckbAll is
                    ' ticked and no combo item is chosen.
                    If MainUI.NoteManager.dgvManager.Rows(i).Cells(7).Value = "" Then
                        Me.ckbAll.Checked = True
                    Else
                        Me.cbField.SelectedIndex = Me.cbField.FindString(MainUI.NoteManager.dgvManager.Rows(i).Cells(7).Value)
                    End If

                    ' Only the exact text "未启用" selects rbnCancel; any other state text counts as
                    ' enabled.
                    If MainUI.NoteManager.dgvManager.Rows(i).Cells(11).Value = "未启用" Then
                        Me.rbnCancel.Checked = True
                    Else
                        Me.rbnYes.Checked = True
                    End If
                End If

            Next
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "64001", "", "")
        End Try
    End Sub
    Private Sub comboxBind(ByVal noteId As String)
        Try
            Dim db_Path As String = ReadLinkIni_NotePath(noteId)
            ' If the template connection cannot be opened, the combo keeps whatever items it had.
            If Not OpenConnections(db_Path, ConnType.Template) Then Return
            Dim dt As DataTable
            ' Lists only undeleted Edit or DropDown fields of this note; single quotes in the note
            ' id are doubled.
            dt = SelectRecord("Select FGuid,FName From S_PartProperty where FIsDel=0 And (FType='Edit' or FType='DropDown') And FNoteID ='" & Replace(noteId, "'", "''") & "'", ConnType.Template, True).Tables(0)
            Me.cbField.DisplayMember = "FName"
            Me.cbField.ValueMember = "FGuid"
            Me.cbField.DataSource = dt
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "64002", "", "")
        End Try

    End Sub
#End Region
#Region "事件函数"
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Dim Flag As Integer = 0
        Dim ColumnID As String = ""
        Dim ColumnName As String = ""

        Try
            ' FState is 0 when enabled and 1 otherwise.
            If rbnYes.Checked = False Then
                Flag = 1
            End If
            ' With ckbAll ticked, the field id and name are saved as empty strings, which loadInfo
            ' reads back as all fields.
            If ckbAll.Checked = False Then
                ColumnID = Me.cbField.SelectedValue
                ColumnName = Me.cbField.Text
            End If
            ' Val takes the leading number of the text: "12.5abc" gives 12.5 and "abc" gives 0. On
            ' a false result the failure is logged and the form stays open.
            If ExecuteQuerys("update S_BillRule set FNoteLimitMoney=" & Val(txtNum.Text.Trim) & " , FUser='" & Replace(txtUser.Text.Trim, "'", "''") & "',FState=" & Flag & ",FNoteFiledID='" & Replace(ColumnID, "'", "''") & "',FNoteFiled='" & Replace(ColumnName, "'", "''") & "' where ID=" & RuleID & " ", ConnType.DATA, True) = False Then
                Save_Logs(Fun.LogMsgType.ModRule, eStatusType.Failure)
                Exit Sub
            Else
                Save_Logs(Fun.LogMsgType.ModRule, eStatusType.Success)

            End If

            If MainUI Is Nothing Then Return
            MainUI.NoteManager.loadInfo(selectID, Nothing)
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "64003", "修改票据规则出错。", "")
            Save_Logs(Fun.LogMsgType.ModRule, eStatusType.Failure)

        End Try
    End Sub

    Private Sub ckbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAll.CheckedChanged
        ' The combo is usable only when the rule is limited to one field.
        If Me.ckbAll.Checked Then
            Me.cbField.Enabled = False
        Else
            Me.cbField.Enabled = True

        End If
    End Sub

    Private Sub FrmUpdateManager_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub
#End Region

End Class
