' Handles the bill editor's toolbar commands: linking and opening a related bill template,
' stepping through saved bills, copying and deleting the current bill, opening other bill forms
' and tools, and toggling a saved setting. The navigation handlers share one pattern. returnInfoID
' turns the current ifoID into a query bound, one row is fetched from S_Info joined to
' S_BillManager, and the form is reset with NewBillClick before LoadData fills it. The
' related-bill handlers let other forms use the template connection, then reopen the connection
' for this bill's own template from _FilePath.
Imports System.Windows.Forms
Imports CommonClass
Imports System.Drawing.Printing
Imports kzxing

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the related bill only when getFNoteRelate leaves rows in _rdt. A null _rdt exits
    ''' silently, and an empty table asks the user to pick a related bill first.
    ''' </summary>
    Private Sub tsRelate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRelate.Click
        Try
            ' Moves focus to the hidden button before any work starts.
            btnHide.Select()
            getFNoteRelate()
            If _rdt Is Nothing Then
                Exit Sub
            End If
            If _rdt.Rows.Count > 0 Then
                Dim mfrm As New FrmRelate
                ' The stored path may begin with the "MainPath\" placeholder, which is swapped for
                ' the database folder before the existence check.
                _relatePath = Replace(_relatePath, "MainPath\", Fun._dbPath)
                If System.IO.File.Exists(_relatePath) = False Then
                    MessageBox.Show("""" & _relatePath & """" & "模板文件不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Sub
                Else
                    ' If the related template cannot be opened, the handler stops before the
                    ' dialog is built or shown.
                    If ModCommon.OpenConnections(_relatePath, ConnType.Template) = False Then
                        Exit Sub
                    End If
                End If
                mfrm.NoteName = _relateNoteName
                mfrm.RelateNoteID = _relateNoteID
                mfrm._frmEdit = Me
                mfrm.StartPosition = FormStartPosition.Manual
                ' Places the dialog 80 pixels right of and below this form's top-left corner.
                mfrm.Location = New Drawing.Point(Me.Location.X + 80, Me.Location.Y + 80)
                mfrm.ShowDialog()
                ' 关联单据用过模板连接和Fun中的名称/值数组，关闭后连回本单的模板，数组按本单重建。
                ModCommon.OpenConnections(_FilePath, ConnType.Template)
                ActionExpr()
            Else
                MessageBox.Show("请先选择要关联的单据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Stop)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45018", "生成单据出错！")
        End Try
    End Sub

    ''' <summary>
    ''' Lets the user choose a related template. When a relation already exists, its note ID is
    ''' passed to the selector; otherwise an empty string is passed.
    ''' </summary>
    Private Sub tsConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsConnect.Click
        Try
            getFNoteRelate()
            If _rdt Is Nothing Then
                Exit Sub
            End If
            Dim fbm As frmSelectBill
            If _rdt.Rows.Count > 0 Then
                fbm = New frmSelectBill(True, "请选择关联模板：", True, _relateNoteID)
            Else
                fbm = New frmSelectBill(True, "请选择关联模板：", True, "")
            End If
            If fbm.ShowDialog() = DialogResult.OK Then
                ' The title and the relate button change only when the dialog returns OK and
                ' reports BoolBridgeMap.
                If fbm.BoolBridgeMap Then
                    tsRelate.Visible = True
                    ' Reloads the relation so _relateNoteName reflects the template just chosen.
                    getFNoteRelate()
                    ' The title is rebuilt from the text before the first "-". For example,
                    ' "Editor - Sales" splits to "Editor ", which becomes "Editor - <NoteName> +
                    ' <relate name>".
                    Dim InfoText() As String = Me.Text.Trim.Trim().Split("-"c)
                    If InfoText.Length > 0 Then
                        Me.Text = InfoText(0) & "- " & NoteName & " + " & _relateNoteName
                    Else
                        Me.Text = Me.Text & NoteName & " + " & _relateNoteName
                    End If
                End If
            End If
            ' 字段映射窗体打开过关联模板，连回本单的模板。
            ModCommon.OpenConnections(_FilePath, ConnType.Template)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45019", "选择关联单据出错！")
        End Try
    End Sub
    ''' <summary>
    ''' Gives the navigation queries a bound. A positive id is returned unchanged. Otherwise the
    ''' bound comes from getMaxInfoID, plus one when _IsInsert is True. Any exception is logged and
    ''' yields -1. No return type is declared, so the result is an Object.
    ''' </summary>
    Private Function returnInfoID(ByVal _sId As Integer, Optional _IsInsert As Boolean = False)
        Try
            If _sId <= 0 Then
                If _IsInsert Then
                    Return getMaxInfoID(_IsInsert) + 1
                Else
                    Return getMaxInfoID(_IsInsert)
                End If
            Else
                Return _sId
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>
    ''' Finds the lowest InfoID below the current one for this note. Only bills whose BillState is
    ''' at least 0 qualify.
    ''' </summary>
    Private Sub tsFirst_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFirst.Click
        Dim _Info As DataTable
        Try
            _Info = SelectRecord("Select top 1 * from S_Info i left join S_BillManager b on i.InfoID=b.InfoID " & _
                    " where b.BillState>=0 and i.FNoteID='" & Fun.NoteID & "' and i.InfoID<" & returnInfoID(ifoID) & " order by i.InfoID asc").Tables(0)
            If _Info.Rows.Count > 0 Then
                ifoID = Fun.vNes(_Info.Rows(0)("i.InfoID"))
                ' A BillState of 2 marks the loaded bill as cancelled through BCancel.
                If Fun.vNes(_Info.Rows(0)("BillState")) = 2 Then
                    BCancel = True
                Else
                    BCancel = False
                End If
                ' The flag is set before NewBillClick, so the reset runs with it on. The found
                ' bill is then loaded with LoadData.
                CheckIsSaveClick = True
                NewBillClick(sender, e)
                LoadData(ifoID)
                Exit Sub
            Else
                MessageBox.Show("已经是第一条记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45022")
        End Try
    End Sub

    ''' <summary>
    ''' Passes True to returnInfoID, so an unsaved bill (id 0 or less) uses max+1 as the bound. With
    ''' a maximum of 57, the query "InfoID&lt;58 ... desc" returns bill 57 itself.
    ''' </summary>
    Private Sub tsPre_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPre.Click
        Dim _Info As DataTable
        Try
            _Info = SelectRecord("Select top 1 * from S_Info i left join S_BillManager b on i.InfoID=b.InfoID " & _
                    " where b.BillState>=0 and i.FNoteID='" & Fun.NoteID & "' and i.InfoID<" & returnInfoID(ifoID, True) & " order by i.InfoID desc ").Tables(0)
            If _Info.Rows.Count > 0 Then
                ifoID = Fun.vNes(_Info.Rows(0)("i.InfoID"))
                If Fun.vNes(_Info.Rows(0)("BillState")) = 2 Then
                    BCancel = True
                Else
                    BCancel = False
                End If
                CheckIsSaveClick = True
                NewBillClick(sender, e)
                LoadData(ifoID)
                Exit Sub
            Else
                MessageBox.Show("已经是第一条记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45023")
        End Try
    End Sub

    ''' <summary>
    ''' Returns the nearest InfoID above the current one, in ascending order.
    ''' </summary>
    Private Sub tsNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsNext.Click
        Dim _Info As DataTable
        Try
            _Info = SelectRecord("Select top 1 * from S_Info i left join S_BillManager b on i.InfoID=b.InfoID " & _
                    "where b.BillState>=0 and i.FNoteID='" & Fun.NoteID & "' and i.InfoID>" & returnInfoID(ifoID) & " order by i.InfoID asc ").Tables(0)
            If _Info.Rows.Count > 0 Then
                ifoID = Fun.vNes(_Info.Rows(0)("i.InfoID"))
                If Fun.vNes(_Info.Rows(0)("BillState")) = 2 Then
                    BCancel = True
                Else
                    BCancel = False
                End If
                CheckIsSaveClick = True
                NewBillClick(sender, e)
                LoadData(ifoID)
                Exit Sub
            Else
                MessageBox.Show("已经是最后一条记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45024")
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same "InfoID &gt;" bound as tsNext but orders descending, so it returns the highest
    ''' InfoID for this note.
    ''' </summary>
    Private Sub tsLast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsLast.Click
        Dim _Info As DataTable
        Try
            _Info = SelectRecord("Select top 1 * from S_Info i left join S_BillManager b on i.InfoID=b.InfoID " & _
                    "where b.BillState>=0 and i.FNoteID='" & Fun.NoteID & "' and i.InfoID>" & returnInfoID(ifoID) & " order by i.InfoID desc ").Tables(0)
            If _Info.Rows.Count > 0 Then
                ifoID = Fun.vNes(_Info.Rows(0)("i.InfoID"))
                If Fun.vNes(_Info.Rows(0)("BillState")) = 2 Then
                    BCancel = True
                Else
                    BCancel = False
                End If
                CheckIsSaveClick = True
                NewBillClick(sender, e)
                LoadData(ifoID)
                Exit Sub
            Else
                MessageBox.Show("已经是最后一条记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45025")
        End Try
    End Sub

    ''' <summary>
    ''' Calls setInfoID before saveClick(False), so the save runs on the InfoID that setInfoID
    ''' prepares. The flag is set first, as in the navigation handlers.
    ''' </summary>
    Private Sub tsCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsCopy.Click

        Try
            setInfoID()
            CheckIsSaveClick = True
            saveClick(False)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45026")
        End Try
    End Sub

    ''' <summary>
    ''' Users who are not managers also need uDeleteBill permission; otherwise MsgInfo is shown and
    ''' nothing is deleted.
    ''' </summary>
    Private Sub tsDelBill_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDelBill.Click
        Dim _idata As Collection
        Try
            If Fun.Managers() = False Then
                If Fun.uDeleteBill() = False Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            If MessageBox.Show("确定要删除该单据？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Cancel Then
                Exit Sub
            End If
            _idata = New Collection
            ' Removes the data rows, the bill-manager row and the info row for the current ifoID.
            ' The bill number is also removed from S_BillNum, with single quotes in the number
            ' doubled.
            _idata.Add("delete from S_Data where FNoteID='" & Fun.NoteID & "' and InfoID=" & ifoID, Nothing, Nothing, Nothing)
            _idata.Add("delete from S_BillManager where FNoteID='" & Fun.NoteID & "' and InfoID=" & ifoID, Nothing, Nothing, Nothing)
            _idata.Add("delete from S_Info where FNoteID='" & Fun.NoteID & "' and InfoID=" & ifoID, Nothing, Nothing, Nothing)
            _idata.Add("delete from S_BillNum where FNoteID='" & Fun.NoteID & "' and FNoteNum='" & Replace(cbxBillNum.Text, "'", "''") & "'", Nothing, Nothing, Nothing)
            ' The success message appears only when ExecuteNonQuerys returns -1 or more. The form
            ' is reset afterwards either way.
            If ModCommon.ExecuteNonQuerys(_idata, ModCommon.oOlecon) > -1 Then
                MessageBox.Show("删除单据成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            CheckIsSaveClick = True
            NewBillClick(sender, e)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "45027")
        End Try
    End Sub
    ''' <summary>
    ''' 调用单据应用、单据汇总、单据定义
    ''' </summary>
    ''' <param name="_type"></param>
    ''' <remarks></remarks>
    Private Sub CallFrm(ByVal _type As eBType)
        Try
            Dim mFrm As Form = Nothing
            ' Only the Use, Summ and BDef values create a form. mFrm stays Nothing for any other
            ' value, and whatever ShowDialog then raises is caught and ignored.
            Select Case _type
                Case eBType.Use
                    mFrm = New FrmBillUse
                Case eBType.Summ
                    mFrm = New FrmSummary
                Case eBType.BDef
                    mFrm = New FrmBasicDef
            End Select
            mFrm.ShowDialog()
            ' Drops the dialog reference and forces a garbage collection after the modal form
            ' closes.
            mFrm = Nothing
            GC.Collect()
        Catch ex As Exception

        End Try
    End Sub
    Private Sub tsUse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsUse.Click
        CallFrm(eBType.Use)
    End Sub
    Private Sub tsSummary_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsSummary.Click
        CallFrm(eBType.Summ)

    End Sub
    Private Sub tscalc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tscalc.Click
        Calculator()
    End Sub

    Private Sub tsCheckExpress_Click(sender As Object, e As EventArgs) Handles tsCheckExpress.Click
        Call CallOnLineApp(AppTypes.SExpress)
    End Sub

    Private Sub tsInvoices_Click(sender As Object, e As EventArgs) Handles tsInvoices.Click
        Call CallOnLineApp(AppTypes.SInvoices)
    End Sub

    Private Sub tsBillToBase_Click(sender As Object, e As EventArgs) Handles tsBillToBase.Click
        On Error Resume Next

        ' Flips IsUpdateToBase, mirrors it on the menu check mark and stores it under
        ' "UpdateToBase" in the ini file. On Error Resume Next keeps later steps running if one
        ' step fails.
        If IsUpdateToBase Then
            IsUpdateToBase = False
        Else
            IsUpdateToBase = True
        End If
        tsBillToBase.Checked = IsUpdateToBase
        WriteIni("UpdateToBase", IsUpdateToBase)
    End Sub

    Private Sub tsPwdSeting_Click(sender As Object, e As EventArgs) Handles tsPwdSeting.Click
        On Error Resume Next
        Dim frm As New frmPayPassword
        frm.ShowDialog()
        ' Disposes the password dialog explicitly, because a form shown with ShowDialog is not
        ' disposed when it closes.
        frm.Dispose()
    End Sub

    Private Sub tsBasicDef_Click(sender As Object, e As EventArgs) Handles tsBasicDef.Click
        CallFrm(eBType.BDef)
    End Sub

    Private Sub tsDayInfo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDayInfo.Click
        Try
            Dim objfrmCNAccountScheme As New FrmCNAccountScheme()
            ' The account scheme form receives the current note ID as its mGuid.
            objfrmCNAccountScheme.mGuid = EvnoVan.Fun.NoteID
            objfrmCNAccountScheme.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    ''' <summary>
    ''' The journal-related properties are plain pass-throughs to their backing fields, with no
    ''' validation or side effects.
    ''' </summary>
    Public Property mIsJournalBuild() As Boolean
        Get
            Return _mIsJournalBuild
        End Get
        Set(ByVal value As Boolean)
            _mIsJournalBuild = value
        End Set
    End Property

    Public Property mJournalID() As Integer
        Get
            Return _mJournalID
        End Get
        Set(ByVal value As Integer)
            _mJournalID = value
        End Set
    End Property

    Public Property mJournalType() As Integer
        Get
            Return _mJournalType
        End Get
        Set(ByVal value As Integer)
            _mJournalType = value
        End Set
    End Property

    Public Property mJournalNoteGuid() As String
        Get
            Return _mJournalNoteGuid
        End Get
        Set(ByVal value As String)
            _mJournalNoteGuid = value
        End Set
    End Property

End Class
