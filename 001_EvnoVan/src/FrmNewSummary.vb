' Dialog for adding or renaming one entry in the S_Summary table of common summary texts. The
' constructor sets the mode, the row ID and the starting text. The Load handler shows that text
' when renaming. The OK handler checks the input, rejects a duplicate, writes the row and logs the
' result. It then reloads the FrmSummary given through frmUseNew and reselects the row index given
' through selectChoose, so a caller that wants its list refreshed sets both before showing the
' form.
Imports CommonClass.ModCommon
Public Class FrmNewSummary

    ''' <summary>
    ''' Compared with "add" or "update". With any other value, OK writes nothing but still refreshes
    ''' the caller and closes.
    ''' </summary>
    Private billStaus As String
    Private ds As DataSet
    Private sID As Integer
    Private nstr As String

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub
    Private _frmUse As FrmSummary = Nothing
    Public Property frmUseNew()
        Get
            Return _frmUse
        End Get
        Set(ByVal value)
            _frmUse = value
        End Set
    End Property

    Private sChoose As Integer
    Public Property selectChoose()
        Get
            Return sChoose
        End Get
        Set(ByVal value)
            sChoose = value
        End Set
    End Property

    Public Sub New(ByVal state As String, Optional ByVal ID As Integer = 0, Optional ByVal str As String = "")

        ' 该调用是 Windows 窗体设计器所必需的。
        Call InitializeComponent()

        ' 在函数 InitializeComponent 调用之后添加任何初始化。
        billStaus = state
        sID = ID
        nstr = str
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If txtName.Text.Trim = "" Then
                MessageBox.Show("请输入" & "常用摘要。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                txtName.Focus()
                Exit Sub
            End If

            ' The duplicate check runs in both modes. In update mode, saving unchanged text
            ' matches its own row and stops here.
            Dim cbds As DataSet = SelectRecord("Select Context From S_Summary Where Context='" & CheckSQL(txtName.Text.Trim) & "'", ConnType.DATA, True)
            ' A Nothing result leaves silently and keeps the dialog open.
            If cbds Is Nothing Then
                Exit Sub
            ElseIf cbds.Tables(0).Rows.Count > 0 Then
                MessageBox.Show("存在相同的摘要名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If billStaus = "add" Then
                If Not ExecuteQuerys("insert into S_Summary (Context) values ('" & CheckSQL(txtName.Text.Trim) & "')", ConnType.DATA, False) Then
                    MessageBox.Show("添加常用摘要失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Save_Logs(LogMsgType.BaseAddSummary, eStatusType.Failure)
                    Exit Sub
                End If
                Save_Logs(LogMsgType.BaseAddSummary, eStatusType.Success)
            ElseIf billStaus = "update" And sID <> 0 Then
                If Not ExecuteQuerys("update S_Summary set Context='" & CheckSQL(txtName.Text.Trim) & "' where ID=" & sID & "", ConnType.DATA, False) Then
                    MessageBox.Show("修改常用摘要失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Save_Logs(LogMsgType.BaseModSummary, eStatusType.Failure)
                    Exit Sub
                End If
                Save_Logs(LogMsgType.BaseModSummary, eStatusType.Success)
            End If

            If _frmUse IsNot Nothing Then
                _frmUse.BillLoadInfo()
                ' An index of 0 means no explicit reselection, so the first row is never
                ' reselected here.
                If sChoose <> 0 Then
                    _frmUse.dgvInfo.Rows(sChoose).Selected = True
                End If
            End If

            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "73004", "", "")
            ' Any state other than "update" is logged as an add failure.
            Save_Logs(If(billStaus = "update", LogMsgType.BaseModSummary, LogMsgType.BaseAddSummary), eStatusType.Failure)
        End Try
    End Sub

    Private Sub FrmBillUseNew_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Prefills only in update mode with non-empty text. Add mode always starts blank.
        If billStaus = "update" And nstr <> "" Then
            txtName.Text = nstr
        End If
    End Sub

End Class
