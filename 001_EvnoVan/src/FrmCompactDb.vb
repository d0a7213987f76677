' Lets the user pick a data or template file and compacts it, keeping the chosen path between
' runs. On load the text box is filled from the CompactdbPath ini setting, and btnPath_Click lets
' the user browse instead of typing. StartCopy_Click calls CheckPath, which checks the path and
' also saves it, then passes the trimmed path to Access.CompactDatabase and records the result
' with Fun.Save_Logs as a DataRepair entry.
Imports CommonClass.ModCommon
Imports System.IO
Imports CommonClass.mdlMain_Pwd
Imports CommonClass
Imports EvnoVan.mdlMain
Public Class FrmCompactDb

    Public Sub New()
        InitializeComponent()
        '增加界面图片
        Me.Icon = GetIcon()
    End Sub

    Private Sub FrmCompactDb_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try

            ' Section is set to "ini" before every ReadIni and WriteIni call in this form, so the
            ' CompactdbPath key is always read and written under the same Section value.
            Section = "ini"
            Me.txtPath.Text = ReadIni("CompactdbPath", "")
            Me.StartCopy.Enabled = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Returns True only for a non-blank path to an existing file; input of only spaces counts as
    ''' blank and puts focus back in the text box. The path is written to CompactdbPath only when it
    ''' passes, so a mistyped path never replaces the stored one.
    ''' </summary>
    Private Function CheckPath() As Boolean
        Try
            If Trim(Me.txtPath.Text) = "" Then
                MessageBox.Show("文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPath.Focus()
                Return False
            ElseIf Not System.IO.File.Exists(Trim(Me.txtPath.Text)) Then
                MessageBox.Show("文件""" & Trim(Me.txtPath.Text) & """不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else

                Section = "ini"
                WriteIni("CompactdbPath", Trim(Me.txtPath.Text))
                Return True
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try

    End Function

    Private Sub StartCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCopy.Click
        Try
            If Not CheckPath() Then Return
            Try
                Me.Cursor = Cursors.WaitCursor
                Dim objAccess As New Access
                ' A False result shows an error and keeps the form open for another try, while an
                ' exception is logged as a DataRepair failure.
                If Not objAccess.CompactDatabase(Trim(Me.txtPath.Text)) Then

                    MessageBox.Show("数据修复出错。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Cursor = Cursors.Default
                    Return
                End If

            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                Fun.Save_Logs(Fun.LogMsgType.DataRepair, Fun.eStatusType.Failure)
                Me.Cursor = Cursors.Default
                Return
            End Try
            Fun.Save_Logs(Fun.LogMsgType.DataRepair, Fun.eStatusType.Success)
            Me.Cursor = Cursors.Default
            MessageBox.Show("数据修复完毕。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After success the start button is disabled, so a second run needs the form reopened,
            ' and DialogResult OK reports completion to a ShowDialog caller.
            Me.StartCopy.Enabled = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            Fun.Save_Logs(Fun.LogMsgType.DataRepair, Fun.eStatusType.Failure)
        End Try
    End Sub

    Private Sub StopCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCopy.Click
        Me.Close()
    End Sub

    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Try
            Dim objOpenFile As New OpenFileDialog
            With objOpenFile
                Section = "ini"
                .Title = "修复数据"
                ' DefaultExt DB is added when the user types a name without an extension.
                .Filter = "数据文件 (*.DB)|*.DB|模板文件 (*.EvnoVan)|*.EvnoVan"
                .DefaultExt = "DB"
                .CheckFileExists = True
                .InitialDirectory = ReadIni("CompactdbPath", "")
            End With

            If objOpenFile.ShowDialog() <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            Else
                Me.txtPath.Text = objOpenFile.FileName
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
