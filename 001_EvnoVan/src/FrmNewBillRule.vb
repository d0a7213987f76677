' Lets the user add a rule row to S_BillRule for one template listed in S_NoteLink. On load, the
' template combo is filled from the DATA connection. Each change of the selected template resolves
' its file through ReadLinkIni_NotePath, opens that file as the Template connection and fills
' cbField from S_PartProperty. The OK handler checks the file again, rejects a duplicate rule
' name, then inserts either a whole-template rule or a field-specific one, logs the result and
' asks the main window to reload before closing.
Imports System.IO
Imports System.Data
Imports CommonClass.ModCommon
Public Class FrmNewBillRule
    ''' <summary>
    ''' Doubles each single quote so text can sit inside a quoted SQL literal; for example, O'Neil
    ''' becomes O''Neil. Numeric values such as the limit and user id are concatenated without it.
    ''' </summary>
    Private Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    Private Sub loadInfo()
        Dim dt_Bill As DataTable
        Try
            ' Only rows with a nonzero FType are offered. With no rows the combo gets no data
            ' source, so no template is selected and cbField is never filled.
            dt_Bill = SelectRecord("select * from S_NoteLink where FType <> 0", _
                                        ConnType.DATA, True).Tables(0)
            If dt_Bill.Rows.Count = 0 Then Exit Sub

            With cbBillName
                .DisplayMember = "FCaption"
                .ValueMember = "FGuid"
                ' Binding first and then forcing index 0 selects the first template, which loads
                ' its fields into cbField through SelectedIndexChanged.
                .DataSource = dt_Bill
                .SelectedIndex = 0
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63001", "加载信息出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' fguid is the template's FGuid, matched against FNoteID inside the template database at
    ''' _FilePath. If that database cannot be opened, cbField keeps whatever list it had before.
    ''' </summary>
    Private Sub loadLimit(ByVal fguid As String, ByVal _FilePath As String)
        Dim dt_data As DataTable
        Dim sql As String
        Try
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            ' Only fields that are not deleted and whose type is Edit or DropDown can be chosen as
            ' the rule's field.
            sql = "Select FGuid,FName From S_PartProperty where FIsDel=0 And (FType='Edit'" & _
                  " or FType='DropDown') And FNoteID ='" & SqlText(fguid) & "'"

            dt_data = SelectRecord(sql, ConnType.Template, True).Tables(0)
            cbField.DisplayMember = "FName"
            cbField.ValueMember = "FGuid"
            cbField.DataSource = dt_data
        Catch ex As Exception

            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63002", "载入金额字段出错。", "")
        End Try

    End Sub

    Private Sub cbBillName_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbBillName.SelectedIndexChanged
        Try
            ' SelectedValue is Nothing while the combo has no data source or no selection.
            If cbBillName.SelectedValue Is Nothing Then Exit Sub
            Dim _FilePath As String = ReadLinkIni_NotePath(cbBillName.SelectedValue.ToString)
            ' A missing template file leaves cbField showing the previous template's fields.
            If Not File.Exists(_FilePath) Then
                MessageBox.Show(_FilePath & vbNewLine & "该模板文件已经不存在。", _
                                "信息提示", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Exit Sub
            End If
            loadLimit(cbBillName.SelectedValue.ToString, _FilePath)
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

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Dim _dt As DataTable
        Dim _num As Double = 0, _Type As Integer
        Dim _FilePath As String
        Dim _nguid As String, _fguid As String, _nname As String, _FieldName As String
        Dim _BillName As String

        Try
            ' Only the template name is checked for emptiness; the field values are read even when
            ' ckbAll makes them unused.
            _nguid = cbBillName.SelectedValue
            _nname = cbBillName.Text
            _fguid = cbField.SelectedValue
            _FieldName = cbField.Text
            _BillName = txtbillname.Text.Trim()
            If _nname = "" Then
                MessageBox.Show("没有找到要创建票据规则的模板。", _
                                "信息提示", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Exit Sub
            End If

            ' The file is checked again here because it may have been removed after the template
            ' was selected.
            _FilePath = ReadLinkIni_NotePath(_nguid)
            If Not File.Exists(_FilePath) Then
                MessageBox.Show(_FilePath & vbNewLine & "该模板文件已经不存在。", _
                                "信息提示", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                Exit Sub
            End If


            If txtNum.Text.Trim <> "" Then
                ' Val reads only the leading numeric part of the text, and the Double keeps its
                ' decimal digits. An empty box keeps the limit at 0.
                _num = Val(txtNum.Text.Trim)
            End If

            If _BillName = "" Then
                MessageBox.Show("票据规则不能为空。", _
                                "信息提示", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Information)
                txtbillname.Focus()
                Exit Sub
            End If

            ' Rule names must be unique, so any row found by this lookup stops the insert.
            _dt = SelectRecord("select top 1 * from S_BillRule Where FBillName='" & SqlText(_BillName) & "'", _
                                        ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Exit Sub
            If _dt.Rows.Count > 0 Then
                MessageBox.Show("已存在该票据规则名称。", _
                                "信息提示", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Error)
                Exit Sub
            End If

            ' FState becomes 0 for rbnYes and 1 for rbnNo; if neither button is checked, _Type
            ' keeps its default of 0.
            If rbnYes.Checked Then
                _Type = 0
            End If

            If rbnNo.Checked Then
                _Type = 1
            End If

            ' With ckbAll checked the rule covers the whole template: FNoteFiledID and FNoteFiled
            ' are stored as empty strings and cbField is ignored.
            If ckbAll.Checked Then
                If ExecuteQuerys("Insert into S_BillRule(FNoteID,FNoteName,FNoteFiledID,FNoteFiled,FNoteLimitMoney,FUserID,FUser,FState,FBillName) values (" & _
                            "'" & SqlText(_nguid) & "'," & _
                            "'" & SqlText(_nname) & "'," & _
                            "'',''," & _num & _
                            "," & mUserID & ",'" & SqlText(mUserName) & "'," & _
                            _Type & ",'" & SqlText(_BillName) & "')", ConnType.DATA, True) = False Then
                    MessageBox.Show("创建票据规则出错。", _
                    "信息提示", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                    Exit Sub
                End If
            Else
                ' Here the chosen field's GUID and display name are stored along with the
                ' template, so the rule applies to that one field.
                If ExecuteQuerys("Insert into S_BillRule(FNoteID,FNoteName,FNoteFiledID,FNoteFiled,FNoteLimitMoney,FUserID,FUser,FState,FBillName) values (" & _
                            "'" & SqlText(_nguid) & "','" & _
                            SqlText(_nname) & "','" & SqlText(_fguid) & "','" & _
                            SqlText(_FieldName) & "'," & _num & _
                            "," & mUserID & ",'" & SqlText(mUserName) & "'," & _
                            _Type & ",'" & SqlText(_BillName) & "')", ConnType.DATA, True) = False Then
                    MessageBox.Show("创建票据规则出错。", _
                    "信息提示", _
                    MessageBoxButtons.OK, _
                    MessageBoxIcon.Information)
                    Exit Sub
                End If
            End If

            ' The success entry is written only after the insert returned True; the Catch block
            ' writes the failure entry instead.
            Save_Logs(LogMsgType.AddRule, eStatusType.Success)

            ' Without a main window the form stays open even though the rule was inserted.
            If MainUI Is Nothing Then Exit Sub
            ' Asks the main window to reload its NoteManager list and recount before this form
            ' closes.
            MainUI.NoteManager.loadInfo(-1, Nothing)
            MainUI.billManagerCount()
            Me.Close()
        Catch ex As Exception

            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "63004", "创建票据规则出错。", "")
            Save_Logs(LogMsgType.AddRule, eStatusType.Failure)
        End Try
    End Sub

    Private Sub FrmNewBillRule_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub

    Private Sub ckbAll_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAll.CheckedChanged
        If ckbAll.Checked = True Then
            ' Disabling cbField matches btnOk_Click, which stores no field when ckbAll is checked.
            cbField.Enabled = False
        Else
            cbField.Enabled = True
        End If
    End Sub

    Private Sub btnSelectType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectType.Click
        Try
            ' An empty ResultGuid after the dialog closes means nothing was picked, and the
            ' current selection is kept.
            Dim _selType As New frmSelectBill(True, "", False, "")
            _selType.ShowDialog()
            If _selType.ResultGuid <> "" Then
                ' The first four characters of ResultNoteName are skipped and the rest is matched
                ' as a prefix against the combo's captions; for a 10-character name, characters 5
                ' to 10 are used. If nothing matches, FindString returns -1 and the selection is
                ' cleared.
                cbBillName.SelectedIndex = cbBillName.FindString(Mid(_selType.ResultNoteName, 5, Len(_selType.ResultNoteName)))
            End If
            _selType.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' After an error, a combo left without a selection falls back to its first template.
            If cbBillName.SelectedIndex = -1 Then cbBillName.SelectedIndex = 0
        End Try
    End Sub
End Class
