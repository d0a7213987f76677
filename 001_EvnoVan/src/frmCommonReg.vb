''' <summary>
''' Offline registration from frmReg: shows this machine's code and takes a licence code. No key is
''' accepted here (there is no licence check to pass one to), so every code is refused.
''' </summary>
Friend Class frmCommonReg : Inherits Form
    ''' <summary>
    ''' txtSoftCode shows this machine's code read-only, for the user to pass on; txtRegCode takes
    ''' the licence code.
    ''' </summary>
    Private txtSoftCode As New TextBox, txtRegCode As New TextBox
    ''' <summary>
    ''' WithEvents lets btnOK_Click bind through Handles.
    ''' </summary>
    Private WithEvents btnOK As New Button, btnCancel As New Button

    Public Sub New()
        Me.Text = "离线注册"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False : Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(330, 130)
        Dim l1 As New Label With {.Text = "机器码：", .Location = New Point(12, 18), .AutoSize = True}
        Dim l2 As New Label With {.Text = "注册码：", .Location = New Point(12, 52), .AutoSize = True}
        txtSoftCode.SetBounds(80, 14, 235, 21) : txtSoftCode.ReadOnly = True
        txtRegCode.SetBounds(80, 48, 235, 21)
        btnOK.Text = "注册" : btnOK.SetBounds(150, 90, 75, 25)
        ' Cancel closes the dialog through its DialogResult, and as CancelButton also through Esc.
        ' The register button has no DialogResult, so the dialog stays open after either message.
        btnCancel.Text = "取消" : btnCancel.SetBounds(240, 90, 75, 25) : btnCancel.DialogResult = DialogResult.Cancel
        Me.Controls.AddRange(New Control() {l1, l2, txtSoftCode, txtRegCode, btnOK, btnCancel})
        Me.CancelButton = btnCancel
    End Sub

    Private Sub frmCommonReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' The machine code is filled in when the form loads, from mdlReg.getSoftwareCode.
        txtSoftCode.Text = mdlReg.getSoftwareCode
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If txtRegCode.Text.Trim = "" Then
            MessageBox.Show("请输入注册码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            txtRegCode.Focus()
            Exit Sub
        End If
        ' A non-empty code reaches this warning without any check and is selected for re-entry.
        MessageBox.Show("注册码无效，注册失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        txtRegCode.SelectAll()
        txtRegCode.Focus()
    End Sub
End Class
