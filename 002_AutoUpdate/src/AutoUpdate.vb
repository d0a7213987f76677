Imports System.Data.OleDb
Imports System.IO
Imports System.Xml

Public Class AutoUpdate
    ''' <summary>
    ''' One WebClient field serves both downloads: downXML and btnNext_Click each create a new
    ''' instance, then dispose it and set it to Nothing when their wait loop ends. btnCancel_Click
    ''' checks it for Nothing first, because it is empty between downloads.
    ''' </summary>
    Private WithEvents myWebclient As Net.WebClient
    Private url As String
    ''' <summary>
    ''' localTempUpdate is the descriptor file taken out of the downloaded update.rar.
    ''' btnFinish_Click copies it over localUpdate only after the package has passed its hash check
    ''' and been extracted.
    ''' </summary>
    Private localTempUpdate As String
    Private localUpdate As String
    ''' <summary>
    ''' The fields from _updateTime to _md5, plus _sql, are filled only by loadInfo from same-named
    ''' child elements of the descriptor. They keep their earlier values if an element is missing.
    ''' </summary>
    Private _updateTime As String
    Private _updateText As String
    Private _Version As String
    Private _DownLoadURl As String
    Private _md5 As String
    ''' <summary>
    ''' downloadfile is where btnNext_Click saves the update package. btnFinish_Click hashes and
    ''' extracts it from this same path.
    ''' </summary>
    Private downloadfile As String
    ''' <summary>
    ''' The key is passed unchanged to Encrypto both to decrypt the descriptor in place and to
    ''' encrypt it again afterwards.
    ''' </summary>
    Private _mKey As String = "pteis100"
    ''' <summary>
    ''' _sql holds statements separated by semicolons, which btnFinish_Click runs one by one against
    ''' DATA.db.
    ''' </summary>
    Private _sql As String
    ''' <summary>
    ''' loc is the main executable. Its file version is compared with the descriptor's Version, and
    ''' it is the program restarted after an update.
    ''' </summary>
    Private loc As String
    Private msgTitle As String = "信息提示"
    Private MainPath As String = ""
    Private _AutoUpdate As Boolean = False
    Private dbSysTFile As String = ""
    ''' <summary>
    ''' These flags are set only by the two DownloadFileCompleted handlers and are never cleared.
    ''' The DoEvents loops in downXML and btnNext_Click spin until their flag turns True.
    ''' </summary>
    Private xmlCompleteDown As Boolean = False
    Private havedone As Boolean = False
    Private RightXML As Boolean = False

    ''' <summary>
    ''' The one shared connection is opened by OpenConnections, used by ExecuteQuerys and
    ''' ExecuteVersionUpdate, and closed by CloseDataConnections, so those calls must stay in that
    ''' order.
    ''' </summary>
    Private oOlecon As OleDbConnection
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        ' 在 InitializeComponent() 调用之后添加任何初始化。
        On Error Resume Next
        MainPath = Replace(UpdateMoudle.AppPath(), "/", "\")
        If Strings.Right(MainPath, 1) <> "\" Then MainPath += "\"
        localTempUpdate = MainPath + "temp\update.kw"
        localUpdate = MainPath + "ini\update.kw"
        downloadfile = MainPath + "temp\DownTemp.rar"
        loc = MainPath + "bin\EvnoVan.exe"
    End Sub

    ''' <summary>
    ''' If no download is running, the form closes at once. During a download, Yes cancels it and
    ''' closes the form, while No returns and leaves the download running.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        If Not myWebclient Is Nothing Then
            If myWebclient.IsBusy Then
                If MessageBox.Show("正在下载更新文件中，确定要退出？", msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                    myWebclient.CancelAsync()
                Else
                    Exit Sub
                End If
            End If
        End If
        Me.Close()
    End Sub
    ''' <summary>
    ''' Without an argument, the current process name is searched unchanged; a given name is
    ''' lowercased first. The function returns True on the first matching process whose Id differs
    ''' from this one and passes the assembly-location test, and False otherwise.
    ''' </summary>
    Private Function IsInstanceRunning(Optional ByVal _ProcessName As String = "") As Boolean
        Dim myProcess As Process = Process.GetCurrentProcess
        '如果没指定进程名，使用当前进程的名字
        If _ProcessName = "" Then
            _ProcessName = myProcess.ProcessName
        Else
            _ProcessName = _ProcessName.ToLower
        End If

        Dim MysProcess() As Process = CommonClass.ModCommon.GetProcessesByName(_ProcessName)
        For Each _p As Process In MysProcess
            '过滤掉自己

            If _p.Id <> myProcess.Id Then
                '扩展属性过滤，需要用到 System.Reflection
                If System.Reflection.Assembly.GetExecutingAssembly.Location.Replace("/", "\") = Application.ExecutablePath.Replace("/", "\") Then
                    Return True
                End If
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Order matters here: a second copy of the updater ends the process, and so does the absence
    ''' of the main program. Only then is the form shown before sUpdate, so the window is visible
    ''' while the download loop pumps messages.
    ''' </summary>
    Private Sub AutoUpdate_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Text = "金蝶万能票据旗舰版 在线更新"
            PictureBox1.Image = My.Resources.QJB
            If IsInstanceRunning() Then '判断是否只能运行一个程序
                System.GC.Collect()
                ' Environment.Exit ends the process immediately, so no code after this block runs
                ' in that case.
                Application.Exit()
                Environment.Exit(0)
            End If

            If Not IsInstanceRunning("EvnoVan") Then
                MessageBox.Show("请先打开金蝶万能票据。", "提醒", MessageBoxButtons.OK, MessageBoxIcon.Information)
                System.GC.Collect()
                Application.Exit()
                Environment.Exit(0)
            End If
            Me.Show()
            Call sUpdate() '执行更新操作
        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' sUpdate runs the check step: clear temp, fetch and read the descriptor, then compare
    ''' versions. It shows the release notes and the Next button only when the versions differ.
    ''' </summary>
    Private Sub sUpdate()
        Try
            '删除之前下载的temp内的文件
            If System.IO.Directory.Exists(MainPath + "temp") Then
                For Each file As String In System.IO.Directory.GetFileSystemEntries(MainPath + "temp")
                    System.IO.File.Delete(file)
                Next
            End If
            If downXML() Then '下载文件
                If _Version <> "" Then
                    Dim newVern As String = ""
                    If System.IO.File.Exists(loc) Then
                        newVern = System.Diagnostics.FileVersionInfo.GetVersionInfo(loc).FileMajorPart.ToString + "." + System.Diagnostics.FileVersionInfo.GetVersionInfo(loc).FileMinorPart.ToString + "." + System.Diagnostics.FileVersionInfo.GetVersionInfo(loc).FileBuildPart.ToString
                        If _Version = newVern Then
                            MessageBox.Show("您的万能票据已经是最新版本。版本号：V" + _Version, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                            Me.Close()
                            Exit Sub
                        End If
                        btnNext.Visible = True
                        txtUpdate.Text = _updateText
                        lblUpdateTime.Text = _updateTime
                        lblVersion.Text = _Version
                    Else
                        ' If the main executable is missing, the form stays open with no Next
                        ' button and no message.
                        Exit Sub
                    End If
                Else
                    MessageBox.Show("获取更新文件失败。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Me.Close()
                    Exit Sub
                End If
            Else
                MessageBox.Show("获取更新文件失败。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.Close()
                Exit Sub
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' loadInfo decrypts the file in place, reads the AutoUpdater root's children by exact,
    ''' case-sensitive name, then encrypts the file again. Unknown elements are ignored, and a
    ''' repeated element keeps its last value. A missing root raises an exception on ChildNodes,
    ''' which is caught and returns False.
    ''' </summary>
    Private Function loadInfo(ByVal path As String) As Boolean

        Try
            Dim crypt As New Encrypto
            If Not crypt.DecryptFile(_mKey, path) Then Return False

            '声明读取配置文件对象
            Dim xml As New System.Xml.XmlDocument
            xml.Load(path)

            '获取所有子节点
            Dim nlkids As System.Xml.XmlNode = xml.SelectSingleNode("AutoUpdater")
            '获取所有子节点
            Dim nl As System.Xml.XmlNodeList = nlkids.ChildNodes
            For Each xn As System.Xml.XmlNode In nl

                '强制转换XmlNode为XmlElement
                Dim xe As System.Xml.XmlElement = xn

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
            ' The file is re-encrypted so the copy on disk, which is later copied into ini, stays
            ' in encrypted form. A failure here returns False even though the fields are already
            ' filled.
            If Not crypt.EncryptFile(_mKey, path) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' loadVersion follows the same decrypt, parse and re-encrypt steps as loadInfo but returns
    ''' only the Version text, without trimming. It returns "" on any failure.
    ''' </summary>
    Private Function loadVersion(ByVal path As String) As String
        Try
            Dim crypt As New Encrypto
            If Not crypt.DecryptFile(_mKey, path) Then Return ""
            Dim newVersion As String = ""

            '声明读取配置文件对象
            Dim xml As New System.Xml.XmlDocument
            xml.Load(path)

            '获取所有子节点
            Dim nlkids As System.Xml.XmlNode = xml.SelectSingleNode("AutoUpdater")
            '获取所有子节点
            Dim nl As System.Xml.XmlNodeList = nlkids.ChildNodes
            For Each xn As System.Xml.XmlNode In nl
                '强制转换XmlNode为XmlElement
                Dim xe As System.Xml.XmlElement = xn
                If xn.Name = "Version" Then
                    newVersion = xn.InnerText
                End If
            Next
            If Not crypt.EncryptFile(_mKey, path) Then Return ""
            Return newVersion
        Catch ex As Exception
            Return ""
        End Try

    End Function
    ''' <summary>
    ''' downXML downloads update.rar into temp, waits for it, extracts it there, deletes the archive
    ''' and loads the extracted descriptor. It returns True only when every step succeeds.
    ''' </summary>
    Private Function downXML() As Boolean 'true:成功下载并提取文件 false：失败
        Try
            url = "http://peitao.kingdee.com/NoteManager/Download/update.rar"
            '配置文件ini\ini.Config的UpdateServer项可指定更新服务器(如 http://127.0.0.1:8000)
            iniFile = MainPath + "ini\ini.Config" : Section = "ini"
            Dim _server As String = ReadIni("UpdateServer", "")
            ' Only the scheme, host and port come from the setting. Trailing slashes are removed
            ' and the default URL's path is appended, so the file name stays update.rar.
            If _server <> "" Then url = _server.TrimEnd("/"c) + New Uri(url).AbsolutePath
            Dim _getTPath As String = MainPath + "temp"
            '创建temp文件夹
            If Not IO.Directory.Exists(_getTPath) Then
                IO.Directory.CreateDirectory(_getTPath)
            End If
            Dim parts() As String = url.Split("/"c)
            Dim ub As String = UBound(parts)
            Dim savetopath As String = MainPath + "temp\" + parts(ub)
            myWebclient = New Net.WebClient
            If myWebclient.IsBusy Then
                myWebclient.CancelAsync()
            End If
            myWebclient.DownloadFileAsync(New Uri(url), savetopath)
            AddHandler myWebclient.DownloadProgressChanged, AddressOf client_ProcessChange
            AddHandler myWebclient.DownloadFileCompleted, AddressOf client_DownloadFileCompleted
            ' Windows messages are pumped until the completion handler fires, so the progress
            ' label keeps updating. DownloadFileCompleted is raised on success, on error and on
            ' cancellation, so the loop ends in each of these cases.
            While xmlCompleteDown = False
                Application.DoEvents()
            End While
            If xmlCompleteDown Then
                ' winRar extracts the archive into temp; the descriptor that loadInfo reads must
                ' come from it. The archive is deleted only after a successful extraction.
                If UpdateMoudle.winRar(savetopath, _getTPath) Then
                    If IO.File.Exists(savetopath) Then
                        IO.File.Delete(savetopath)
                    End If
                Else
                    Return False
                End If

            End If
            lbState.Visible = False
            txtShowText.Visible = False
            myWebclient.Dispose()
            myWebclient = Nothing
            If Not loadInfo(localTempUpdate) Then Return False
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' ProgressPercentage runs from 0 to 100 and is shown as text, for example "42%".
    ''' </summary>
    Private Sub client_ProcessChange(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        On Error Resume Next
        Dim count As Integer = e.ProgressPercentage
        lbState.Visible = True
        lbState.Text = count.ToString + "%"
    End Sub
    ''' <summary>
    ''' This handler only ends the wait loop. It does not inspect e.Error or e.Cancelled, so a
    ''' failed download shows up later when extraction or loadInfo fails.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If Not myWebclient Is Nothing Then
            myWebclient.CancelAsync()
        End If
        Try
            xmlCompleteDown = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' The Next button downloads the package named by the descriptor into downloadfile and blocks
    ''' in a DoEvents loop until file_DownloadFileCompleted runs. It then puts the Finish button
    ''' where Next was.
    ''' </summary>
    Private Sub btnNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNext.Click
        Try
            pbDownFile.Visible = True
            btnNext.Visible = False
            btnCancel.Text = "停止"
            pbDownFile.Value = 0
            pbDownFile.Minimum = 0
            Dim _getTPath As String = MainPath + "temp"
            '创建temp文件夹
            If Not IO.Directory.Exists(_getTPath) Then
                IO.Directory.CreateDirectory(_getTPath)
            End If
            myWebclient = New Net.WebClient
            If myWebclient.IsBusy Then
                myWebclient.CancelAsync()
            End If

            If _DownLoadURl <> "" Then
                myWebclient.DownloadFileAsync(New Uri(_DownLoadURl), downloadfile)
                AddHandler myWebclient.DownloadProgressChanged, AddressOf file_DownloadFileProcessChange
                AddHandler myWebclient.DownloadFileCompleted, AddressOf file_DownloadFileCompleted
                While havedone = False
                    Application.DoEvents()
                End While
                myWebclient.Dispose()
                myWebclient = Nothing
                btnFinish.Location = btnNext.Location
                btnFinish.Visible = True
                btnCancel.Text = "取消(&C)"
            Else
                MessageBox.Show("不是正确的配置文件。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                btnCancel.Text = "关闭(&C)"
            End If
            If btnFinish.Visible Then
                pbDownFile.Visible = False
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The percentage is written straight into the progress bar; On Error Resume Next drops any
    ''' value the bar rejects.
    ''' </summary>
    Private Sub file_DownloadFileProcessChange(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        On Error Resume Next
        Dim count As Int64 = e.ProgressPercentage
        pbDownFile.Value = count
    End Sub

    Private Sub file_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If Not myWebclient Is Nothing Then
            myWebclient.CancelAsync()
        End If
        Try
            havedone = True
        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub

    ''' <summary>
    ''' setKill calls Kill again until HasExited reports True. Exceptions, for example from a
    ''' process that has already ended, are swallowed.
    ''' </summary>
    Private Sub setKill(ByVal _process As Process)
        Try
            If Not _process.HasExited Then
                _process.Kill()
                setKill(_process)
            End If
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' After confirmation, the Finish button first ends the main program so its files can be
    ''' overwritten. It then checks the hash, extracts the package over the install folder, installs
    ''' the descriptor, clears temp, applies SQL and the version, and swaps the DLL.
    ''' </summary>
    Private Sub btnFinish_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFinish.Click
        Try
            If MessageBox.Show("更新完成后软件将关闭，请确保您现在的工作已经保存？", msgTitle, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                '在回答之后取进程列表：提问期间退出的进程读取名称时会出错
                Dim processList As Process() = Process.GetProcesses()
                For Each p As System.Diagnostics.Process In processList
                    ' Only the first process whose ProgramName, lowercased, equals "evnovan" is
                    ' ended.
                    If CommonClass.ModCommon.ProgramName(p).ToLower = "evnovan" Then
                        _AutoUpdate = True
                        p.Kill()
                        setKill(p)
                        Exit For

                    End If
                Next
                Dim _getTPath As String = MainPath + "temp"
                If System.IO.Directory.Exists(_getTPath) Then
                    If System.IO.File.Exists(localTempUpdate) Then
                        RightXML = True
                    End If
                    ' If the extracted descriptor is gone from temp, nothing is installed and no
                    ' message is shown.
                    If RightXML Then
                        ' GetHashByFilePath returns uppercase hex, and this comparison is
                        ' case-sensitive, so the descriptor's md5 must be written in uppercase to
                        ' match.
                        If _md5 = GetHashByFilePath(downloadfile) Then
                            ' Extraction targets MainPath, so the package's folder layout
                            ' overwrites the installation directly.
                            If Not UpdateMoudle.winRar(downloadfile, MainPath) Then
                                MessageBox.Show("更新失败！", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                Exit Sub
                            End If
                        Else
                            MessageBox.Show("文件下载错误！", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            btnCancel.Text = "关闭(&C)"
                            Exit Sub
                        End If
                        System.IO.File.Copy(localTempUpdate, localUpdate, True)
                        If System.IO.Directory.Exists(_getTPath) Then
                            For Each file As String In System.IO.Directory.GetFileSystemEntries(_getTPath)
                                System.IO.File.Delete(file)
                            Next
                        End If

                        dbSysTFile = MainPath + "ini\System.db"
                        ' Without the System.db workgroup file that the connection string needs,
                        ' the database step, the DLL swap and the restart prompt are all skipped.
                        If Not System.IO.File.Exists(dbSysTFile) Then
                            Exit Sub
                        End If
                        If OpenConnections(MainPath + "ini\DATA.db") Then
                            ' If(_sql, "") covers a descriptor with no SQL element. "A;B;" splits
                            ' into "A", "B" and "". Each piece runs with its errors hidden, so a
                            ' failing or empty piece does not stop the rest.
                            Dim splitStr() As String = If(_sql, "").Split(";"c)
                            For j As Integer = 0 To splitStr.Length - 1
                                ExecuteQuerys(splitStr(j), False)
                            Next
                            ' A failure to write the version aborts the update before the DLL swap
                            ' and the restart, but only after the connection has been closed.
                            If Not ExecuteVersionUpdate(_Version) Then
                                MessageBox.Show("更新失败！", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Hand)
                                CloseDataConnections()
                                Exit Sub
                            End If
                            CloseDataConnections()
                        End If

                        Dim loadPath As String = Replace(UpdateMoudle.AppPath(), "/", "\")
                        If Strings.Right(loadPath, 1) <> "\" Then loadPath += "\"
                        ' The package ships the new library as "CommonClass(1).dll", and FileMoves
                        ' renames it over the old one after extraction.
                        FileMoves(loadPath + "bin\CommonClass(1).dll", loadPath + "bin\CommonClass.dll")
                        ' OK starts the main program and ends the updater; Cancel leaves the form
                        ' open.
                        If MessageBox.Show("更新完成，是否重新打开票据软件？", msgTitle, MessageBoxButtons.OKCancel, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = System.Windows.Forms.DialogResult.OK Then
                            If System.IO.File.Exists(loc) Then
                                System.Diagnostics.Process.Start(loc.Replace("\", IO.Path.DirectorySeparatorChar))
                            End If

                            System.GC.Collect()
                            Application.Exit()
                            Environment.Exit(0)
                        End If

                    End If
                Else
                    MessageBox.Show("没有找到下载目录，请重新执行此功能。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        End Try
    End Sub
    ''' <summary>
    ''' The destination is deleted first because File.Move fails when the target exists; File.Delete
    ''' does not fail when the target is missing. Nothing happens without a source file, and any
    ''' error is rethrown to btnFinish_Click's handler.
    ''' </summary>
    Private Sub FileMoves(ByVal _s As String, ByVal _d As String)
        Try
            If System.IO.File.Exists(_s) Then
                System.IO.File.Delete(_d)
                IO.File.Move(_s, _d)
            End If
        Catch ex As Exception
            Throw
        End Try
    End Sub
    ''' <summary>
    ''' The Jet 4.0 provider needs the workgroup file set in dbSysTFile. Any open connection is
    ''' closed first, because ConnectionString can be changed only while the connection is closed.
    ''' </summary>
    Private Function OpenConnections(ByVal mFileName As String) As Boolean
        Try
            If oOlecon Is Nothing Then
                oOlecon = New OleDbConnection
            End If
            If mFileName.Trim = "" Then Return False
            If Not System.IO.File.Exists(mFileName.Trim) Then
                MessageBox.Show(ControlChars.Quote + mFileName.Trim + ControlChars.Quote + "文件已经不存在！", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            Dim strConnection As String
            strConnection = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" + mFileName + ";Jet OLEDB:System Database=" + dbSysTFile + ";User ID=administrator;Password=YOUR_DB_PASSWORD;"    '本DB数据已经被密码保护
            If oOlecon Is Nothing Then
                Return False
            Else
                If oOlecon.State <> ConnectionState.Closed Then oOlecon.Close()
                oOlecon.ConnectionString = strConnection
                oOlecon.Open()
                Return True
            End If

        Catch ex As Exception
            MessageBox.Show(ex.Message, "连接数据库出错", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' This returns True whenever a connection object exists. It returns False when there is none,
    ''' by falling through to the default value, or when Close throws.
    ''' </summary>
    Private Function CloseDataConnections() As Boolean
        Try
            If Not oOlecon Is Nothing Then
                If oOlecon.State <> ConnectionState.Closed Then oOlecon.Close()
                Return True
            End If
        Catch ex As Exception
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The statement runs on the shared connection, which must already be open. It returns False on
    ''' any error, and shows a message only when ShowError is True.
    ''' </summary>
    Private Function ExecuteQuerys(ByVal selectCommand As String, Optional ByVal ShowError As Boolean = True) As Boolean
        Try
            Dim cmd As New OleDbCommand

            With cmd
                .Connection = oOlecon
                .CommandText = selectCommand
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                .Dispose()
            End With
            cmd = Nothing
            Return True
        Catch ex As Exception
            If ShowError Then MessageBox.Show(ex.Message, "执行出现异常", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The update has no WHERE clause, so every row of S_Version gets the new version. OleDb binds
    ''' the "?" placeholders by position, so the parameter name does not matter but the order does.
    ''' </summary>
    Private Function ExecuteVersionUpdate(ByVal version As String) As Boolean
        Try
            Using cmd As New OleDbCommand("update S_Version set Version=?", oOlecon)
                cmd.Parameters.AddWithValue("@Version", version)
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            MessageBox.Show(ex.Message, "执行出现异常", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The file is hashed with MD5. BitConverter gives a form like "0A-FF" for bytes 0x0A and 0xFF,
    ''' and removing the dashes gives "0AFF". Any read error returns "".
    ''' </summary>
    Public Shared Function GetHashByFilePath(ByVal path As String) As String

        Try
            Dim fs As FileStream = New FileStream(path, FileMode.Open, FileAccess.Read, FileShare.Read)
            Dim TestData As Byte()
            Dim md5Obj As New System.Security.Cryptography.MD5CryptoServiceProvider
            TestData = md5Obj.ComputeHash(fs)
            fs.Close()

            Dim sResult As String = BitConverter.ToString(TestData)
            sResult = sResult.Replace("-", "")
            Return sResult
        Catch ex As Exception
            Return ""
        End Try
    End Function

End Class
