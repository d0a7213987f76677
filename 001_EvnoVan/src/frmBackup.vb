' Backs up or restores either a templates folder or the application's database file, with the
' direction set by mType before the form loads. For templates, StartCopy_Click validates the path
' with CheckPath and starts two background threads over separate CopyClass instances, one copying
' and one counting the source folder; progress arrives through CopyThreadMessage and
' CountThreadMessage, which share the _totalFiles, _copiedFiles and _totalFolders counters to
' drive the progress bar. For data, the database is compacted and then copied synchronously by
' Out_Data, with connections closed and reopened around a restore. The last chosen folder for each
' direction is kept in the ini file.
Imports ADODB
Imports CommonClass

Public Class frmBackup
    ''' <summary>
    ''' Thread references are kept so ThreadAbort can stop whichever of the two is still alive.
    ''' </summary>
    Private CopyThread As Threading.Thread
    Private CountThread As Threading.Thread
    ''' <summary>
    ''' Set only when counting ends, so it stays zero while the count is still running.
    ''' </summary>
    Private _totalFiles As Long
    ''' <summary>
    ''' The latest copy count, kept so the end of counting can place the progress bar where copying
    ''' already is.
    ''' </summary>
    Private _copiedFiles As Long
    Private _totalFolders As Long
    Private _FilePaths As String = String.Empty
