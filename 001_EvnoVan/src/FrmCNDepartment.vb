Imports CommonClass.ModCommon
''' <summary>
''' Keeps the department list in table S_CNDepartment and can also return a chosen department to the
''' form that opened it. On load, loadDep binds the table to the list box. Add, rename and delete
''' run SQL through the shared helpers and call loadDep again after each successful write. ExistName
''' blocks duplicate names, and delete is refused while staff rows in S_CNPersonal still point at
''' the department. When a caller sets GetValue before showing the form, double-click or OK copies
''' the selected name and FID into SetValue and ValueID, then sets DialogResult to OK.
''' </summary>
Public Class FrmCNDepartment
    ''' <summary>
    ''' The caller sets this before showing the form, and a selection is copied into SetValue and
    ''' ValueID only when it is True.
    ''' </summary>
    Private _GetValue As Boolean = False
    Private _SetValue As String
    ''' <summary>
    ''' Stays -1 until a department is returned, so -1 tells the caller nothing was picked.
    ''' </summary>
    Private _ValueID As Integer = -1

    ''' <summary>
    ''' 是否获取值
    ''' </summary>
    Public Property GetValue() As Boolean
        Get
            Return _GetValue
        End Get
        Set(ByVal value As Boolean)
            _GetValue = value
        End Set
    End Property

    ''' <summary>
    '''设置值
    ''' </summary>
    Public Property SetValue() As String
        Get
            Return _SetValue
        End Get
        Set(ByVal value As String)
            _SetValue = value
        End Set
    End Property
    ''' <summary>
    ''' valuemember
    ''' </summary>
    Public Property ValueID() As Integer
        Get
            Return _ValueID
        End Get
        Set(ByVal Value As Integer)
            _ValueID = Value
        End Set
    End Property

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub FrmCNDepartment_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call loadDep()
    End Sub

    Private Sub loadDep()
        Try
            ' Clearing the binding first lets the list rebind to a freshly queried table after
            ' each add, rename or delete.
            Me.lbDepartment.DataSource = Nothing
            Dim dt As DataTable
            Dim ssql As String = "Select * from S_CNDepartment"
            dt = SelectRecord(ssql, ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then Exit Sub
            ' FDepartMent is shown and FID is the value, so SelectedValue later supplies the ID
            ' used for delete, update and picking.
            Me.lbDepartment.DataSource = dt
            Me.lbDepartment.DisplayMember = "FDepartMent"
            Me.lbDepartment.ValueMember = "FID"
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP004", "", "")
        End Try

    End Sub

    Private Sub btnAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAdd.Click
        Try
            Dim ssql As String
            Dim sname As String = Me.txtName.Text.Trim
            ' A blank or whitespace-only name is ignored without a message.
            If sname = "" Then Exit Sub
            If ExistName(sname) Then
                MessageBox.Show("已存在相同的部门名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            ' Only the name is inserted, so FID is not supplied here; the name is passed through
            ' CheckSQL first.
            ssql = "Insert into S_CNDepartment(FDepartMent) values ('" & CheckSQL(sname) & "')"
            If ExecuteQuerys(ssql, ConnType.DATA, True) Then
                ' The list is reloaded and the text box cleared only when the insert reports
                ' success.
                Call loadDep()
                Me.txtName.Text = ""
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP005", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True when a row has exactly this name. It also returns True when the query throws,
    ''' so add and rename are then refused.
    ''' </summary>
    Private Function ExistName(ByVal _sname As String) As Boolean
        Dim dt As DataTable
        Try
            dt = SelectRecord("Select * from S_CNDepartment where FDepartMent='" & CheckSQL(_sname) & "'", ConnType.DATA, True).Tables(0)
            If dt Is Nothing Then
                Return False
            ElseIf dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return True
        End Try
    End Function

    Private Sub lbDepartment_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDepartment.Click
        ' Puts the clicked name into the text box so it can be edited and saved with Update.
        Me.txtName.Text = Me.lbDepartment.Text
    End Sub

    Private Sub btnDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDel.Click
        Try
            If Me.lbDepartment.SelectedValue Is Nothing Then Exit Sub
            ' Any S_CNPersonal row whose FDepartID equals the selected FID blocks the delete. If
            ' no DataSet comes back, nothing is deleted.
            Dim ds As DataSet = SelectRecord("select * from S_CNPersonal Where FDepartID=" & Me.lbDepartment.SelectedValue & "", ConnType.DATA, True)
            If ds Is Nothing Then
                Exit Sub
            End If
            If ds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("在该部门下有所属职员信息，不能删除！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If
            Dim ssql As String = "Delete from S_CNDepartment where FID=" & Me.lbDepartment.SelectedValue & ""
            If ExecuteQuerys(ssql, ConnType.DATA, True) Then
                Call loadDep()
                Me.txtName.Text = ""
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP006", "", "")
        End Try
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Try
            ' The ID is read here at click time, so the rename targets the row that was selected
            ' when Update was pressed.
            Dim sID As String = Me.lbDepartment.SelectedValue
            Dim sname As String = Me.txtName.Text.Trim
            If sname = "" Then Exit Sub
            ' The exact new name is checked, so saving a name unchanged is reported as a
            ' duplicate.
            If ExistName(sname) Then
                MessageBox.Show("已存在相同的部门名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Me.lbDepartment.SelectedValue Is Nothing Then Exit Sub
            If ExecuteQuerys("Update S_CNDepartment set FDepartMent='" & CheckSQL(sname) & "' where FID=" & sID & "", ConnType.DATA, True) Then
                Call loadDep()
                ' After the reload, the first item starting with the new name is reselected. For
                ' example, renaming to "Sales" selects "Sales East" if that item comes first.
                Me.lbDepartment.SelectedIndex = Me.lbDepartment.FindString(Me.txtName.Text.Trim)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP007", "", "")
        End Try
    End Sub

    Private Sub lbDepartment_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbDepartment.DoubleClick
        Try
            If Me.lbDepartment.SelectedValue Is Nothing Then Exit Sub
            ' Without GetValue the form still returns OK but leaves SetValue and ValueID
            ' untouched.
            If GetValue Then
                SetValue = Me.lbDepartment.Text
                ValueID = Me.lbDepartment.SelectedValue
            End If
            ' Setting DialogResult closes a form shown with ShowDialog and hands OK back to the
            ' caller.
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNP008", "", "")
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' The OK button reuses the double-click handler, so both return a selection the same way.
        lbDepartment_DoubleClick(sender, e)
    End Sub
End Class
