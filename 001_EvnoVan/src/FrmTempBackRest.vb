' Backs up or restores the template folder under MainPath against a directory the user picks, with
' mType setting the direction before the form loads. Load fills in the last path saved in the ini
' settings. StartCopy checks and saves the path through CheckPath, then starts two background
' threads on separate CopyClass instances, one running CopyFiles and one running GetCountData.
' Progress reaches the form through CopyThreadMessage and CountThreadMessage, which share the
' _totalFiles, _copiedFiles and _totalFolders counters, so the two threads may finish in either
' order. StopCopy aborts any live thread and closes the form.
Imports System.IO
Imports System.Threading
Imports CommonClass.ModCommon
Public Class FrmTempBackRest

    Private CopyThread As Thread
    Private CountThread As Thread

    ''' <summary>
    ''' Set only when the count thread reports "END" and 0 until then, which is what holds back the
    ''' bar and label updates in CopyThreadMessage.
    ''' </summary>
    Private _totalFiles As Long
    ''' <summary>
    ''' The last copied count from the copy thread, kept so CountThreadMessage can place the bar
    ''' correctly when counting ends after copying has started.
    ''' </summary>
    Private _copiedFiles As Long
    Private _totalFolders As Long

    ''' <summary>
    ''' The template folder, MainPath followed by "files"; it is the source when backing up and the
    ''' target when restoring.
    ''' </summary>
    Private _FilePaths As String = String.Empty

    Private _eType As CopyClass.eType

    Public Property mType() As CopyClass.eType
        Get
            Return _eType
        End Get
        Set(ByVal Value As CopyClass.eType)
            _eType = Value
        End Set
    End Property

    ''' <summary>
    ''' Gives "备份" for backup and "恢复" for restore, used in the title, captions and messages; it is
    ''' empty if mType is neither.
    ''' </summary>
    Private ReadOnly Property MyBaseName() As String
        Get
            Dim strName As String = String.Empty
            Select Case mType
                Case CopyClass.eType.eBackUp
                    strName = "备份"
                Case CopyClass.eType.eRestore
                    strName = "恢复"
            End Select
            Return strName
        End Get
    End Property

    Private Sub FrmTempBackRest_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Try
            Section = "ini"
            _FilePaths = MainPath & "files"
            Me.Text = "模板" & MyBaseName
            labName.Text = MyBaseName & "路径："
            ProgressBar1.Visible = False

            ' The accelerator depends on the direction, Alt+B for backup and Alt+R for restore,
            ' and each direction keeps its own last path under a separate ini key.
            Select Case mType
                Case CopyClass.eType.eBackUp
                    StartCopy.Text = MyBaseName & "(&B)"
                    txtPath.Text = ReadIni("BackUpPath", "")
                Case CopyClass.eType.eRestore
                    StartCopy.Text = MyBaseName & "(&R)"
                    txtPath.Text = ReadIni("RestorePath", "")
            End Select
            ' The buttons sit at y=60 while the progress bar is hidden; StartCopy_Click moves them
            ' down to y=70 once the bar is shown.
            StartCopy.Location = New System.Drawing.Point(266, 60)
            StopCopy.Location = New System.Drawing.Point(350, 60)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84001", "", "")
        End Try
    End Sub

    Private Function CheckPath() As Boolean
        Try
            ' An empty template path fails the check without showing any message.
            If _FilePaths = "" Then
                Return False
            End If

            If Trim(txtPath.Text) = "" Then
                MessageBox.Show(MyBaseName & "文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPath.Focus()
                Return False
            End If

            If Not Directory.Exists(Trim(txtPath.Text)) Then
                MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            ' A restore writes into the template folder, so the user must confirm first, with No
            ' as the default button.
            If mType = CopyClass.eType.eRestore Then
                If MessageBox.Show("您确定要恢复模板到files文件夹下吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = DialogResult.No Then
                    Return False
                End If
            End If

            ' The path is saved only after every check has passed, so a rejected or cancelled path
            ' never replaces the stored one.
            Section = "ini"
            Select Case mType
                Case CopyClass.eType.eBackUp
                    WriteIni("BackUpPath", Trim(txtPath.Text))
                Case CopyClass.eType.eRestore
                    WriteIni("RestorePath", Trim(txtPath.Text))
            End Select

            Return True
        Catch ex As Exception
            ' Any exception raised during the checks is logged and shown to the user as an invalid
            ' path.
            WriteErrorLogs(ex.ToString())
            MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End Try
    End Function

    Private Sub StartCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StartCopy.Click
        Try
            If CheckPath() = False Then Exit Sub
            CloseTempConnections()
            ProgressBar1.Visible = True
            StartCopy.Location = New System.Drawing.Point(266, 70)
            StopCopy.Location = New System.Drawing.Point(350, 70)
            ' Copy and count use separate CopyClass objects with the same From and To pair, so the
            ' two threads share no instance; each one is given this form.
            Dim cpyClass As New CopyClass(Me)
            Select Case mType
                Case CopyClass.eType.eBackUp
                    cpyClass.FromPath = _FilePaths
                    cpyClass.ToPath = txtPath.Text
                Case CopyClass.eType.eRestore
                    cpyClass.FromPath = txtPath.Text
                    cpyClass.ToPath = _FilePaths
            End Select
            cpyClass.StartDateTime = Date.Now
            Me.CopyThread = New Thread(AddressOf cpyClass.CopyFiles)
            Me.CopyThread.Name = "Copy"
            ' Background threads do not keep the process alive if the application exits in the
            ' middle of a copy.
            Me.CopyThread.IsBackground = True
            Me.CopyThread.Start()

            Dim cntClass As New CopyClass(Me)
            Select Case mType
                Case CopyClass.eType.eBackUp
                    cntClass.FromPath = _FilePaths
                    cntClass.ToPath = txtPath.Text
                Case CopyClass.eType.eRestore
                    cntClass.FromPath = txtPath.Text
                    cntClass.ToPath = _FilePaths
            End Select
            Me.CountThread = New Thread(AddressOf cntClass.GetCountData)
            Me.CountThread.Name = "Count"
            Me.CountThread.IsBackground = True
            Me.CountThread.Start()

            ' Disabling StartCopy stops a second pair of threads from being started on top of the
            ' running ones.
            StartCopy.Enabled = False
            StopCopy.Enabled = True

            ' The success log is written as soon as the threads start, not when copying ends.
            Fun.Save_Logs(Fun.LogMsgType.BackupNote, Fun.eStatusType.Success)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84002", "", "")
            Fun.Save_Logs(Fun.LogMsgType.BackupNote, Fun.eStatusType.Failure)
        End Try
    End Sub

    Private Sub StopCopy_Click(ByVal sender As Object, ByVal e As EventArgs) Handles StopCopy.Click
        ' Each thread is aborted only if it exists and is still running. The form then closes
        ' whether or not a copy was started, which is also how the user exits after "END" renames
        ' this button.
        If CopyThread IsNot Nothing AndAlso CopyThread.IsAlive Then CopyThread.Abort()
        If CountThread IsNot Nothing AndAlso CountThread.IsAlive Then CountThread.Abort()
        Me.Close()
    End Sub

    Public Sub CopyThreadMessage(ByVal ThreadName As String, ByVal CopiedFiles As Long, ByVal Message As String)
        Try
            ' "END" from the copy thread fills the bar and renames StopCopy to exit. It skips the
            ' counter update, so _copiedFiles keeps its last value.
            If Message = "END" Then
                lblStatus.Text = MyBaseName & "已完成。"
                ProgressBar1.Value = ProgressBar1.Maximum
                StopCopy.Text = "退出(&E)"
                Exit Sub
            End If
            ' This reduces to CopiedFiles, e.g. 40 total and 15 copied gives 15. The bar and the
            ' label wait until counting has set _totalFiles.
            If _totalFiles <> 0 Then ProgressBar1.Value = _totalFiles - (_totalFiles - CopiedFiles)
            If _totalFiles <> 0 Then lblStatus.Text = CopiedFiles & "/" & _totalFiles.ToString & "个文件，" & _totalFolders.ToString & "个文件夹。"
            _copiedFiles = CopiedFiles
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84003", "", "")
        End Try
    End Sub

    Public Sub CountThreadMessage(ByVal ThreadName As String, ByVal Files As Long, ByVal TotalFiles As Long, ByVal Folders As Long, ByVal Message As String)
        Try
            ' Interim reports show only the running file and folder counts; the totals are fixed
            ' only on "END".
            lblStatus.Text = Files.ToString & "个文件，" & Folders.ToString & "个文件夹。"
            If Message = "END" Then
                _totalFiles = TotalFiles
                _totalFolders = Folders
                ' If copying has already reported 15 files when counting ends with 40, the label
                ' reads 15/40 and the bar gets a maximum of 40 and a value of 15.
                lblStatus.Text = _copiedFiles & "/" & _totalFiles.ToString & "个文件，" & _totalFolders.ToString & "个文件夹。"
                ProgressBar1.Maximum = _totalFiles
                ProgressBar1.Value = _totalFiles - (_totalFiles - _copiedFiles)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84004", "", "")
        End Try
    End Sub

    Private Sub btnPath_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnPath.Click
        ' The dialog opens at the path in the text box and writes the choice back only on OK, so
        ' Cancel leaves the text unchanged.
        Dim fbd As New FolderBrowserDialog()
        Try
            With fbd
                .Description = "选择要" & MyBaseName & "的文件路径："
                .ShowNewFolderButton = True
                .SelectedPath = Trim(txtPath.Text)
                If .ShowDialog() = DialogResult.OK Then
                    txtPath.Text = .SelectedPath
                End If
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84005", "", "")
        Finally
            fbd = Nothing
        End Try
    End Sub

End Class