#Region "属性"
    Private _eType As CopyClass.eType
    ''' <summary>
    ''' Read by Load, so the caller must set it before the form is shown.
    ''' </summary>
    Public Property mType() As CopyClass.eType
        Get
            Return _eType
        End Get
        Set(ByVal value As CopyClass.eType)
            _eType = value
        End Set
    End Property
    ''' <summary>
    ''' The word for the current direction, used to build captions and messages; empty if mType is
    ''' neither value.
    ''' </summary>
    Private ReadOnly Property MyBaseName() As String
        Get
            Select Case mType
                Case CopyClass.eType.eBackUp
                    Return "备份"
                Case CopyClass.eType.eRestore
                    Return "恢复"
            End Select
            Return String.Empty
        End Get
    End Property
#End Region

#Region "窗体"
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Me.Icon = ModCommon.GetIcon()
    End Sub

    ''' <summary>
    ''' Sets captions and the starting path from the ini key for the current direction; Section is
    ''' assigned first because ReadIni reads from whichever section it names.
    ''' </summary>
    Private Sub frmbackup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Section = "ini"
            Me.Text = "数据" & MyBaseName
            labName.Text = MyBaseName & "路径："
            ProgressBar1.Visible = False
            Select Case Me.mType
                Case CopyClass.eType.eBackUp
                    StartCopy.Text = MyBaseName & "(&B)"
                    Me.txtPath.Text = ReadIni("BackUpPath", "")
                    rbnNote.Text = "备份所有模板"
                    rbnData.Text = "备份数据"
                Case CopyClass.eType.eRestore
                    StartCopy.Text = MyBaseName & "(&R)"
                    Me.txtPath.Text = ReadIni("RestorePath", "")
                    rbnNote.Text = "恢复所有模板"
                    rbnData.Text = "恢复数据"
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Checks run in order: non-empty text, an existing folder, then a confirmation for restore
    ''' that defaults to No; only after all pass is the path saved to the ini file. Any exception is
    ''' logged and yields False.
    ''' </summary>
    Private Function CheckPath() As Boolean
        Try
            If Trim(Me.txtPath.Text) = "" Then
                MessageBox.Show(MyBaseName & "文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtPath.Focus()
                Return False
            End If

            If IO.Directory.Exists(Trim(Me.txtPath.Text)) = False Then
                MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

            If mType = CopyClass.eType.eRestore Then
                If MessageBox.Show("您确定要恢复模板到files文件夹下吗？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) = Windows.Forms.DialogResult.No Then
                    Return False
                End If
            End If

            Section = "ini"
            Select Case Me.mType
                Case CopyClass.eType.eBackUp
                    WriteIni("BackUpPath", Trim(Me.txtPath.Text))
                Case CopyClass.eType.eRestore
                    WriteIni("RestorePath", Trim(Me.txtPath.Text))
            End Select
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84002", "文件路径不合法。", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Copies filename over DName. The early exits return the default False, so callers show their
    ''' success message only after a real copy or a same-file match.
    ''' </summary>
    Private Function Out_Data(ByVal filename As String, ByVal DName As String) As Boolean
        Try
            If filename = "" Or filename = String.Empty Then
                MessageBox.Show("指定的文件名错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            If IO.File.Exists(filename) = False Then
                MessageBox.Show("指定的文件不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If
            ' Both names may lead to one file (the live database as its own backup or source):
            ' then nothing is deleted or copied, and the file stays as it is.
            If String.Compare(IO.Path.GetFullPath(filename), IO.Path.GetFullPath(DName), True) <> 0 Then
                If IO.File.Exists(DName) Then
                    IO.File.Delete(DName)
                End If
                IO.File.Copy(filename, DName, True)
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84003", "", "")
            Return False
        End Try
    End Function

    Private Sub StartCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StartCopy.Click
        Dim FilePath As String
        Dim Access As Access
        Try
            ' The templates option goes through CheckPath; the data option does its own checks
            ' because a restore source there is a file, not a folder, and its path is not saved.
            If rbnNote.Checked = True Then
                If CheckPath() = False Then
                    Exit Sub
                Else
                    ProgressBar1.Visible = True
                    ' The templates folder is copied on one thread and counted on another.
                    Dim cpyClass As New CopyClass(Me)
                    Dim cntClass As New CopyClass(Me)
                    If mType = CopyClass.eType.eBackUp Then
                        ' Backup copies from the application's files folder to the chosen folder
                        ' and restore reverses it; counting always walks the copy source.
                        cpyClass.FromPath = MainPath & "files" : cpyClass.ToPath = Trim(txtPath.Text)
                    Else
                        cpyClass.FromPath = Trim(txtPath.Text) : cpyClass.ToPath = MainPath & "files"
                    End If
                    cntClass.FromPath = cpyClass.FromPath
                    CopyThread = New Threading.Thread(AddressOf cpyClass.CopyFiles)
                    CopyThread.Name = "Copy"
                    ' Background threads do not keep the process alive once the form's thread
                    ' ends.
                    CopyThread.IsBackground = True
                    CopyThread.Start()
                    CountThread = New Threading.Thread(AddressOf cntClass.GetCountData)
                    CountThread.Name = "Count"
                    CountThread.IsBackground = True
                    CountThread.Start()
                    ' Start is disabled so a second copy cannot begin while these threads run.
                    StartCopy.Enabled = False
                    StopCopy.Enabled = True
                End If
            Else
                ' Compaction failure is only logged, so the backup or restore still goes ahead
                ' with the file as it is.
                FilePath = MainPath & "ini\" & dbName
                Try
                    Access = New Access
                    Access.CompactDatabase(FilePath)
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString)
                End Try

                If Trim(Me.txtPath.Text) = "" Then
                    MessageBox.Show(MyBaseName & "文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    txtPath.Focus()
                    Exit Sub
                End If

                Select Case Me.mType
                    Case CopyClass.eType.eBackUp
                        If IO.Directory.Exists(Trim(Me.txtPath.Text)) = False Then
                            MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If

                        If Out_Data(FilePath, Trim(Me.txtPath.Text) & "\" & dbName) = True Then
                            MessageBox.Show("数据备份成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                        End If
                    Case CopyClass.eType.eRestore
                        ' In restore mode the text box holds the chosen .db file, so a file check
                        ' replaces the folder check.
                        If IO.File.Exists(Trim(Me.txtPath.Text)) = False Then
                            MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Exit Sub
                        End If
                        ' A restore stops here when the version check on the chosen file fails.
                        If Fun.CheckDBVer(Me.txtPath.Text.Trim) = False Then
                            Exit Sub
                        End If
                        ' Connections are closed before the live database is overwritten and
                        ' reopened only after a successful copy.
                        If CloseDataConnections() = True Then
                            If Out_Data(Trim(Me.txtPath.Text), FilePath) = True Then
                                MessageBox.Show("数据恢复成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                                OpenConnections(FilePath, ConnType.DATA)
                            End If
                        End If
                End Select
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Aborts whichever thread is still alive; StopCopy ends up disabled if either thread was ever
    ''' created, and stays enabled otherwise.
    ''' </summary>
    Private Sub ThreadAbort()
        StopCopy.Enabled = True
        If Not CopyThread Is Nothing Then
            If CopyThread.IsAlive Then
                CopyThread.Abort()
            End If
            StopCopy.Enabled = False
        End If
        If Not CountThread Is Nothing Then
            If CountThread.IsAlive Then
                CountThread.Abort()
            End If
            StopCopy.Enabled = False
        End If
    End Sub

    Private Sub StopCopy_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles StopCopy.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Takes copy progress; the "END" message fills the bar and turns the stop button into an exit
    ''' button.
    ''' </summary>
    Public Sub CopyThreadMessage(ByVal ThreadName As String, ByVal CopiedFiles As Long, ByVal Message As String)
        Try
            If Message = "END" Then
                lblStatus.Text = MyBaseName & "已完成。"
                ProgressBar1.Value = ProgressBar1.Maximum
                StopCopy.Text = "退出(&E)"
                Exit Sub
            End If
            ' Until counting ends the bar's Maximum is zero, so only the counter is stored and the
            ' bar is left alone.
            If ProgressBar1.Maximum <> 0 Then
                ' The expression reduces to CopiedFiles, e.g. 100 total and 40 copied gives 100 -
                ' 60 = 40.
                ProgressBar1.Value = _totalFiles - (_totalFiles - CopiedFiles)
            End If
            If _totalFiles <> 0 Then
                lblStatus.Text = CopiedFiles & "/" & _totalFiles.ToString & "个文件，" & _totalFolders.ToString & "个文件夹。"
            End If
            _copiedFiles = CopiedFiles
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84005", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Takes count progress: interim reports show the files and folders found so far, while "END"
    ''' fixes the totals and sizes the bar.
    ''' </summary>
    Public Sub CountThreadMessage(ByVal ThreadName As String, ByVal Files As Long, ByVal TotalFiles As Long, ByVal Folders As Long, ByVal Message As String)
        Try
            lblStatus.Text = Files.ToString & "个文件，" & Folders.ToString & "个文件夹。"
            If Message = "END" Then
                _totalFiles = TotalFiles
                _totalFolders = Folders
                lblStatus.Text = _copiedFiles & "/" & _totalFiles.ToString & "个文件，" & _totalFolders.ToString & "个文件夹。"
                ProgressBar1.Maximum = _totalFiles
                ' Catches the bar up to copying that ran ahead, e.g. 30 files already copied when
                ' counting ends at 120 shows "30/120" and a bar at 30 of 120.
                ProgressBar1.Value = _totalFiles - (_totalFiles - _copiedFiles)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84006", "", "")
        End Try
    End Sub

    Private Sub btnPath_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnPath.Click
        Dim MyFolders As New FolderBrowserDialog
        Dim Filepath As New OpenFileDialog
        Try
            ' Only a data restore needs a single .db file; every other case picks a folder,
            ' starting from the current text.
            If rbnData.Checked = True And mType = CopyClass.eType.eRestore Then
                With Filepath
                    .Filter = "数据文件(*.db)|*.db"
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        txtPath.Text = .FileName
                    End If
                End With
            Else
                With MyFolders
                    .Description = "选择要" & MyBaseName & "的文件路径："
                    .ShowNewFolderButton = True
                    .SelectedPath = Trim(Me.txtPath.Text)
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        Me.txtPath.Text = .SelectedPath
                    End If
                End With
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "84007", "", "")
        Finally
            MyFolders = Nothing
            Filepath = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Resets buttons, bar and status for the data option; in restore mode the path is cleared
    ''' since the stored folder is not a valid .db file.
    ''' </summary>
    Private Sub rbnData_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnData.CheckedChanged
        StartCopy.Enabled = True
        StopCopy.Enabled = True
        ProgressBar1.Visible = False
        lblStatus.Text = ""
        Select Case mType
            Case CopyClass.eType.eRestore
                txtPath.Text = ""
        End Select
    End Sub

    ''' <summary>
    ''' Switching back to templates reloads the saved folder for the current direction.
    ''' </summary>
    Private Sub rbnNote_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbnNote.CheckedChanged
        Select Case mType
            Case CopyClass.eType.eBackUp
                txtPath.Text = ReadIni("BackUpPath", "")
            Case CopyClass.eType.eRestore
                txtPath.Text = ReadIni("RestorePath", "")
        End Select
    End Sub

#End Region

End Class
