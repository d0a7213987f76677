' Provides a dialog for adding or renaming one voucher word in table S_CNVoucher. Before showing
' it, the caller sets mUpdate and, for an edit, mFID. Load then copies that row's FVoucher into
' the text box. OK rejects empty or already stored text, then runs an UPDATE by FID or an INSERT.
' It sets DialogResult to OK only when ExecuteQuerys reports success, so the caller can tell a
' saved change from a closed dialog.
Imports CommonClass.ModCommon

Public Class FrmCNvoucherEdit
    ''' <summary>
    ''' -1 stands for no row chosen; the value is read only when mUpdate is True.
    ''' </summary>
    Private _mFID As Integer = -1
    Public Property mFID() As Integer
        Get
            Return _mFID
        End Get
        Set(ByVal value As Integer)
            _mFID = value
        End Set
    End Property
    Private _mUpdate As Boolean = False '是否更新
    Public Property mUpdate() As Boolean
        Get
            Return _mUpdate
        End Get
        Set(ByVal value As Boolean)
            _mUpdate = value
        End Set
    End Property

    Private Sub FrmCNvoucherEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' In add mode nothing is loaded and the box starts empty.
            If mUpdate = True Then
                Dim strSQL As String = "Select * from S_CNVoucher where FID=" & mFID & ""  '取凭证字
                Dim dt As DataTable = SelectRecord(strSQL).Tables(0)
                If dt Is Nothing Then
                    Exit Sub
                End If
                ' If no row has this FID, the box stays blank and no message is shown.
                If dt.Rows.Count <= 0 Then
                    Exit Sub
                End If
                txtVoucher.Text = Nes(dt.Rows(0).Item("FVoucher"))
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNV007")
        End Try
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        '关闭窗体
        Me.Close()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim strSQL As String = ""
            Dim dt As DataTable = Nothing
            ' The check uses trimmed text, so input made only of spaces counts as empty; the same
            ' trimmed text is what gets searched and saved.
            If txtVoucher.Text.Trim = "" Then
                MessageBox.Show("凭证字不能为空，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            strSQL = "Select * from S_CNVoucher where FVoucher='" & CheckSQL(txtVoucher.Text.Trim) & "'"    '查重
            dt = SelectRecord(strSQL).Tables(0)
            If dt Is Nothing Then
                Exit Sub
            End If
            ' Any stored row with the same text stops the save, in both add and edit mode.
            If dt.Rows.Count > 0 Then
                MessageBox.Show("存在相同的凭证字，请重新输入。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If mUpdate = True Then
                strSQL = "Update S_CNVoucher set FVoucher='" & CheckSQL(txtVoucher.Text.Trim) & "' where FID=" & mFID & ""  '更新
            Else
                strSQL = "Insert into S_CNVoucher(FVoucher) values ('" & CheckSQL(txtVoucher.Text.Trim) & "')"  '新增
            End If
            Dim blnOK As Boolean = ExecuteQuerys(strSQL)
            ' On failure DialogResult is left unset, so the dialog stays open for another try.
            If blnOK = True Then
                Me.DialogResult = Windows.Forms.DialogResult.OK  '操作成功，返回OK
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CNV008")
        End Try
    End Sub
End Class
