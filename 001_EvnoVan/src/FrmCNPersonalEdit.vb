Imports CommonClass.ModCommon

Public Class FrmCNPersonalEdit
    ''' <summary>
    ''' Defaults to add mode. A caller must set this to False before the form loads to open an
    ''' existing record for editing.
    ''' </summary>
    Private _IsperAdd As Boolean = True
    Property IsperAdd() As Boolean
        Get
            Return _IsperAdd
        End Get
        Set(ByVal value As Boolean)
            _IsperAdd = value
        End Set
    End Property
    ''' <summary>
    ''' Only read in edit mode: it filters the Load query and is the WHERE key of the Update
    ''' statement.
    ''' </summary>
    Private _pID As Integer = -1
    Property pID() As Integer
        Get
            Return _pID
        End Get
        Set(ByVal value As Integer)
            _pID = value
        End Set
    End Property

    ''' <summary>
    ''' The owning list form. After each successful save its loadInfo is called so the list reflects
    ''' the change.
    ''' </summary>
    Private _mPer As FrmCNPersonal
    Property mPer() As FrmCNPersonal
        Get
            Return _mPer
        End Get
        Set(ByVal value As FrmCNPersonal)
            _mPer = value
        End Set
    End Property

    Private Sub FrmCNPersonalEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' In edit mode the person row is joined to its department so the department name and
            ' ID can fill txtDep. Because it is a left join, a row with no matching department
            ' still loads.
            If IsperAdd = False Then
                Dim strA As String = "Select * from S_CNPersonal p left join S_CNDepartment d on p.FDepartID=d.FID where p.FID=" & pID & ""
                Dim ds As DataTable = CommonClass.ModCommon.SelectRecord(strA).Tables(0)
                ' If no row matches pID, the fields stay empty and the form still opens in edit
                ' mode.
                If ds Is Nothing Then Exit Sub
                If ds.Rows.Count <= 0 Then Exit Sub
                txtDep.Text = Fun.Nes(ds.Rows(0).Item("FDepartMent"))
                txtDep.Tag = Fun.Nes(ds.Rows(0).Item("FDepartID"))
                txtPerName.Text = Fun.Nes(ds.Rows(0).Item("FPerName"))
                txtInfo.Text = Fun.Nes(ds.Rows(0).Item("FRemark"))
                txtNum.Text = Fun.Nes(ds.Rows(0).Item("FPerNum"))
                ' The number is locked because the Update statement never writes FPerNum. The
                ' duplicate-number check also runs only when adding.
                txtNum.Enabled = False
                btnAdd.Text = "修改(&M)"
                ' Editing saves one record, so the keep-open option is switched off and hidden.
                cbContinue.Checked = False
                cbContinue.Visible = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP009")
        End Try

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim strA As String = ""
            Dim strNum As String = txtNum.Text.Trim
            Dim strArea As String = txtPerName.Text.Trim
            Dim strInfo As String = txtInfo.Text.Trim
            Dim intDep As Integer = CInt(Fun.vNes(txtDep.Tag))
            Dim ds As DataTable = Nothing
            ' Validation runs as name, then number, then department. It stops at the first empty
            ' field.
            If strArea = "" Then
                MessageBox.Show("职员名称不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPerName.Focus()
                Exit Sub
            End If
            If strNum = "" Then
                MessageBox.Show("职员编号不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNum.Focus()
                Exit Sub
            End If
            ' The department is checked by its displayed text. The ID sent to SQL comes from
            ' txtDep.Tag, set by btnDep_Click or Load.
            If txtDep.Text.Trim = "" Then
                MessageBox.Show("请选择所属部门。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Uniqueness of FPerNum is checked against all rows only before an insert. For
            ' example, entering an existing number shows a message and writes nothing.
            If IsperAdd Then
                strA = "Select * from S_CNPersonal where FPerNum='" & CheckSQL(strNum) & "'"
                ds = SelectRecord(strA).Tables(0)
                If ds IsNot Nothing Then
                    If ds.Rows.Count > 0 Then
                        MessageBox.Show("已存在相同的职员编号，请重新设置。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Exit Sub
                    End If
                End If

                strA = "Insert into S_CNPersonal(FDepartID,FPerName,FRemark,FPerNum) values (" & intDep & ",'" & CheckSQL(strArea) & "','" & CheckSQL(strInfo) & "','" & CheckSQL(strNum) & "')"
            Else
                strA = "Update S_CNPersonal set FDepartID=" & intDep & ",FPerName='" & CheckSQL(strArea) & "',FRemark='" & CheckSQL(strInfo) & "' where FID=" & pID & ""
            End If

            ' If the statement fails, nothing is reset and the form keeps the entered values.
            If ExecuteQuerys(strA) Then
                ' With "continue" checked, DialogResult is left unset so the modal form stays open
                ' for the next entry. Otherwise OK closes it.
                If cbContinue.Checked = False Then
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                End If
                If mPer IsNot Nothing Then
                    mPer.loadInfo()
                End If
                txtDep.Text = ""
                ' Resets the department ID along with its text so the next entry must pick a
                ' department again.
                txtDep.Tag = -1
                txtInfo.Text = ""
                txtPerName.Text = ""
                txtNum.Text = ""
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP010")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub btnDep_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDep.Click
        Try
            Dim frmDep As New FrmCNDepartment
            ' GetValue is set before the department form opens modally. On OK, its SetValue text
            ' and ValueID are copied into txtDep, which btnAdd_Click later reads.
            frmDep.GetValue = True
            If frmDep.ShowDialog() = Windows.Forms.DialogResult.OK Then
                txtDep.Text = frmDep.SetValue
                txtDep.Tag = frmDep.ValueID
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP011")
        End Try
    End Sub
End Class
