Imports System.IO
Imports CommonClass

''' <summary>
''' Form that fetches an archived, encrypted list of downloadable templates and shows it in dgvInfo.
''' It downloads each checked template into files\新下载模板, registers it as a leaf row in S_NoteLink,
''' and stamps the template database with a fresh id.
''' </summary>
Public Class UpdateNewNote
    ''' <summary>
    ''' One client per download. Load creates it for the list file, and tsDownload_Click replaces it
    ''' for each checked row. Handlers are attached with AddHandler on each new instance, and
    ''' btnCancel_Click cancels whichever instance is current.
    ''' </summary>
    Private WithEvents myWebclient As System.Net.WebClient

    'ini files
    Dim updateNoteList As New DataSet
    '下载文件路径
    Dim filepath As String

    ''' <summary>
    ''' Filled in Load from dsLinkIni. While it is Nothing, the download, reload and both config
    ''' methods return at once, so it gates all writes to S_NoteLink.
    ''' </summary>
    Private dsLink As DataSet
    ''' <summary>
    ''' S_NoteLink rows that the config methods search for roots (FType=0) and leaves (FType=-1).
    ''' copyFile and reLoadInfo re-read it from the database, so it can lag behind SQL issued since
    ''' the last read.
    ''' </summary>
    Private LinkTabel As DataTable

    '全部下载完成标记位
    Private StopDownload As Boolean = True

    'the whole note list

    Private dk As DataTable

    '当前用户所拥有的所有模板
    Private loaddt As DataTable

    '文件是否下载完成标记位
    Private done As Boolean = False
    
    '单个模板下载完成标记位
    Private l As Integer = -1
    ''' <summary>
    ''' Cleared before each row and set by Noteclient_DownloadFileCompleted. tsDownload_Click spins
    ''' until it turns True, then checks StopDownload, which a cancel or a failed download has set
    ''' to False.
    ''' </summary>
    Private haveDone As Boolean = False

    '新下载模板id
    Private newNoteFParent As String
    Private aRow As DataRow

    '生成一个Guid
    Private _NewFGuid As String = ""

    ''' <summary>
    ''' Runs the list download synchronously. It empties temp, downloads the archive, extracts it
    ''' into MainPath, decrypts ini\link.kw, reads it as XML, re-encrypts it and binds its
    ''' T_NewBillLink table to the grid. Any failure closes the form.
    ''' </summary>
    Private Sub FrmUpdateNote_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Show()
            Dim finfos As String()
            '新建"temp"目录
            If Directory.Exists(MainPath & "temp") Then
                ' Clears leftovers from an earlier session so the archive name cannot collide with
                ' a stale file.
                Dim list As String() = Directory.GetFileSystemEntries(MainPath & "temp")
                For Each aFile As String In list
                    File.Delete(aFile)
                Next
            Else
                Directory.CreateDirectory(MainPath & "temp")
            End If
            Dim _enc As New Encrypto
            Dim _paths As String = "http://downloads.example/NoteManager/Download/link.rar"
            '配置文件的UpdateServer项可指定下载服务器(如 http://127.0.0.1:8000)
            Section = "ini"
            Dim _server As String = ReadIni("UpdateServer", "")
            If _server <> "" Then _paths = _server.TrimEnd("/"c) & New Uri(_paths).AbsolutePath
            finfos = _paths.Split("/")
            Dim fileCount As String = UBound(finfos)
            ' The last URL segment becomes the local name, so the archive lands in MainPath &
            ' "temp\link.rar".
            filepath = MainPath & "temp\" & finfos(fileCount)
            Me.lblShowStaus.Text = "正在更新配置文件..."
            Me.lblShowStaus.Visible = True
            Me.btnCancel.Enabled = False
            myWebclient = New System.Net.WebClient
            If myWebclient.IsBusy = True Then
                myWebclient.CancelAsync()
            End If
            ' The handlers are attached after the call starts. This still works because WebClient
            ' posts its events to the UI message loop, and they cannot run until the DoEvents loop
            ' below pumps messages.
            myWebclient.DownloadFileAsync(New Uri(_paths), filepath)
            AddHandler myWebclient.DownloadProgressChanged, New System.Net.DownloadProgressChangedEventHandler(AddressOf client_ProcessChange)
            AddHandler myWebclient.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf client_DownloadFileCompleted)
            ' Pumps messages until client_DownloadFileCompleted sets done. Completion also fires
            ' on error or cancellation, so a failed fetch surfaces as the winRar failure below.
            While (Not done)
                Application.DoEvents()
            End While
            If (done) Then
                myWebclient.Dispose()
                myWebclient = Nothing
                ' The next steps expect the archive to have placed ini\link.kw under MainPath.
                If Not winRar(filepath, MainPath) Then
                    MessageBox.Show("获取更新文件失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo errNote
                End If
                If File.Exists(filepath) Then
                    File.Delete(filepath)
                End If
                filepath = MainPath & "ini\" & "link.kw"
                ' The file is decrypted in place only for as long as ReadXml needs it. If
                ' re-encryption fails, the plain copy is deleted rather than left on disk.
                If Not _enc.DecryptFile("pteis100", filepath) Then
                    MessageBox.Show("读取更新文件失败！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    GoTo errNote
                End If
                Me.lblShowStaus.Visible = False
                Me.lblShowPercent.Visible = False
                Me.btnCancel.Enabled = True
                Me.updateNoteList.ReadXml(filepath, XmlReadMode.ReadSchema)
                ' If the XML has no T_NewBillLink table this is Nothing, and loadInfo leaves the
                ' grid unbound.
                loaddt = Me.updateNoteList.Tables("T_NewBillLink")
                If Not _enc.EncryptFile("pteis100", filepath) Then
                    If File.Exists(filepath) Then File.Delete(filepath)
                End If
                Me.loadInfo(loaddt)
            End If
            ' Keeps the unfiltered table so btnSearch_Click can filter it again later.
            dk = dgvInfo.DataSource
            dsLink = dsLinkIni()
            If dsLink Is Nothing Then Exit Sub
            LinkTabel = dsLink.Tables(0)
            Exit Sub
errNote:
            Me.Close()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87001", "", "")
            Me.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Binds a table and shapes the grid by column position. Column 0 is the checkbox and stays
    ''' editable, column 1 shows download progress, columns 2 and 3 are hidden (3 holds the template
    ''' URL) and column 4 is the name. A table with fewer than five columns throws, and the error is
    ''' logged.
    ''' </summary>
    Private Sub loadInfo(ByVal _dt As DataTable)
        Try
            If _dt Is Nothing Then Exit Sub
            Me.dgvInfo.DataSource = _dt
            For i As Integer = 1 To Me.dgvInfo.Columns.Count - 1
                Me.dgvInfo.Columns(i).ReadOnly = True
            Next
            Me.dgvInfo.Columns(0).Visible = True
            Me.dgvInfo.Columns(1).Visible = True
            Me.dgvInfo.Columns(2).Visible = False
            Me.dgvInfo.Columns(3).Visible = False
            Me.dgvInfo.Columns(4).HeaderText = "模板名称"
            Me.dgvInfo.Columns(4).Width = 300

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "870010", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' Shows the list download's percentage. Any error while updating the label is ignored.
    ''' </summary>
    Private Sub client_ProcessChange(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        On Error Resume Next
        Dim i As Integer
        i = e.ProgressPercentage
        Me.lblShowPercent.Text = i & "%"
    End Sub

    ''' <summary>
    ''' Ends the wait loop in Load. It also takes a first Guid into _NewFGuid, so the config methods
    ''' never see it empty after the list has loaded.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If Not myWebclient Is Nothing Then
            myWebclient.CancelAsync()
        End If
        Try
            done = True
            '生成一个Guid
            _NewFGuid = dyGuid.NewGuid
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' While a template download is busy, it cancels it and clears StopDownload so tsDownload_Click
    ''' deletes the partial file and stops. Otherwise it closes the form. Either way the main
    ''' window's trees are refreshed from S_NoteLink.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Try
            If Not myWebclient Is Nothing Then
                If myWebclient.IsBusy = True Then
                    myWebclient.CancelAsync()
                    StopDownload = False
                    Me.btnCancel.Text = "关闭"
                    Me.ToolStrip1.Enabled = True
                Else
                    Close()
                End If
                reLoadInfo()
            Else
                Me.Close()
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87004", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Paints every part except Focus, so no focus rectangle is drawn around cells.
    ''' </summary>
    Private Sub dgvInfo_RowPrePaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles dgvInfo.RowPrePaint
        e.PaintParts = DataGridViewPaintParts.Background Or DataGridViewPaintParts.Border Or DataGridViewPaintParts.ContentBackground Or DataGridViewPaintParts.ContentForeground Or DataGridViewPaintParts.ErrorIcon Or DataGridViewPaintParts.SelectionBackground
    End Sub
    ''' <summary>
    ''' Downloads the checked templates one after another. The loop waits on each download before
    ''' starting the next, then copies the file into files\新下载模板 and registers it. Rows whose
    ''' progress cell already reads "100%" are skipped.
    ''' </summary>
    Private Sub tsDownload_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsDownload.Click
        Try
            If dsLink Is Nothing Then Exit Sub
            If Not ConnectIneternet(True) Then Exit Sub
            Dim _savePath As String = _dbPath() & "files\新下载模板"
            If Not Directory.Exists(_savePath) Then
                Directory.CreateDirectory(_savePath)
            End If
          
            Me.ToolStrip1.Enabled = False
            Me.btnCancel.Text = "停止"
            Dim _IsTrue As Boolean = False
            If dgvInfo.Rows.Count <= 0 Then Exit Sub
            For i As Integer = 0 To dgvInfo.Rows.Count - 1
                haveDone = False
                StopDownload = True
                ' EditedFormattedValue includes a checkbox change not yet committed, so a box the
                ' user just ticked still counts.
                If dgvInfo.Rows(i).Cells(0).EditedFormattedValue.ToString.Trim = "True" Then
                    _IsTrue = True
                    myWebclient = New System.Net.WebClient
                    ' Points Noteclient_DownloadProgressChanged at this row's progress cell.
                    l = i
                    If myWebclient.IsBusy = True Then
                        myWebclient.CancelAsync()
                    End If
                    '临时保存路径
                    Dim appTempPath As String = MainPath & "temp"
                    If Not Directory.Exists(appTempPath) Then
                        Directory.CreateDirectory(appTempPath)
                    End If
                    Dim showSplit As String
                    Dim strArr As String()
                    Dim word As String
                    Dim fileCount As Integer

                    ' The template file name is the last URL segment. For example, a URL ending in
                    ' "/x.db" gives strArr(fileCount) = "x.db", used both in temp and in the save
                    ' folder.
                    showSplit = dgvInfo.Rows(i).Cells(3).Value
                    strArr = showSplit.Split("/")
                    fileCount = UBound(strArr)
                    ' Progress reaches "100%" only after a download in this session, so a second
                    ' click does not fetch it again.
                    If dgvInfo.Rows(i).Cells(1).Value <> "100%" Then
                        myWebclient.DownloadFileAsync(New Uri(dgvInfo.Rows(i).Cells(3).Value), appTempPath & "\" & strArr(fileCount))
                        AddHandler myWebclient.DownloadProgressChanged, New System.Net.DownloadProgressChangedEventHandler(AddressOf Noteclient_DownloadProgressChanged)
                        AddHandler myWebclient.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf Noteclient_DownloadFileCompleted)
                        While Not haveDone
                            Application.DoEvents()
                        End While
                        ' Acts as an If. When stopped by cancel or failure, the partial temp file
                        ' is removed and the whole click handler returns. The handler that set the
                        ' flag has already re-enabled the toolbar.
                        While Not StopDownload
                            If File.Exists(appTempPath & "\" & strArr(fileCount)) Then
                                File.Delete(appTempPath & "\" & strArr(fileCount))
                            End If
                            Exit Sub
                        End While

                        '下载完成
                        If haveDone Then
                            '将数据库拷贝到本地数据库中,否则进行覆盖
                            If File.Exists(_savePath & "\" & strArr(fileCount)) Then
                                ' Answering No keeps both copies. The new file gets a twelve-digit
                                ' "yyMMddHHmmss" timestamp prefix, and that prefixed name also
                                ' becomes its caption.
                                If MessageBox.Show("模板<" & strArr(fileCount) & ">已经存在，是否要覆盖？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                                    ' A copy or registration exception stops the remaining rows.
                                    If Not copyFile(appTempPath & "\" & strArr(fileCount), _savePath & "\" & strArr(fileCount), strArr(fileCount)) Then Exit Sub
                                Else
                                    word = Date.Now.ToString("yyMMddHHmmss") & strArr(fileCount)
                                    If Not copyFile(appTempPath & "\" & strArr(fileCount), _savePath & "\" & word, word) Then Exit Sub
                                End If
                            Else
                                If Not copyFile(appTempPath & "\" & strArr(fileCount), _savePath & "\" & strArr(fileCount), strArr(fileCount)) Then Exit Sub
                            End If
                        End If
                    End If
                End If
            Next
            Me.ToolStrip1.Enabled = True
            Me.btnCancel.Text = "关闭"
            If Not _IsTrue Then
                MessageBox.Show("请选择要下载的模板。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
                Exit Sub
            End If
            reLoadInfo()
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87005", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the downloaded file over any existing one and deletes the temp copy. It removes leaf
    ''' rows captioned like this template, then adds the new leaf, creating the "新下载模板" root on
    ''' first use. It returns False only if an exception reaches this method; errors inside
    ''' configSet or sconfigSet are reported there and still yield True.
    ''' </summary>
    Private Function copyFile(ByVal TempName As String, ByVal LocalName As String, ByVal _name As String) As Boolean
        Try
            '将模板先拷到路径"files\新下载模板"中
            File.Copy(TempName, LocalName, True)
            If File.Exists(TempName) Then
                File.Delete(TempName)
                ' deleteOldName still searches the LinkTabel read earlier, which is why the table
                ' is re-read before the root lookup.
                deleteOldName(_name)
            End If

            LinkTabel = ModCommon.SelectRecord("select * from S_NoteLink", ModCommon.ConnType.DATA, True).Tables(0)
            '在dslink 中有新下载模板这样一个根节点
            Dim drs As DataRow() = LinkTabel.Select("FCaption='新下载模板' And FType=0")
            If drs.Length = 0 Then
                configSet(_name, _name, drs)
            Else
                sconfigSet(_name, _name, drs)
            End If
            Return True
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' The caption is the text before the first dot, so "x.db" and "x.old.db" both give "x". Every
    ''' leaf with that caption is deleted, whichever root it sits under. Quotes are doubled for both
    ''' the filter and the SQL.
    ''' </summary>
    Private Sub deleteOldName(ByVal _name As String)
        Try
            Dim sql As String = ""
            Dim strArr As String() = _name.Split(".")
            Dim word As String = strArr(0)
            Dim foldrs() As DataRow = LinkTabel.Select("FType =-1 And FCaption='" & word.Replace("'", "''") & "'")
            If foldrs.Length = 0 Then Exit Sub
            sql = "Delete from S_NoteLink where FType=-1 And FCaption='" & word.Replace("'", "''") & "'"
            ModCommon.ExecuteQuerys(sql, ModCommon.ConnType.DATA, True)
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87011", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Re-reads S_NoteLink and hands its DataSet to the main window's selection and type views.
    ''' </summary>
    Private Sub reLoadInfo()
        Try
            If dsLink Is Nothing Then Exit Sub
            LinkTabel = ModCommon.SelectRecord("select * from S_NoteLink", ModCommon.ConnType.DATA, True).Tables(0)
            MainUI.NoteSelect.ReLoad(LinkTabel.DataSet)
            MainUI.NoteSelect.LoadNotes("HXYZEYMLNHANbfebfbff0a0a0f41AADa")
            MainUI.NoteType.LoadNoteInfo(LinkTabel.DataSet)
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87010", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Adds the leaf under the existing root, taking the last matching root's FGuid as parent. The
    ''' order is one past its highest leaf: with leaves ordered 0, 1 and 4 the new leaf gets 5, and
    ''' with none it gets 0. FFileName is stored with the literal prefix "MainPath\".
    ''' </summary>
    Private Sub sconfigSet(ByVal FCation As String, ByVal FName As String, ByVal drs As DataRow())
        Try
            If dsLink Is Nothing Then Exit Sub
            Dim _name As String() = FCation.Split(".")
            FCation = _name(0)
            ' An empty value means no completion handler has produced a Guid yet.
            If _NewFGuid = "" Then Exit Sub
            Dim sqlstr As String = ""
            newNoteFParent = drs(drs.Length - 1).Item("FGuid")
            Dim FOrderID As Integer
            drs = LinkTabel.Select("FType=-1 And FParent='" & newNoteFParent & "'", "FOrderID")
            If drs.Length = 0 Then
                FOrderID = 0
            Else
                FOrderID = drs(drs.Length - 1)("FOrderID") + 1
            End If
            ' The leaf is inserted only if no leaf anywhere already has this caption.
            ' deleteOldName has normally removed such rows, but the check runs against LinkTabel
            ' as read in copyFile.
            drs = LinkTabel.Select("FType=-1 And FCaption='" & FCation.Replace("'", "''") & "'")
            If drs.Length = 0 Then
                '插入叶子节点
                sqlstr = "Insert into S_NoteLink(FGuid,FFileName,FCaption,FParent,FType,FOrderID,FImage) values ('" & _NewFGuid & "','MainPath\files\新下载模板\" & FName.Replace("'", "''") & "','" & FCation.Replace("'", "''") & "','" & newNoteFParent & "',-1," & FOrderID & ",1)"
                ModCommon.ExecuteQuerys(sqlstr, ModCommon.ConnType.DATA, True)
            End If
            '进行置文件配置
            If Not ModCommon.OpenConnections(_dbPath() & "files\新下载模板\" & FName, ModCommon.ConnType.Template) Then Exit Sub

            updateNoteID(_NewFGuid)
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87006", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Used when no "新下载模板" root exists. It inserts that root with a new Guid, ordered after the
    ''' existing roots, then inserts the template leaf under it and stamps the template database.
    ''' </summary>
    Private Sub configSet(ByVal FCation As String, ByVal FName As String, ByVal drs As DataRow())
        Try
            If dsLink Is Nothing Then Exit Sub
            If _NewFGuid = "" Then Exit Sub
            Dim sqlstr As String = ""
            Dim FName0 As String
            Dim _name As String() = FCation.Split(".")

            FName0 = _name(0) '模版所在节点名称
            Dim FSelfParent As String = dyGuid.NewGuid '自身所在节邓Parent
            Dim FOrderID0 As String '根节点FOrderID
            Dim NewXID As Integer '节点FOrderID
            Dim FType As String
            ' Roots are sorted by FOrderID, so the last row holds the largest. Roots ordered 0 to
            ' 2 give the new root 3.
            drs = LinkTabel.Select("FType=0", "FOrderID")
            If drs.Length = 0 Then
                FOrderID0 = 0
            Else
                FOrderID0 = drs(drs.Length - 1)("FOrderID") + 1
            End If
            '插入"新下载模板"节点
            FType = 0
            sqlstr = "Insert into S_NoteLink(FGuid,FCaption,FType,FOrderID) values ('" & FSelfParent & "','新下载模板'," & FType & "," & FOrderID0 & ")"
            ModCommon.ExecuteQuerys(sqlstr, ModCommon.ConnType.DATA, True)
            '插入叶子节点
            drs = LinkTabel.Select("FType=-1 And FParent='" & FSelfParent & "'", "FOrderID")
            If drs.Length = 0 Then
                NewXID = 0
            Else
                NewXID = drs(drs.Length - 1)("FOrderID") + 1
            End If
            sqlstr = "Insert into S_NoteLink(FGuid,FFileName,FCaption,FParent,FType,FOrderID,FImage) values ('" & _NewFGuid & "','MainPath\files\新下载模板\" & FName.Replace("'", "''") & "','" & FName0.Replace("'", "''") & "','" & FSelfParent & "',-1," & NewXID & ",1)"
            ModCommon.ExecuteQuerys(sqlstr, ModCommon.ConnType.DATA, True)
            '进行文件配置
            If Not ModCommon.OpenConnections(_dbPath() & "files\新下载模板\" & FName, ModCommon.ConnType.Template) Then Exit Sub
            If Not updateNoteID(_NewFGuid) Then Exit Sub
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87007", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Uses the connection OpenConnections left in Templcn to set FNoteID to _NewFGuid, not the
    ''' parameter, on every row of S_Base, S_Img and S_PartProperty. It closes that connection and
    ''' returns True unless ExecuteNonQuerys returns -1; otherwise the function ends with its
    ''' default False.
    ''' </summary>
    Private Function updateNoteID(ByVal noteID As String) As Boolean
        Try
            Dim colcmd As New Collection
            colcmd.Add("Update S_Base set FNoteID='" & _NewFGuid & "'")
            colcmd.Add("Update S_Img set FNoteID='" & _NewFGuid & "'")
            colcmd.Add("Update S_PartProperty set FNoteID='" & _NewFGuid & "'")
            If Not ModCommon.ExecuteNonQuerys(colcmd, Templcn) = -1 Then
                ModCommon.CloseTempConnections()
                Return True
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "87012", "", "")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Each template gets its own Guid before copyFile registers it. haveDone is set last, so the
    ''' waiting loop already sees StopDownload when a failure cleared it.
    ''' </summary>
    Private Sub Noteclient_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If Not myWebclient Is Nothing Then
            myWebclient.CancelAsync()
        End If
        '每个下载的模板生成自己的Guid
        _NewFGuid = dyGuid.NewGuid
        ' A failed download is reported and ends the run as a stop does: nothing is copied.
        If e.Error IsNot Nothing AndAlso Not e.Cancelled Then
            ModCommon.WriteErrorLogs(e.Error.ToString)
            ModCommon.MsgShow(e.Error, "87013", "", "")
            StopDownload = False
            Me.btnCancel.Text = "关闭"
            Me.ToolStrip1.Enabled = True
        End If
        haveDone = True
    End Sub

    ''' <summary>
    ''' Writes into row l's progress cell. A value of "100%" there makes later runs skip the row.
    ''' </summary>
    Private Sub Noteclient_DownloadProgressChanged(ByVal sender As Object, ByVal e As System.Net.DownloadProgressChangedEventArgs)
        On Error Resume Next
        Dim i As Integer
        i = e.ProgressPercentage
        If l <> -1 Then
            Me.dgvInfo.Rows(l).Cells(1).Value = i & "%"
        End If
    End Sub

    ''' <summary>
    ''' Ticks every row.
    ''' </summary>
    Private Sub tsChooseAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChooseAll.Click
        Me.dgHeadSelectAll(True)
    End Sub

    ''' <summary>
    ''' Unticks every row.
    ''' </summary>
    Private Sub tsChooseBack_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChooseBack.Click
        Me.dgHeadSelectAll(False)
    End Sub

    ''' <summary>
    ''' EndEdit commits any checkbox being edited first, so that pending edit cannot later override
    ''' the value set here.
    ''' </summary>
    Private Sub dgHeadSelectAll(ByVal bool As Boolean)
        Try
            Me.dgvInfo.EndEdit()
            If Me.dgvInfo.Rows.Count <= 0 Then Exit Sub
            For i As Integer = 0 To Me.dgvInfo.Rows.Count - 1
                Me.dgvInfo.Rows(i).Cells(0).Value = bool

            Next
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
          
        End Try
    End Sub
    ''' <summary>
    ''' Applies the shared application icon after designer setup.
    ''' </summary>
    Public Sub New()

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = ModCommon.GetIcon
    End Sub

    ''' <summary>
    ''' Filters the saved list by the name column with a LIKE pattern whose wildcards
    ''' EscapeLikeValue escapes. The grid is rebound to a copy, and the toolbar is disabled when
    ''' nothing matches. An empty box clears the filter.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Try
            If dk Is Nothing Then Exit Sub
            Dim dv As DataView = dk.DefaultView
            Me.ToolStrip1.Enabled = True
            If Me.txtName.Text.Trim = "" Then
                dv.RowFilter = ""
                Me.loadInfo(dv.ToTable)
            Else
                dv.RowFilter = dgvInfo.Columns(4).Name & " Like '%" & ModCommon.EscapeLikeValue(Me.txtName.Text.Trim) & "%'"
                Me.loadInfo(dv.ToTable)
            End If
            If dv.ToTable.Rows.Count <= 0 Then
                Me.ToolStrip1.Enabled = False
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "87009", "", "")
        End Try
    End Sub
End Class
