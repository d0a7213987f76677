Imports System.IO
Imports System.Net
Imports System.Xml
Imports System.Reflection
Imports System.ComponentModel
Imports CommonClass
Imports System.Text
Imports System.Security.Cryptography

Public Class AutoUpdate

    ''' <summary>
    ''' Ini_Dim runs after the designer has built the controls and before the Load event fires. The
    ''' Cancel button is wired by AddHandler here rather than by a Handles clause.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Ini_Dim()
        ' Add any initialization after the InitializeComponent() call
        AddHandler btnCancel.Click, AddressOf btnCancel_Click
    End Sub

    ''' <summary>
    ''' One WebClient field serves both downloads, first the update package and then the program
    ''' package. Each phase creates a new instance and disposes it and sets it to Nothing when done,
    ''' so the completion handlers check for Nothing before they call CancelAsync.
    ''' </summary>
    Private WithEvents myWebclient As WebClient

    Dim url As String
    Dim localTempUpdate As String
    Dim localUpdate As String
    Dim _updateTime As String
    Dim _updateText As String
    Dim _Version As String
    Dim _DownLoadURl As String
    Dim _md5 As String
    Dim downloadfile As String
    Dim _mKey As String
    Dim _sql As String

    Dim loc As String
    ''' <summary>
    ''' Completion flags that the busy-wait loops in downXML and btnNext_Click poll. The completion
    ''' handlers set them on the UI thread while Application.DoEvents runs. Nothing in this class
    ''' resets them to False.
    ''' </summary>
    Dim xmlCompleteDown As Boolean
    Dim havedone As Boolean
    ''' <summary>
    ''' Set in btnFinish_Click only when the extracted update file is present; it gates the whole
    ''' install step.
    ''' </summary>
    Dim RightXML As Boolean

    ''' <summary>
    ''' With no argument it looks for other copies of this process. With a name it lowercases the
    ''' name and looks for processes with that name. A process is counted only if its Id differs
    ''' from the current one, so the current process never matches itself.
    ''' </summary>
    Private Function IsInstanceRunning(Optional ByVal _ProcessName As String = "") As Boolean
        '如果已经有一个程序在运行则退出
        Dim currentProcess As Process = Process.GetCurrentProcess
        If _ProcessName = "" Then
            _ProcessName = currentProcess.ProcessName
        Else
            '字符串转换为小写
            _ProcessName = _ProcessName.ToLower()
        End If
        Dim currentProcessName As String = _ProcessName
        Dim AllProcess() As Process = Process.GetProcessesByName(currentProcessName)

        For Each p As Process In AllProcess
            If p.Id <> currentProcess.Id Then
                ' Slashes are normalised to backslashes so the assembly location can be compared
                ' with a Windows module path.
                If Assembly.GetExecutingAssembly.Location.Replace("/", "\") = currentProcess.MainModule.FileName Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function

    Private Sub AutoUpdate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' A second copy of the updater exits at once. Environment.Exit follows
            ' Application.Exit so that the process ends even while the form is still loading.
            If IsInstanceRunning() = True Then
                GC.Collect()
                Application.Exit()
                System.Environment.Exit(0)
            End If
            ' The updater runs only while the named main program is running. If it is absent, the
            ' user sees a notice and the process exits.
            If Not IsInstanceRunning("EvnoVan") Then
                MessageBox.Show("请先打开星云万能票据旗舰版。", "提醒", MessageBoxButtons.OK, MessageBoxIcon.Information)

                GC.Collect()
                Application.Exit()
                System.Environment.Exit(0)
            End If
            ' The form is shown before sUpdate, so its controls are visible while the blocking
            ' download loop pumps messages.
            Me.Show()
            sUpdate()
        Catch ex As Exception
            MsgShow(ex, "94001", "", "")
        End Try
    End Sub


#Region "判断更新--下载配置文件"

    ''' <summary>
    ''' Clears the temp folder, fetches and reads the update package, then compares versions. The
    ''' Next button appears only when the remote version is higher. Any conversion error, for
    ''' example a Version text that is not numeric, ends in the catch with code 94006.
    ''' </summary>
    Private Sub sUpdate()
        Try
            If Directory.Exists(MainPath & "temp") Then
                ' Only files are deleted here. File.Delete on a subfolder entry would throw and
                ' jump to the catch.
                For Each f As String In Directory.GetFileSystemEntries(MainPath & "temp")
                    File.Delete(f)
                Next
            End If
            If downXML() Then
                ' An empty Version means the package had no Version node. In that case nothing is
                ' shown and the form stays open.
                If Not _Version = "" Then
                    ' A remote version of -1 is treated as a failed update file.
                    If CDbl(CDec(_Version)) <> -1 Then
                        Dim ver As Decimal
                        If File.Exists(localUpdate) Then
                            ' loadVersion returns -1 on any failure. Any remote version above -1
                            ' then counts as newer, so the update is offered.
                            ver = loadVersion(localUpdate)
                        Else
                            If File.Exists(loc) Then
                                ' Without a local update file, the version is built from the
                                ' program's file version as "major.minor". For example, major 3
                                ' and minor 7 give "3.7", which converts to 3.7.
                                ver = CType(FileVersionInfo.GetVersionInfo(loc).FileMajorPart & "." & FileVersionInfo.GetVersionInfo(loc).FileMinorPart, Decimal)
                            Else
                                Exit Sub
                            End If
                        End If
                        If CType(_Version, Decimal) > ver Then
                            btnNext.Visible = True
                            txtUpdate.Text = _updateText
                            lblUpdateTime.Text = _updateTime
                            lblVersion.Text = _Version
                        Else

                            MessageBox.Show("您的万能票据已经是最新版本。版本号：V" & _Version, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()

                        End If
                    Else
                        MessageBox.Show("获取更新文件失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Me.Close()
                    End If
                End If


            Else
                MessageBox.Show("获取更新文件失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.Close()
            End If

        Catch ex As Exception
            MsgShow(ex, "94006", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The file is kept encrypted on disk. It is decrypted in place with _mKey, parsed, and
    ''' encrypted again. It returns False if either crypto step fails. If parsing throws, it returns
    ''' False without the re-encrypt step. Tag names are matched exactly and are case-sensitive.
    ''' Unknown tags are ignored, and a repeated tag keeps its last value.
    ''' </summary>
    Private Function loadInfo(ByVal path As String) As Boolean
        Try
            Dim Critto As New Encrypto
            If Not Critto.DecryptFile(_mKey, path) Then
                Return False
            End If
            Dim xml As New XmlDocument
            xml.Load(path)
            ' If the root is not AutoUpdater, root is Nothing and reading ChildNodes throws, which
            ' returns False.
            Dim root As XmlNode = xml.SelectSingleNode("AutoUpdater")
            Dim xnl As XmlNodeList = root.ChildNodes

            For Each xn As XmlNode In xnl
                ' A child node that is not an element, such as a comment, fails this cast and
                ' makes the whole load return False.
                Dim xe As XmlElement = CType(xn, XmlElement)
                Select Case xn.Name
                    Case "UpdateTime"
                        _updateTime = xn.InnerText.Trim
                    Case "UpdateText"
                        _updateText = xn.InnerText.Trim
                    Case "Version"
                        _Version = xn.InnerText.Trim
                    Case "DownLoadURl"
                        _DownLoadURl = xn.InnerText.Trim
                    Case "md5"
                        _md5 = xn.InnerText.Trim
                    Case "SQL"
                        _sql = xn.InnerText.Trim
                End Select
            Next
            If Not Critto.EncryptFile(_mKey, path) Then
                Return False
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Follows the same decrypt, parse and re-encrypt pattern as loadInfo, but reads only Version.
    ''' It returns 0 when there is no Version node and -1 on any failure.
    ''' </summary>
    Private Function loadVersion(ByVal path As String) As Decimal
        Try
            Dim Critto As New Encrypto
            If Not Critto.DecryptFile(_mKey, path) Then
                Return -1
            End If
            Dim ver As Decimal = 0
            Dim xml As New XmlDocument
            xml.Load(path)
            Dim root As XmlNode = xml.SelectSingleNode("AutoUpdater")
            Dim xnl As XmlNodeList = root.ChildNodes

            For Each xn As XmlNode In xnl
                Dim xe As XmlElement = CType(xn, XmlElement)
                Select Case xn.Name
                    Case "Version"
                        ver = CDec(xn.InnerText)
                End Select
            Next
            If Not Critto.EncryptFile(_mKey, path) Then
                Return -1
            End If
            Return ver
        Catch ex As Exception
            Return -1
        End Try
    End Function

#End Region

#Region "下载解压找到更新程序"

    ''' <summary>
    ''' Downloads the packed update file into MainPath\temp and blocks until the completion flag is
    ''' set. It then extracts the package there and deletes the archive. Finally it reads the
    ''' extracted file through loadInfo, which fills the fields that sUpdate uses.
    ''' </summary>
    Private Function downXML() As Boolean
        Try
            url = "http://update.example/NoteManager/Download/update.rar"
            Dim strLen As String
            Dim RARNote As String

            Dim destination As String = MainPath & "temp"
            If Not Directory.Exists(destination) Then
                Directory.CreateDirectory(destination)
            End If
            Dim UrlArray() As String = url.Split("/"c)
            strLen = CStr(UBound(UrlArray))

            RARNote = MainPath & "temp" & "\" & UrlArray(CInt(strLen))

            myWebclient = New WebClient

            If myWebclient.IsBusy Then
                myWebclient.CancelAsync()
            End If
            myWebclient.DownloadFileAsync(New Uri(url), RARNote)
            ' Handlers are attached after the async call starts. This works because events are
            ' raised through the UI message loop, which only runs inside the DoEvents loop below.
            AddHandler myWebclient.DownloadProgressChanged, AddressOf Me.client_ProcessChange
            AddHandler myWebclient.DownloadFileCompleted, AddressOf Me.client_DownloadFileCompleted
            ' Busy-waits with DoEvents so the form stays responsive and the completion event can
            ' be dispatched.
            While Not xmlCompleteDown
                Application.DoEvents()
            End While

            If xmlCompleteDown Then
                ' The completion flag is set even on error or cancellation. A failed download
                ' therefore surfaces here, or in loadInfo, as a False result.
                If Not winRar(RARNote, destination) Then
                    Return False
                End If
                If File.Exists(RARNote) Then
                    File.Delete(RARNote)
                End If
            End If

            lbState.Visible = False
            txtShowText.Visible = False
            myWebclient.Dispose()
            myWebclient = Nothing

            If Not loadInfo(localTempUpdate) Then
                Return False
            End If

            Return True

        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only ends the wait loop; it does not inspect e.Error or e.Cancelled.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If myWebclient IsNot Nothing Then
            myWebclient.CancelAsync()
        End If
        Try

            xmlCompleteDown = True

        Catch ex As Exception
            MsgShow(ex, "94002", "", "")
        End Try

    End Sub

#End Region

#Region "下载--更新"

    ''' <summary>
    ''' Downloads the program package to downloadfile with the same blocking DoEvents pattern. It
    ''' then swaps the Next button for Finish in the same position. An empty download URL from the
    ''' update file stops here with a warning.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            pbDownFile.Visible = True
            btnNext.Visible = False
            btnCancel.Text = "停止"
            pbDownFile.Value = 0
            pbDownFile.Minimum = 0
            Dim destination As String = MainPath & "temp"
            If Not Directory.Exists(destination) Then
                Directory.CreateDirectory(destination)
            End If
            myWebclient = New WebClient
            If myWebclient.IsBusy Then
                myWebclient.CancelAsync()
            End If
            If _DownLoadURl <> "" Then
                myWebclient.DownloadFileAsync(New Uri(_DownLoadURl), downloadfile)
                AddHandler myWebclient.DownloadProgressChanged, AddressOf Me.file_DownloadFileProcessChange
                AddHandler myWebclient.DownloadFileCompleted, AddressOf Me.file_DownloadFileCompleted
                While Not havedone
                    Application.DoEvents()
                End While


                myWebclient.Dispose()
                myWebclient = Nothing

                btnFinish.Location = btnNext.Location
                btnFinish.Visible = True

                btnCancel.Text = "取消(&C)"

            Else
                MessageBox.Show("不是正确的配置文件。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                btnCancel.Text = "关闭(&C)"
            End If

            If btnFinish.Visible = True Then
                pbDownFile.Visible = False
            End If

        Catch ex As Exception
            MsgShow(ex, "94003", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Like the first completion handler, it marks the download as done whatever its outcome. The
    ''' MD5 check in btnFinish_Click is what catches a bad file.
    ''' </summary>
    Private Sub file_DownloadFileCompleted(ByVal sender As System.Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If myWebclient IsNot Nothing Then
            myWebclient.CancelAsync()
        End If
        Try

            havedone = True

        Catch ex As Exception
            MsgShow(ex, "94004", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' After the user confirms, it installs the update in this order. It stops the main program so
    ''' its files can be overwritten, verifies the MD5, and extracts the package into MainPath. It
    ''' then promotes the temp update file to the local one, clears temp, and runs the SQL from the
    ''' update file. Last, it offers to restart the program.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Try
            Dim pros() As Process = Process.GetProcesses()
            If MessageBox.Show("更新完成后软件将关闭，请确保您现在的工作已经保存？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                For Each p As Process In pros
                    ' Names are compared in lowercase, and only the first matching process is
                    ' killed.
                    If p.ProcessName.ToLower = "evnovan" Then
                        _AutoUpdate = True
                        p.Kill()
                        Exit For
                    End If
                Next

                Dim destination As String = MainPath & "temp"
                Dim backPath As String = ""
                If Directory.Exists(destination) Then

                    If File.Exists(localTempUpdate) Then
                        RightXML = True
                    End If
                    If RightXML Then
                        ' GetHashByFilePath returns 32 uppercase hex digits. The md5 value from
                        ' the update file must match that exact text.
                        If _md5 = GetHashByFilePath(downloadfile) Then
                            If Not winRar(downloadfile, MainPath) Then
                                MessageBox.Show("更新失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("文件下载错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                            btnCancel.Text = "关闭(&C)"
                            Exit Sub
                        End If

                        ' The new update file replaces the local one, so the next run's
                        ' loadVersion reads the installed version.
                        File.Copy(localTempUpdate, localUpdate, True)

                        If Directory.Exists(destination) Then
                            For Each f As String In Directory.GetFileSystemEntries(destination)
                                File.Delete(f)
                            Next
                        End If

                        dbSysTFile = MainPath & "ini\System.db"
                        ' Without System.db, it exits before any SQL or the restart prompt,
                        ' although the files are already replaced.
                        If Not File.Exists(dbSysTFile) Then
                            Exit Sub
                        End If

                        If OpenConnections(MainPath & "ini\DATA.db", ConnType.DATA) Then

                            ' If() turns a missing SQL node (Nothing) into "". Statements are
                            ' split on ";", and each piece, including an empty trailing one, is
                            ' passed to ExecuteQuerys.
                            Dim fs() As String = If(_sql, "").Split(";"c)
                            For f As Integer = 0 To fs.Length - 1
                                ExecuteQuerys(fs(f), ConnType.DATA, False)
                            Next
                            ' Single quotes in the version are doubled so the literal stays inside
                            ' its quotes. For example, 2'1 becomes '2''1'.
                            If Not ExecuteQuerys("update S_Version set Version='" & _Version.Replace("'", "''") & "'", ConnType.DATA, True) Then
                                MessageBox.Show("更新失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                                CloseDataConnections()
                                Exit Sub
                            End If
                            CloseDataConnections()
                        End If



                        If MessageBox.Show("更新完成，是否重新打开票据软件？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.OK Then

                            If File.Exists(loc) Then
                                Process.Start(loc)
                            End If
                            GC.Collect()
                            Application.Exit()
                            System.Environment.Exit(0)
                        End If


                    End If
                Else
                    MessageBox.Show("没有找到下载目录，请重新执行此功能。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If

        Catch ex As Exception
            MsgShow(ex, "94005", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Hashes the file with MD5 and formats the hash as hex. BitConverter gives "0A-1B-..." and
    ''' removing the dashes leaves "0A1B...". Any failure, such as a missing file, returns "".
    ''' </summary>
    Public Shared Function GetHashByFilePath(ByVal path As String) As String
        Try
            ' FileShare.Read lets other readers keep the file open while it is hashed.
            Dim filestream As System.IO.FileStream = New System.IO.FileStream(path, System.IO.FileMode.Open, System.IO.FileAccess.Read, System.IO.FileShare.Read)
            Dim md5CryptoService As MD5CryptoServiceProvider = New MD5CryptoServiceProvider
            Dim hash As Byte() = md5CryptoService.ComputeHash(filestream)
            filestream.Close()

            Dim sBuilder As New StringBuilder()
            sBuilder.Append(BitConverter.ToString(hash))
            sBuilder.Replace("-", "")
            Return sBuilder.ToString()
        Catch ex As Exception
            Return ""
        End Try
    End Function

#End Region


End Class
