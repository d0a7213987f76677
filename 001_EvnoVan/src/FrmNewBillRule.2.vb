' Lets the user create one bill rule for a note template that has no rule yet. On load, candidate
' templates from S_NoteLink fill cbBillName. Each selection resolves the template's file path
' through Fun.ReadLinkIni_NotePath, opens that file as the Template connection and fills cbField
' with the template's editable or drop-down fields. OK checks the file again and rejects a
' template that already has a rule. It then inserts the rule through the DATA connection, logs it
' and refreshes the main window. Errors go to the error log and are shown with a numeric code.
Imports System.Windows.Forms
Imports System.Data
Imports System.Data.DataTable
Imports System.Data.DataSet
Imports CommonClass.ModCommon
Imports System.IO

Public Class FrmNewBillRule

    ''' <summary>
    ''' Fills the template list with S_NoteLink rows whose FType is not 0 and whose caption is not
    ''' yet used as a rule name in S_BillRule.
    ''' </summary>
    Private Sub loadInfo()
        Try
            Dim _dt As DataTable = SelectRecord("select * from S_NoteLink where FType <> 0 and " & _
                                                " FCaption not in (select FNoteName from S_BillRule)", ConnType.DATA, True).Tables(0)
            ' With no candidates the combo stays unbound, so btnOk later finds an empty name and
            ' stops.
            If _dt.Rows.Count = 0 Then Exit Sub
            With cbBillName
                .DisplayMember = "FCaption"
                .ValueMember = "FGuid"
                ' ValueMember is set before DataSource so that SelectedValue yields the FGuid
                ' string that the SelectedIndexChanged handler passes on.
                .DataSource = _dt
                ' Selecting the first row raises SelectedIndexChanged, which loads the field list
                ' for that template.
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63001", "加载信息出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Loads the template's fields that are not deleted and are of type Edit or DropDown, using the
    ''' template file opened as the Template connection. Single quotes in the ID are doubled to keep
    ''' the SQL literal intact.
    ''' </summary>
    Private Sub loadLimit(ByVal fguid As String, ByVal _FilePath As String)
        Try
            ' If the template file cannot be opened, cbField keeps whatever list it had before.
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            Dim _strSQL As String = "Select FGuid,FName From S_PartProperty where FIsDel=0 And (FType='Edit'" & _
                " or FType='DropDown') And FNoteID ='" & Replace(fguid, "'", "''") & "'"
            Dim _dt As DataTable = SelectRecord(_strSQL, ConnType.Template, True).Tables(0)
            With cbField
                .DisplayMember = "FName"
                .ValueMember = "FGuid"
                .DataSource = _dt
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63002", "载入金额字段出错。", "")
        End Try
    End Sub

    Private Sub cbBillName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBillName.SelectedIndexChanged
        Try
            ' SelectedValue is Nothing while the combo is unbound or has no selection.
            If cbBillName.SelectedValue Is Nothing Then Exit Sub
            Dim Ini_FilePath As String = Fun.ReadLinkIni_NotePath(cbBillName.SelectedValue.ToString)
            ' A template whose file has gone is reported, and its field list is not reloaded.
            If Not IO.File.Exists(Ini_FilePath) Then
                MessageBox.Show(Ini_FilePath & vbCrLf & "该模板文件已经不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            loadLimit(cbBillName.SelectedValue.ToString, Ini_FilePath)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63003", "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub New()
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub

    ''' <summary>
    ''' Validates the input, refuses a second rule for the same FNoteID and inserts one S_BillRule
    ''' row. The form closes only after a successful insert and refresh.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            Dim _noteID As String, _noteName As String
            Dim _Ini_FilePath As String
            Dim _FieldID As String = "", _FieldName As String = ""
            Dim _LimitMoney As Double = 0
            Dim _IsUsing As Integer
            _noteID = cbBillName.SelectedValue
            _noteName = cbBillName.Text
            _FieldID = cbField.SelectedValue
            _FieldName = cbField.Text
            ' An empty name means loadInfo found no template without a rule.
            If _noteName = "" Then
                MessageBox.Show("没有找到要创建票据规则的模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            _Ini_FilePath = Fun.ReadLinkIni_NotePath(_noteID)
            If Not IO.File.Exists(_Ini_FilePath) Then
                MessageBox.Show(_Ini_FilePath & vbCrLf & "该模板文件已经不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Val returns a Double, which is kept as it is, so decimal digits and large limits
            ' are not rounded.
            If txtNum.Text.Trim <> "" Then _LimitMoney = Val(txtNum.Text.Trim)

            ' Duplicates are checked by FNoteID here, whereas loadInfo filters by caption.
            Dim _dt As DataTable = SelectRecord("select * from S_BillRule Where FNoteID='" & Replace(_noteID, "'", "''") & "'", ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Exit Sub
            If _dt.Rows.Count > 0 Then
                MessageBox.Show("该模板已有票据规则，请选择另一模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub '已有该票据，则不能再创建该模板规则
            End If
            ' If neither radio button is checked, _IsUsing keeps its default of 0, the same value
            ' as rbnYes.
            If rbnYes.Checked Then _IsUsing = 0
            If rbnNo.Checked Then _IsUsing = 1
            Dim _strSQL As String
            ' When ckbAll is checked, the field ID and field name are stored as empty strings and
            ' the cbField selection is ignored.
            If ckbAll.Checked Then
                _strSQL = "Insert into S_BillRule(FNoteID,FNoteName,FNoteFiledID,FNoteFiled,FNoteLimitMoney,FUserID,FUser,FState)" & _
                     " values ('" & Replace(_noteID, "'", "''") & "','" & Replace(_noteName, "'", "''") & "','','',"
                ' Numbers are concatenated unquoted. For example, a limit box holding "12abc"
                ' gives Val = 12, so "…,12," is inserted, and a blank box inserts 0.
                _strSQL = _strSQL & _LimitMoney & "," & Fun.mUserID & ",'" & Replace(Fun.mUserName, "'", "''") & "'," & _IsUsing & ")"
                If Not ExecuteQuerys(_strSQL, ConnType.DATA, True) Then
                    MessageBox.Show("创建票据规则出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                _strSQL = "Insert into S_BillRule(FNoteID,FNoteName,FNoteFiledID,FNoteFiled,FNoteLimitMoney,FUserID,FUser,FState)" & _
                     " values ('" & Replace(_noteID, "'", "''") & "','" & Replace(_noteName, "'", "''") & "','" & Replace(_FieldID, "'", "''") & "','" & Replace(_FieldName, "'", "''") & "',"
                _strSQL = _strSQL & _LimitMoney & "," & Fun.mUserID & ",'" & Replace(Fun.mUserName, "'", "''") & "'," & _IsUsing & ")"
                If Not ExecuteQuerys(_strSQL, ConnType.DATA, True) Then
                    MessageBox.Show("创建票据规则出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If
            Call Fun.Save_Logs(Fun.LogMsgType.AddRule, Fun.eStatusType.Success)

            ' Without a main window the rule is already saved, but the form stays open.
            If Fun.MainUI Is Nothing Then Exit Sub
            Fun.MainUI.NoteManager.loadInfo(-1, Nothing)
            Fun.MainUI.billManagerCount()
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63004", "创建票据规则出错。", "")
            Call Fun.Save_Logs(Fun.LogMsgType.AddRule, Fun.eStatusType.Success)
        End Try
    End Sub

    Private Sub FrmNewBillRule_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub

    ''' <summary>
    ''' Disables the field choice while the rule covers all fields.
    ''' </summary>
    Private Sub ckbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAll.CheckedChanged
        If ckbAll.Checked Then
            cbField.Enabled = False
        Else
            cbField.Enabled = True
        End If
    End Sub


    Private Sub btnSelectType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectType.Click
        Try
            ' Shows the selection dialog modally. A non-empty ResultGuid means a template was
            ' picked.
            Dim _frmSelectBill As New frmSelectBill(True, "", False, "")
            _frmSelectBill.ShowDialog()
            If _frmSelectBill.ResultGuid <> "" Then
                ' The first four characters of the returned name are dropped before the list is
                ' searched. If FindString finds no match it returns -1, which clears the
                ' selection.
                Me.cbBillName.SelectedIndex = cbBillName.FindString(Mid(_frmSelectBill.ResultNoteName, 5, Len(_frmSelectBill.ResultNoteName)))
            End If
            _frmSelectBill.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' After an error, the first template is selected again if nothing is selected.
            If cbBillName.SelectedIndex = -1 Then
                cbBillName.SelectedIndex = 0
            End If
        End Try
    End Sub
End Class
