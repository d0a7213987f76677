' Shows this machine's software code from mdlReg.getSoftwareCode and reports the license that
' mdlReg.ReadLicFile returns. On load the code is filled in first, because LoadLicInfo compares
' the license against it. Only a successful read hides the registration buttons and shows the
' detail labels. User and date text are filled in only when the license's SoftCode also matches
' the displayed code. The common-register button opens frmCommonReg modally, then closes this
' form.
Imports System.Management
Imports CommonClass
Friend Class frmReg

    Private Sub cmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCopy.Click
        On Error Resume Next
        ' Passing True keeps the text on the clipboard after the application exits.
        If txtSoftCode.Text <> "" Then Clipboard.SetDataObject(txtSoftCode.Text, True)
        MessageBox.Show("已成功复制到粘贴板！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

    Private Sub frmReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            ' This must be set before LoadLicInfo, which checks the license's SoftCode against
            ' this text.
            txtSoftCode.Text = mdlReg.getSoftwareCode

            LoadLicInfo()

            cmdCopy.Focus()
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub LoadLicInfo()
        Try
            btnCommonReg.Visible = True
            btnReg.Visible = True
            labSid.Visible = False
            labPeriod.Visible = False
            labUser.Visible = False
            labDate.Visible = False

            System.Windows.Forms.Control.CheckForIllegalCrossThreadCalls = False

            ' Any failure here or below is caught, logged, and reported through labStatus.
            Dim rs As LicInfo = mdlReg.ReadLicFile()

            labStatus.ForeColor = Color.IndianRed
            Select Case rs.Result
                Case ReadLicResult.CheckError
                    labStatus.Text = "授权文件解析失败"
                Case ReadLicResult.HostError
                    labStatus.Text = "授权文件无效"
                Case ReadLicResult.NoExist
                    labStatus.Text = "未授权"
                Case ReadLicResult.ReadError
                    labStatus.Text = "无法读取授权文件"
                Case ReadLicResult.Success
                    btnCommonReg.Visible = False
                    btnReg.Visible = False
                    labSid.Visible = True
                    labPeriod.Visible = True
                    labUser.Visible = True
                    labDate.Visible = True
                    labStatus.ForeColor = Color.Blue
            End Select

            ' If the license was issued for a different code, this stops here, and the labels keep
            ' whatever text they already had.
            If rs.Result <> ReadLicResult.Success OrElse rs.SoftCode <> txtSoftCode.Text.Trim Then
                Exit Sub
            End If

            Dim nowTime As DateTime = Now
            Dim nnow As String = nowTime.ToString("yyyyMMdd")
            ' Dates are compared as yyyyMMdd strings. Since they are fixed-width digits, text
            ' order matches date order, and both end dates count as valid.
            If nnow < rs.bDate Then
                labStatus.Text = "授权信息不正常"
            ElseIf nnow > rs.eDate Then
                labStatus.Text = "授权已过期"
            Else
                labStatus.Text = "已授权"
            End If
            labUser.Text = rs.UserName

            Dim str As String = rs.bDate
            ' The date needs at least 8 characters. A shorter one throws, and the catch then shows
            ' the read-error status. For example, yyyyMMdd becomes yyyy年MM月dd日.
            str = str.Substring(0, 4) & "年" & str.Substring(4, 2) & "月" & str.Substring(6, 2) & "日"
            labDate.Text = str

            str = rs.eDate
            str = str.Substring(0, 4) & "年" & str.Substring(4, 2) & "月" & str.Substring(6, 2) & "日"
            labDate.Text = labDate.Text & "-" & str

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            labStatus.Text = "读取授权文件发生错误"
        End Try
    End Sub

    Private Sub btnReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnReg.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnCommonReg_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCommonReg.Click
        Try
            Dim frm As New frmCommonReg
            frm.ShowDialog()
            frm.Dispose()
            ' This form closes whatever happened in the registration dialog, so it must be
            ' reopened to show the new status.
            Me.Close()
        Catch ex As Exception

        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
