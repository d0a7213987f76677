' Copies the application's database file, MainPath & "ini\" & dbName, into a folder the user
' chooses, and can compact it first when rbcom is checked. The folder is kept in the DBBackPath
' ini setting: it is loaded into the text box on open and saved again by CheckPath.
' StartCopy_Click runs CheckPath, then the optional compaction, then Out_Data for the copy, and
' logs the outcome as a DataBackUp entry with Save_Logs.
Imports CommonClass.ModCommon
Imports CommonClass
Imports System.IO
Imports System.Security.Cryptography
Imports CommonClass.mdlMain_Pwd
Imports EvnoVan.mdlMain
Imports EvnoVan.Fun
Public Class FrmDBBack

    Public Sub New()
        InitializeComponent()
        '增加界面图片
        Me.Icon = GetIcon()
    End Sub

    Private Sub FrmdbBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        Try
            Section = "ini"
            Me.txtPath.Text = ReadIni("DBBackPath", "")
            Me.StartCopy.Enabled = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Unlike the repair form, this checks for an existing directory, not a file. Any exception,
    ''' including one thrown by WriteIni, is shown as an invalid-path message and stops the backup.
    ''' </summary>
    Private Function CheckPath() As Boolean
        Try

            If Trim(Me.txtPath.Text) = "" Then
                MessageBox.Show("备份文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPath.Focus()
                Return False
            ElseIf System.IO.Directory.Exists(Trim(Me.txtPath.Text)) = False Then

                MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            Else

                Section = "ini"
                WriteIni("DBBackPath", Trim(Me.txtPath.Text))
                Return True

            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    Private Sub StartCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StartCopy.Click
        Try
            If Not CheckPath() Then Return

            Me.Cursor = Cursors.WaitCursor
            Dim dbFile As String = MainPath & "ini\" & dbName
            ' A compaction error is only written to the error log; the backup copy still runs on
            ' the file as it stands.
            If rbcom.Checked = True Then
                Try
                    Dim objAccess As New Access
                    objAccess.CompactDatabase(dbFile)
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString)
                End Try
            End If

            ' The target name is the chosen folder plus "\DATA", the current date in yyyy-MM-dd
            ' form and ".DB". For example, a folder of D:\Back gives D:\Back\DATA followed by the
            ' date and .DB, so a second backup on the same day hits the overwrite prompt in
            ' Out_Data.
            If Out_Data(dbFile, Trim(Me.txtPath.Text) & "\DATA" & Now.ToString("yyyy-MM-dd") & ".DB") = False Then
                Save_Logs(LogMsgType.DataBackUp, eStatusType.Failure)
                Me.Cursor = Cursors.Default
                Return
            End If
            Save_Logs(LogMsgType.DataBackUp, eStatusType.Success)
            Me.Cursor = Cursors.Default
            MessageBox.Show("备份完成，请妥善保存备份的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' After a successful backup the start button is disabled and DialogResult is set to
            ' OK, which closes the form when it was opened with ShowDialog.
            Me.StartCopy.Enabled = False
            Me.DialogResult = Windows.Forms.DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            MsgShow(ex, "84002", "", "")
            Save_Logs(LogMsgType.DataBackUp, eStatusType.Failure)
        End Try
    End Sub

    '增加压缩备份
    Private Function Out_Data(ByVal filename As String, ByVal DName As String) As Boolean
        Try
            If filename = "" Or filename = String.Empty Then
                MessageBox.Show("指定的文件名错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf Not System.IO.File.Exists(filename) Then
                MessageBox.Show("文件""" & filename & """不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            ElseIf System.IO.File.Exists(DName) Then

                If MessageBox.Show("文件""" & DName & """已存在，是否覆盖？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    System.IO.File.Delete(DName)
                Else
                    Return False
                End If
            End If
            If filename <> DName Then
                System.IO.File.Copy(filename, DName, True)
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub StopCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCopy.Click
        Me.Close()
    End Sub

    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Dim objOpenFile As New FolderBrowserDialog
        Try

            With objOpenFile
                .Description = "选择备份文件所在目录："
                .ShowNewFolderButton = True
                ' Starting the dialog at the current text box folder lets the user adjust the
                ' stored path; Cancel leaves the text unchanged.
                .SelectedPath = Trim(Me.txtPath.Text)
                If objOpenFile.ShowDialog() = Windows.Forms.DialogResult.OK Then

                    Me.txtPath.Text = objOpenFile.SelectedPath
                End If
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84005", "", "")
        Finally
            objOpenFile = Nothing
        End Try
    End Sub
End Class
