' Shows bank account records from S_CNBankInfo in a grid and lets the user add, modify or delete
' them. Add and modify open FrmCNBankInfoEdit as a modal dialog and pass it this form through
' mCNBankInfo; modify also passes the row's FID and sets mUpdate. loadInfo fills the grid on load
' and refills it after a successful modify or delete.
Imports CommonClass
Public Class FrmCNBankInfo

    Private Sub tsClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsClose.Click
        Me.Close()
    End Sub

    Private Sub tsAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsAdd.Click
        Try
            ' Unlike modify, add does not reload the grid after the dialog closes.
            Dim myEditFrom As FrmCNBankInfoEdit = New FrmCNBankInfoEdit
            myEditFrom.mCNBankInfo = Me
            myEditFrom.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub FrmCNBankInfo_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        loadInfo()
    End Sub

    Public Sub loadInfo()
        Try
            ' The columns are aliased to Chinese captions so the bound grid shows them as headers.
            ' FID is selected only to identify rows and is hidden after binding.
            Dim strSql As String = "Select FID,FCompany as 公司名称,FBank as 开户银行," & _
                "FBankAcct as 银行账号,FProvince as 省,FCity as 市 from S_CNBankInfo "

            Dim dt As DataTable = ModCommon.SelectRecord(strSql, ModCommon.ConnType.DATA, True).Tables(0)
            dgvBankInfo.DataSource = dt
            dgvBankInfo.Columns("FID").Visible = False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsMod_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsMod.Click
        Try
            For x As Integer = 0 To dgvBankInfo.Rows.Count - 1
                If dgvBankInfo.Rows(x).Selected Then
                    Dim myEditFrom As FrmCNBankInfoEdit = New FrmCNBankInfoEdit
                    ' Only the first selected row whose dialog returns OK is handled. If the
                    ' dialog is cancelled, the loop goes on and opens an editor for the next
                    ' selected row, if there is one.
                    myEditFrom.mBankID = CInt(dgvBankInfo.Rows(x).Cells("FID").Value)
                    myEditFrom.mUpdate = True
                    myEditFrom.mCNBankInfo = Me
                    myEditFrom.cbContinue.Visible = False
                    myEditFrom.Text = "银行资料-修改"
                    If myEditFrom.ShowDialog = Windows.Forms.DialogResult.OK Then
                        loadInfo()
                        Return
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    Private Sub tsDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDel.Click
        Try
            For x As Integer = 0 To dgvBankInfo.Rows.Count - 1
                If dgvBankInfo.Rows(x).Selected Then
                    ' Confirmation is asked once per selected row. The first confirmed row is
                    ' deleted and the method returns, while Cancel moves on to the next selected
                    ' row.
                    If MessageBox.Show("您确定要删除这条记录吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Information) = Windows.Forms.DialogResult.OK Then
                        DeleteRows(CInt(dgvBankInfo.Rows(x).Cells("FID").Value))
                        loadInfo()
                        Return
                    End If
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
    Private Sub DeleteRows(ByVal _fid As Integer)
        Try
            ' The ID is an Integer, so it is concatenated into the SQL as a numeric literal. The
            ' result of ExecuteQuerys is ignored, so the caller reloads even if the delete fails.
            Dim strSql As String = "Delete from S_CNBankInfo where FID=" & _fid & ""
            ModCommon.ExecuteQuerys(strSql, ModCommon.ConnType.DATA, True)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub
End Class
