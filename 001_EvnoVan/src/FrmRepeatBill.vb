Imports CommonClass.ModCommon

Public Class FrmRepeatBill
    ''' <summary>
    ''' Backing field for tNoteID, the key used to read, delete and insert this form's S_Repeat row.
    ''' </summary>
    Dim _tNoteID As String
    Public Property tNoteID() As String
        Get
            Return _tNoteID
        End Get
        Set(ByVal value As String)
            _tNoteID = value
        End Set
    End Property
    Private Sub btnCancle_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancle.Click
        Me.Close()
    End Sub

    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        confirmRepeat()
    End Sub

    ''' <summary>
    ''' Fills the two combo boxes from the template connection: property rows for Fun.NoteID are
    ''' split by FType, Date ones to cbDate and Currency ones to cbMoney, each showing FName and
    ''' holding FGuid as its value.
    ''' </summary>
    Private Sub LoadControlGuid()
        Try
            Dim sqlstr As String
            Dim tb As DataTable
            Dim dr() As DataRow '定义datarow
            '加载属性
            sqlstr = "Select FGuid,FName,FType From S_PartProperty where FIsDel=0 And FNoteID ='" & Fun.NoteID & "'"
            tb = SelectRecord(sqlstr, ConnType.Template, True).Tables(0) '获取指定源 
            If tb IsNot Nothing Then
                dr = tb.Select("FType='Date'")
                Dim tbNew As DataTable = Fun.getDrReturnDt(dr, tb) '将datarow的数据存入新的datatable
                ' An empty row at position 0 lets a combo show no selection when a note has no
                ' date or currency property chosen.
                tbNew.Rows.InsertAt(tbNew.NewRow(), 0)
                cbDate.DataSource = tbNew
                cbDate.DisplayMember = "FName"
                cbDate.ValueMember = "FGuid"

                dr = tb.Select("FType='Currency'")
                tbNew = Fun.getDrReturnDt(dr, tb) '将datarow的数据存入新的datatable
                tbNew.Rows.InsertAt(tbNew.NewRow(), 0)
                cbMoney.DataSource = tbNew
                cbMoney.DisplayMember = "FName"
                cbMoney.ValueMember = "FGuid"
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Restores the saved settings from the first S_Repeat row for tNoteID; with no row, the
    ''' controls keep their designer defaults.
    ''' </summary>
    Sub LoadSet()
        Try
            Dim strSql As String
            Dim tb As DataTable

            strSql = "Select * from S_Repeat where FNoteID='" & tNoteID & "'"

            tb = SelectRecord(strSql, ConnType.DATA, True).Tables(0)
            If tb IsNot Nothing Then
                If tb.Rows.Count > 0 Then
                    dtpBegin.Value = Convert.ToDateTime(Fun.Nes(tb.Rows(0).Item("FBegDate")))
                    dtpEnd.Value = Convert.ToDateTime(Fun.Nes(tb.Rows(0).Item("FEndDate")))
                    txtNum.Text = Convert.ToDouble(Fun.vNes(tb.Rows(0).Item("FMoney")))
                    ' These values select entries only if they match an FGuid already loaded by
                    ' LoadControlGuid, so that method must run first.
                    cbDate.SelectedValue = Fun.Nes(tb.Rows(0).Item("FDateGuid"))
                    cbMoney.SelectedValue = Fun.Nes(tb.Rows(0).Item("FMoneyGuid"))
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Replaces the setting by deleting any existing S_Repeat rows for tNoteID and then inserting
    ''' one new row; the insert is tried only if the delete succeeds.
    ''' </summary>
    Sub confirmRepeat()
        Try
            Dim strSql As String
            strSql = "Delete from S_Repeat where FNoteID='" & tNoteID & "'"
            If ExecuteQuerys(strSql, ConnType.DATA, True) Then
                strSql = "Insert into S_Repeat(FBegDate,FEndDate,FMoney,FNoteID,FDateGuid,FMoneyGuid) values ('" & dtpBegin.Value & "','" & dtpEnd.Value & "' ," & Fun.vNes(txtNum.Text.Trim) & ",'" & tNoteID & "','" & cbDate.SelectedValue & "','" & cbMoney.SelectedValue & "')"
                If ExecuteQuerys(strSql, ConnType.DATA, True) Then
                    ' On a form shown with ShowDialog, setting DialogResult closes it and returns
                    ' OK to the caller.
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Exit Sub
                End If
            End If
            ' Reached when either statement reports failure, leaving the form open.
            MessageBox.Show("保存设置失败。", "信息提示", MessageBoxButtons.OK)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub FrmRepeatBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Combo lists are bound before LoadSet so its SelectedValue assignments have items to
        ' match.
        LoadControlGuid()
        LoadSet()
    End Sub


End Class
