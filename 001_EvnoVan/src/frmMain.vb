' Hosts the program's main MDI window. On construction it builds a keyed menu bar. On load it
' opens the main UI child and routes that child's print, query, data-bridge, design and closing
' events to handlers here. Each menu click reaches one dispatcher by item name, which opens
' dialogs or child forms, or selects a button on the main UI. Template handlers first open a
' template connection for the given file and set the module-level NoteID before creating their
' form. An hourly timer copies the data file into dated folders, and closing asks for
' confirmation, may offer a backup and closes both connections.
Imports CommonClass.ModCommon
Imports System.IO
Imports System.Xml
Imports EvnoVan.NControls.IO

Partial Public Class frmMain

    ''' <summary>
    ''' Declared WithEvents so MenuItemA_Click receives the click of any item in the array. Items
    ''' are looked up by the key given to Add, and the case labels in MenuAndToolBar_Click use those
    ''' same strings, so a new menu item also needs a matching case there.
    ''' </summary>
    Public WithEvents MenuItemA As CommonClass.MenuItemArray

    ''' <summary>
    ''' Path of the encrypted update descriptor in the ini folder under mainPath. loadVersion
    ''' decrypts it in place, reads it and encrypts it again.
    ''' </summary>
    Private localUpdate As String = mainPath & "ini\update.kw"
    ''' <summary>
    ''' Key that loadVersion passes to both DecryptFile and EncryptFile, so the file is restored
    ''' with the same key it was read with.
    ''' </summary>
    Private _mKey As String = "<UPDATE_FILE_KEY>" '暂定密码
    ''' <summary>
    ''' Filled from the optional constructor argument; it stays empty when the form is created
    ''' without one.
    ''' </summary>
    Private _mVer As String = "" '文件版本

    Public Sub New(Optional ByVal _Version As String = "")
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        '得到当前程序的LOGO图标
        Me.Icon = GetIcon()
        ' LoadMenuItems fills MainMenu, which InitializeComponent creates, so it has to run after
        ' that call.
        LoadMenuItems()
        _mVer = _Version
    End Sub

    ''' <summary>
    ''' Compares references with Is, so only the given instance counts, not another form of the same
    ''' type. If no child is active and frm is Nothing, both sides are Nothing and the result is
    ''' True.
    ''' </summary>
    Friend Function ISActiveChild(ByVal frm As Form) As Boolean
        If Me.ActiveMdiChild Is frm Then
            Return True
        Else
            Return False
        End If
    End Function


    Private Sub frmMain_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor
            ' A new main UI is created on each load. Its handlers are attached before Show so that
            ' events raised once it is visible reach this form.
            MainUI = New frmMainUI
            AddHandler MainUI.NotePrint, AddressOf NotePrint '添加强制打印
            AddHandler MainUI.NoteQuery, AddressOf NoteQuerys '添加查询
            AddHandler MainUI.DataBridge, AddressOf DataBridge '添加数据桥
            AddHandler MainUI.NoteDesign, AddressOf NoteDesign
            ' The main UI's closing goes to the same handler as this window's closing. Closing
            ' that child therefore asks the same exit question, and answering No cancels its
            ' close.
            AddHandler MainUI.FormClosing, AddressOf frmMain_FormClosing
            MainUI.MdiParent = Me
            ' Gives the child this window's status panel so it can write messages where the user
            ' sees them.
            MainUI.sbpMSG = sbpMSG
            MainUI.Show()
            sbpUser.Text = mUserName
            ' Starts the hourly backup. The first copy is made one hour after load, not at load.
            Call SetTime()

            '读取当前用户的屏幕分辨率
            Dim sc As Screen = Screen.FromControl(Me)
            ' Only a working area 800 pixels wide or less triggers the hint. Because + binds
            ' tighter than &, the height is added numerically: a 800×570 working area is shown as
            ' 800×600.
            If sc.WorkingArea.Width <= 800 Then
                MessageBox.Show("您当前的屏幕分辨率为" & sc.WorkingArea.Width & "×" & sc.WorkingArea.Height + 30 & ",为了使您能达到最佳浏览效果,请把屏幕分辨率设置为1024×768以上", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' If an updated AutoUpdate(1).exe was left in bin, it replaces AutoUpdate.exe before
            ' the user can start an update.
            FileMoves(mainPath & "bin\AutoUpdate(1).exe", mainPath & "bin\AutoUpdate.exe")

            Me.Cursor = Cursors.Default

        Catch ex As Exception
            ' The cursor is reset on both paths, so a failed load does not leave the wait cursor
            ' showing.
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' Moves a file over an existing one. File.Move throws when the target exists, so the target is
    ''' deleted first; File.Delete does nothing when the target is absent. Any failure, for example
    ''' a locked target, is only logged.
    ''' </summary>
    Private Sub FileMoves(ByVal _s As String, ByVal _d As String)
        Try
            If System.IO.File.Exists(_s) Then
                System.IO.File.Delete(_d)
                System.IO.File.Move(_s, _d)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Returns the text of the last Version child of the AutoUpdater root. The file is decrypted in
    ''' place, read as XML, then encrypted again. A failed decrypt, a failed re-encrypt or any
    ''' exception gives "". A missing root leaves vNode as Nothing, and the resulting exception also
    ''' ends in "".
    ''' </summary>
    Private Function loadVersion(ByVal path As String) As String
        Try
            Dim s As New CommonClass.Encrypto
            If Not s.DecryptFile(_mKey, path) Then Return ""
            Dim result As String = ""
            Dim xmlDoc As New XmlDocument
            xmlDoc.Load(path)
            ' SelectSingleNode on the document matches only a root element named AutoUpdater.
            Dim vNode As XmlNode = xmlDoc.SelectSingleNode("AutoUpdater")
            Dim verNodes As XmlNodeList = vNode.ChildNodes
            For Each xmlNode As XmlNode In verNodes
                Dim xe As XmlElement = CType(xmlNode, XmlElement)
                ' There is no Exit For, so when several Version elements exist the last one wins.
                If xmlNode.Name = "Version" Then
                    result = xmlNode.InnerText
                End If
            Next

            If Not s.EncryptFile(_mKey, path) Then Return ""
            Return result
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' With AutoReset True the timer raises Elapsed every hour until the process ends.
    ''' System.Timers.Timer raises the event on a thread-pool thread, so setTimeBackup does not run
    ''' on the UI thread.
    ''' </summary>
    Private Sub SetTime()
        Try
            'ms:3600000 1小时
            Dim myTimer As New System.Timers.Timer(3600000)
            AddHandler myTimer.Elapsed, AddressOf setTimeBackup
            myTimer.AutoReset = True
            myTimer.Enabled = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Copies the data file to backup\&lt;date&gt;\&lt;hour&gt;_&lt;minute&gt;\DATA.db under the
    ''' DBBackupPath setting. The setting is joined to "backup" with no separator, so it must end
    ''' with one. An empty setting puts the folder under the process working directory.
    ''' </summary>
    Private Sub setTimeBackup(ByVal source As Object, ByVal e As System.Timers.ElapsedEventArgs)

        Try
            Dim dateSting As String
            Dim timeSting As String

            Dim dbbak_Path As String = ReadIni("DBBackupPath", "")
            '新建储存路径
            If Not Directory.Exists(dbbak_Path & "backup") Then
                System.IO.Directory.CreateDirectory(dbbak_Path & "backup")
            End If

            ' Assigning the date to a String uses the current culture's date format, so the folder
            ' name follows the system's regional settings.
            dateSting = Now.Date
            If Not Directory.Exists(dbbak_Path & "backup" & "\" & dateSting) Then
                Directory.CreateDirectory(dbbak_Path & "backup" & "\" & dateSting)
            End If

            ' Hour and minute are not zero-padded: a run at 14:05 writes into folder "14_5".
            timeSting = Now.Hour & "_" & Now.Minute
            If Not Directory.Exists(dbbak_Path & "backup" & "\" & dateSting & "\" & timeSting) Then
                Directory.CreateDirectory(dbbak_Path & "backup" & "\" & dateSting & "\" & timeSting)
            End If
            ' Overwrite is True, so a second run in the same minute replaces that copy. Any error
            ' here is only logged, since no window is involved.
            File.Copy(dbFile, dbbak_Path & "backup" & "\" & dateSting & "\" & timeSting & "\DATA.db", True)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Lets the user pick a template file and opens it in a new designer. The template connection
    ''' has to open first; if it does not, no designer is created. The designer's name is the file
    ''' name without its extension.
    ''' </summary>
    Private Sub OpenDesign()
        Try
            Dim OpenFileDialog As FileDialog
            OpenFileDialog = New OpenFileDialog()
            OpenFileDialog.Filter = "模板文件 (*.EvnoVan)|*.EvnoVan"
            OpenFileDialog.InitialDirectory = Application.StartupPath
            If OpenFileDialog.ShowDialog() = DialogResult.OK Then
                Dim FilePath As String = OpenFileDialog.FileName
                If Not OpenConnections(FilePath, ConnType.Template) Then Exit Sub
                LoadFrmDesign(OpenFileDialog.FileName, System.IO.Path.GetFileNameWithoutExtension(OpenFileDialog.FileName))

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46016", "打开模板出错。", "")
        End Try

    End Sub
    ''' <summary>
    ''' Creates a new designer each time, so the same template can be open in several windows.
    ''' Errors are logged without a message to the user.
    ''' </summary>
    Private Sub LoadFrmDesign(ByVal mFilePath As String, ByVal mName As String)
        Try
            Dim FrmDesign As New FrmDesign()
            FrmDesign.Text = "票据设计 - " & mName
            FrmDesign.MdiParent = Me
            FrmDesign.FFilePath = mFilePath
            FrmDesign.FName = mName
            '显示打开的设计器
            FrmDesign.BringToFront()
            FrmDesign.Show()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    '票据设计
    Private Sub NoteDesign(ByVal _FilePath As String, ByVal _Name As String)
        Try
            ' The order matters: connect to the template, then look up its id by name in the link
            ' settings into NoteID, then create the designer.
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            NoteID = ReadLinkIni_GID(_Name)
            LoadFrmDesign(_FilePath, _Name)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46012", "载入模板设计出错。", "")
        End Try
    End Sub

    '新建票据
    Private Sub NewNoteDesign()
        Try

            Dim aFrmNewBill As New frmNewBill
            ' Both a Cancel result and a False OK flag on the dialog end without creating
            ' anything.
            If aFrmNewBill.ShowDialog(Me) = System.Windows.Forms.DialogResult.Cancel Then Exit Sub
            If Not aFrmNewBill.OK Then Exit Sub

            '票据唯一标识
            Dim MyGuid As New CommonClass.MyGuid
            Dim FrmDesigns As New FrmDesign
            Dim _NoteName As String
            Dim _Width, _Height, _Type, _IsSystem, _BackColor As Integer
            Dim _ImgID As Integer
            Dim _aType As Integer
            Dim _IsPBackImg As Integer = 1

            With aFrmNewBill
                _NoteName = .txtNoteName.Text.Trim
                '添加票据尺寸  
                _Width = CInt(CM_Pixel(CDbl(.txtWidth.Text.Trim), 96))
                _Height = CInt(CM_Pixel(CDbl(.txtHeight.Text.Trim), 96))

                '票据类型
                _Type = .cmbType.SelectedIndex
                Dim ss As Color
                ss = .txtColor.BackColor
                ' The colour is kept as a signed ARGB Integer so it fits the FBackColor column;
                ' Color.FromArgb below turns it back into a colour.
                _BackColor = ss.ToArgb

                '背景图片
                Dim _Path As String = .txtpic.Text.Trim
                '版式类型
                _aType = .aIndex

                '图片
                If _Path <> "" Then
                    If IO.File.Exists(_Path) Then
                        ' The image goes straight onto the designer's surface. Whether it exists
                        ' decides later whether an image row is saved.
                        FrmDesigns.DocumentSpace1.designer1.BackgroundImage = Image.FromFile(_Path)
                        FrmDesigns.DocumentSpace1.designer1.BackgroundImageLayout = ImageLayout.Stretch
                    End If
                End If

            End With


            With FrmDesigns.DocumentSpace1.designer1
                ' The new GUID becomes the designer's GID and the shared NoteID. NoteID is then
                ' used as FNoteID, as the image key and as the link settings key.
                .GID = MyGuid.NewGuid
                '给主窗体的此票据的guid复制
                NoteID = .GID
                .Name = _NoteName
                '票据尺寸
                .Width = _Width
                .Height = _Height
                '票据类型
                .Types = _Type
                .BackColor = Color.FromArgb(_BackColor)
                .IsSystem = _IsSystem
                .IsPrintBackImg = _IsPBackImg
            End With

            '预先复制一份票据库模板
            Dim DirectoriesINI As System.IO.DirectoryInfo
            Dim DirectoriesCommon As System.IO.DirectoryInfo
            '新建完成的模板常用票据模板库文件
            Dim DesignsPath As String
            ' With no newfileName, the ini and files folders are taken from MainPath; otherwise
            ' they come from _dbPath(). Both folders must exist.
            If newfileName = "" Then
                DirectoriesINI = New System.IO.DirectoryInfo(MainPath & "ini")
                DirectoriesCommon = New System.IO.DirectoryInfo(MainPath & "files")
            Else
                DirectoriesINI = New System.IO.DirectoryInfo(_dbPath() & "ini")
                DirectoriesCommon = New System.IO.DirectoryInfo(_dbPath() & "files")
            End If
            If Not DirectoriesINI.Exists Or Not DirectoriesCommon.Exists Then
                MessageBox.Show("系统目录结构错误，请重新安装软件！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' The template is named after the trimmed note name, placed in the 常用票据 subfolder, and
            ' given the .EvnoVan extension. ini.db is the blank database that gets copied.
            DesignsPath = DirectoriesCommon.FullName & "\常用票据\" & aFrmNewBill.txtNoteName.Text.Trim & ".EvnoVan"
            '复制新建的票据库，然后打开连接
            FileCopy(DirectoriesINI.FullName & "\" & "ini.db", DesignsPath)
            ' The connection to the copied file must be open before the image is saved and the row
            ' is inserted, because both go through the template connection.
            If Not OpenConnections(DesignsPath, ConnType.Template) Then Exit Sub

            '获取图片
            If Not FrmDesigns.DocumentSpace1.designer1.BackgroundImage Is Nothing Then
                ' The saved image's id is read back by NoteID into FImgID. With no image, _ImgID
                ' keeps its default of 0.
                InOutPut.SaveImages(FrmDesigns.DocumentSpace1.designer1.BackgroundImage, NoteID)
                _ImgID = CInt(InOutPut.getImageID(NoteID))
            End If

            '插入票据信息
            Dim _strSQL As String
            ' Single quotes in the name are doubled to keep the SQL literal intact. Numbers are
            ' written unquoted. _IsSystem keeps its Integer default of 0.
            _strSQL = "Insert Into S_Base (FNoteID,FNoteName,FWidth,FHeight,FType,FBackColor,FCreateTime,FUpdateTime,FIsSystem,FImgID,FImgTypeID,FIsPBackImg) Values (" _
                            & "'" & NoteID & "','" & _NoteName.Replace("'", "''") & "'," & _Width & "," & _Height & " ," & _Type & " ," & _BackColor & " ,'" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "',"
            ' The update time calls Now again, so across a second boundary it can be one second
            ' later than the creation time.
            _strSQL = _strSQL & "'" & Now.ToString("yyyy-MM-dd HH:mm:ss") & "'," & _IsSystem & "," & _ImgID & "," & _aType & "," & _IsPBackImg & ")"
            ' A failed insert stops here, before the link entry is written and before the designer
            ' is shown.
            If Not ExecuteQuerys(_strSQL, ConnType.Template, True) Then Exit Sub
            '添加保存配置
            WriteLinkIni(NoteID, _NoteName, _aType)
            ' Rebuilds the selection list from the link settings so the new note appears, then
            ' runs one load pass.
            MainUI.NoteSelect.ReLoad(dsLinkIni())
            '执行一次加载

            MainUI.NoteSelect.LoadNotes("<STANDARD_KEY>")

            ' Path and name are set on the designer only after the file exists and its row is
            ' written.
            FrmDesigns.FFilePath = DesignsPath
            '设置新建票据的名称
            FrmDesigns.FName = _NoteName
            '设置标题
            FrmDesigns.Text = "票据设计 - " & _NoteName

            '设置父窗体
            FrmDesigns.MdiParent = Me
            FrmDesigns.BringToFront()
            FrmDesigns.Show()


        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46013", "新建模板出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Public, so code outside this form can open an editor as well as the main UI's print event.
    ''' It follows the same connect-then-NoteID order as the other template handlers.
    ''' </summary>
    Public Sub NotePrint(ByVal _FilePath As String, ByVal _Name As String)
        Try
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            NoteID = ReadLinkIni_GID(_Name)
            '创建并加载票据
            Dim _FrmEdit As New FrmEdit(0, "", False, "", "", Nothing, -1, "", "")

            With _FrmEdit
                .FilePath = _FilePath
                .NoteName = _Name
                .Text = "编辑单据 - " & _Name
                .MaximizeBox = True
                .MinimizeBox = True
                .MdiParent = Me
            End With
            ' Each time an editor becomes active, ActiveMainUI shows the full menu bar again.
            AddHandler _FrmEdit.Activated, AddressOf ActiveMainUI
            _FrmEdit.Show()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46015", "", "")
        End Try
    End Sub

    Private Sub DataBridge(ByVal _FilePath As String, ByVal _Name As String)
        Try
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            NoteID = ReadLinkIni_GID(_Name)
            Dim aDataBridge As New DataBridge1
            aDataBridge.NoteName = _Name
            ' Shown modally, so the data bridge holds the current template connection and NoteID
            ' until it closes.
            aDataBridge.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46017", "载入数据桥出错。", "")
        End Try
    End Sub

    '票据查询
    Private Sub NoteQuerys(ByVal _FilePath As String, ByVal _Name As String)
        Try
            If Not OpenConnections(_FilePath, ConnType.Template) Then Exit Sub
            NoteID = ReadLinkIni_GID(_Name)
            '创建查询工具
            _frmFilter = New FrmFilter(Nothing, NoteID, True, _Name)
            _frmFilter.ShowDialog()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46018", "载入票据查询出错。", "")
        End Try
    End Sub

    Public Sub ChangeUsers()
        Try
            Dim Login As New frmLogin
            ' The login list is loaded with False before the dialog opens. Only an OK result
            ' reloads the note list and note types from the link settings.
            Login.loadUser(False)
            If Login.ShowDialog = DialogResult.OK Then
                MainUI.NoteSelect.ReLoad(dsLinkIni())
                MainUI.NoteType.LoadNoteInfo(dsLinkIni())
            End If
            ' Reached on both dialog results, because a form shown with ShowDialog is not disposed
            ' when it closes.
            Login.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            '不执行异常提示，直接推出。否则反复弹出多个异常信息！
        End Try
    End Sub

    ''' <summary>
    ''' Public, so the toolbar can send the same names as the menu. A name that matches no case does
    ''' nothing. Any exception is logged and shown with code 46016.
    ''' </summary>
    Public Sub MenuAndToolBar_Click(ByVal name As String)
        Try
            Select Case name
                Case "WindowCascade"
                    Call LayoutMdi(MdiLayout.Cascade)
                Case "WindowTileHor"
                    Call LayoutMdi(MdiLayout.TileHorizontal)
                Case "WindowTileVer"
                    Call LayoutMdi(MdiLayout.TileVertical)
                Case "WindowArrange"
                    Call LayoutMdi(MdiLayout.ArrangeIcons)
                Case "WindowCloseAll"
                    Dim f As Form
                    For Each f In Me.MdiChildren
                        ' Compares Form.Name, so the main UI stays open while every other MDI
                        ' child is closed.
                        If f.Name <> "frmMainUI" Then
                            f.Close()
                        End If
                    Next
                Case "New"
                    ' Managers can always create notes. Other users need cNewNote to return True,
                    ' otherwise MsgInfo runs and nothing is created.
                    If Not Managers() Then
                        If Not cNewNote() Then
                            MsgInfo()
                            Exit Sub
                        End If
                    End If
                    Call NewNoteDesign()
                Case "Open"
                    Call OpenDesign()
                Case "DataCompact"
                    Dim FrmCompactDb As New FrmCompactDb
                    FrmCompactDb.ShowDialog()
                Case "DataBackUp"
                    Dim FrmDbbackup As New FrmDBBack
                    FrmDbbackup.ShowDialog()
                Case "DataDel"
                    Dim FrmDataDel As New FrmDBDel
                    FrmDataDel.ShowDialog()
                Case "DataRestore"
                    Call getDataRestore()
                Case "ChangeUser"
                    Call ChangeUsers()
                Case "Exit"
                    Me.Close()
                Case "BillPrint_"
                    ' Each name ending in "_" selects the main UI button with the matching key and
                    ' brings that window forward. If MainUI was never created, these cases do
                    ' nothing.
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("NotePrint")
                        MainUI.Activate()
                    End If

                Case "BillQuery_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("NoteQuery")
                        MainUI.Activate()
                    End If

                Case "BaseData_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("BaseData")
                        MainUI.Activate()
                    End If
                Case "DataBridge_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("DataBridge")
                        MainUI.Activate()
                    End If
                Case "BillDesign_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("NoteDesign")
                        MainUI.Activate()
                    End If
                Case "System_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("System")
                        MainUI.Activate()
                    End If
                Case "BillManager_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("NoteManager")
                        MainUI.Activate()
                    End If
                Case "OnLineApp_"
                    If MainUI IsNot Nothing Then
                        MainUI.imgBtns.Selected = MainUI.imgBtns("OnLineApp")
                        MainUI.Activate()
                    End If
                Case "About"
                    Dim FrmAbout As New frmAbout
                    FrmAbout.ShowDialog()
                Case "HelpDoc"
                    Call getHelp(Me)
                Case "AutoUpdate"
                    CallOnLineApp(AppTypes.AUpdate)
                Case "UpdateNote"
                    ' The template download dialog opens only when ConnectIneternet(True) returns
                    ' True.
                    If Not ConnectIneternet(True) Then Exit Sub
                    Dim UpNew As New UpdateNewNote
                    UpNew.ShowDialog()
                Case "Logs"
                    Dim Flog As New FrmLogs
                    Flog.ShowDialog()
                    Flog = Nothing
                Case "UserManager"
                    Dim usermanagerform As Form = Nothing
                    ' Managers get the user management form; other users get FrmShowUserLimit in
                    ' its place.
                    If Managers() Then
                        usermanagerform = New FrmUserManager
                    Else
                        usermanagerform = New FrmShowUserLimit
                    End If
                    usermanagerform.ShowDialog()
                    usermanagerform = Nothing

                Case "ChangePad"
                    Dim FrmUpdatePwd As New FrmUpdatePwd
                    FrmUpdatePwd.ShowDialog()
                    FrmUpdatePwd = Nothing
                Case "SoftReg"
                    ' The registration form appears only while _mCopyRight is False.
                    If Not _mCopyRight Then
                        ShowRegForm()
                    End If
                Case "MIVOLIXVideo"
                    ' Both video entries start the same path. A failure to start it is ignored
                    ' without logging.
                    Try
                        Process.Start(MainPath & "ini\video")
                    Catch ex As Exception

                    End Try
                Case "Video"
                    Try
                        Process.Start(MainPath & "ini\video")
                    Catch ex As Exception

                    End Try
                Case "Test"
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46016", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Restores a backup by copying it over a chosen data file and reopening the data connection on
    ''' the copy. The live file is remembered before connections close so that cancelling the second
    ''' dialog, or an exception, can reconnect to it.
    ''' </summary>
    Private Sub getDataRestore()
        ' The open data file, reopened when the restore is cancelled or fails.
        Dim _liveFile As String = ""
        Try
            Dim DbRestore As New OpenFileDialog
            Section = "ini"
            Dim DBBackupPath As String = ReadIni("DBBackPath", "")
            With DbRestore
                .Title = "恢复数据"
                .Filter = "备份文件 (*.DB)|*.DB"
                .DefaultExt = "DB"
                .CheckFileExists = True
                ' The dialog suggests DATA<yyyy-MM-dd>.DB in the DBBackPath folder, e.g.
                ' DATA2020-01-31.DB, and falls back to a *.DB pattern when the setting is empty.
                If DBBackupPath = "" Then
                    .FileName = "*.DB"
                Else
                    .FileName = DBBackupPath & "\" & "DATA" & Now.ToString("yyyy-MM-dd") & ".DB"
                End If
                .InitialDirectory = DBBackupPath
            End With
            If Not DbRestore.ShowDialog = DialogResult.OK Then Exit Sub
            ' A file that fails CheckDBVer ends the restore before any connection is touched.
            If Not CheckDBVer(DbRestore.FileName) Then
                Exit Sub
            End If
            If oOlecon IsNot Nothing Then _liveFile = oOlecon.DataSource
            ' The data connection must be closed before its file can be overwritten. If closing
            ' fails, nothing else happens.
            If CloseDataConnections() Then
                Dim Databasesave As New SaveFileDialog
                With Databasesave
                    .Title = "恢复为"
                    .Filter = "数据文件 (*.DB)|*.DB"
                    .DefaultExt = "DB"
                    .FileName = _dbPath() & "ini\DATA" & Now.ToString("yyyy-MM-dd") & ".DB"
                End With
                If Not Databasesave.ShowDialog = DialogResult.OK Then
                    OpenConnections(_liveFile, ConnType.DATA)
                    Exit Sub
                End If
                ' When source and target are the same path, no copy is made and that file is
                ' simply reopened.
                If DbRestore.FileName <> Databasesave.FileName Then
                    System.IO.File.Copy(DbRestore.FileName, Databasesave.FileName, True)
                End If
                OpenConnections(Databasesave.FileName, ConnType.DATA)
                MessageBox.Show("数据恢复完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Reconnects to the remembered file only when a live file was known and the connection
            ' is still closed.
            If _liveFile <> "" AndAlso oOlecon.State = ConnectionState.Closed Then OpenConnections(_liveFile, ConnType.DATA)
        End Try
    End Sub


    ''' <summary>
    ''' Each item is registered in MenuItemA under a key before it is placed in its parent's
    ''' MenuItems. "-" adds a separator. The keys must match the dispatcher's case labels.
    ''' </summary>
    Private Sub LoadMenuItems()
        Try

            Me.MenuItemA = New CommonClass.MenuItemArray
            With Me.MenuItemA
                'Menu File
                .Add("File", "文件(&F)")
                .Add("New", "新建票据(&N)")
                CType(Me.MenuItemA("New"), MenuItem).Shortcut = System.Windows.Forms.Shortcut.CtrlN
                .Add("Open", "打开票据(&O)")
                CType(Me.MenuItemA("Open"), MenuItem).Shortcut = System.Windows.Forms.Shortcut.CtrlO
                .Add("DataCompact", "数据修复(&C)")
                .Add("DataBackUp", "数据备份(&B)")
                .Add("DataRestore", "数据恢复(&R)")
                .Add("DataDel", "数据清理(&D)")
                .Add("ChangeUser", "更换操作员(&U)")
                CType(Me.MenuItemA("ChangeUser"), MenuItem).Shortcut = System.Windows.Forms.Shortcut.CtrlU
                .Add("Exit", "退出(&X)")

            End With
            With CType(Me.MenuItemA("File"), Menu).MenuItems
                'File Item
                .Add(CType(Me.MenuItemA("New"), MenuItem))
                .Add(CType(Me.MenuItemA("Open"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA("DataCompact"), MenuItem))
                .Add(CType(Me.MenuItemA("DataBackUp"), MenuItem))
                .Add(CType(Me.MenuItemA("DataRestore"), MenuItem))
                .Add(CType(Me.MenuItemA("DataDel"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA("ChangeUser"), MenuItem))
                .Add(CType(Me.MenuItemA("Exit"), MenuItem))

            End With

            With Me.MenuItemA
                'Menu Function
                .Add("Function", "功能(&V)")
                .Add("BillPrint_", "票据打印(&P)")
                .Add("BillManager_", "票据管理(&M)")
                .Add("BaseData_", "基础资料(&I)")
                .Add("System_", "系统设置(&S)")
                .Add("OnLineApp_", "应用工具(&O)")
            End With

            'Menu Function Item
            With CType(Me.MenuItemA("Function"), Menu).MenuItems
                .Add(CType(Me.MenuItemA("BillPrint_"), MenuItem))
                .Add(CType(Me.MenuItemA("BillManager_"), MenuItem))
                .Add(CType(Me.MenuItemA("BaseData_"), MenuItem))
                .Add(CType(Me.MenuItemA("System_"), MenuItem))
                .Add(CType(Me.MenuItemA("OnLineApp_"), MenuItem))
            End With

            With Me.MenuItemA
                .Add("Tools", "工具(&T)")
                .Add("UserManager", "用户管理(&U)")
                .Add("ChangePad", "修改密码(&C)")
                .Add("Logs", "上机日志(&L)")
                .Add("UpdateNote", "模板下载")
            End With

            With CType(Me.MenuItemA("Tools"), Menu).MenuItems
                .Add(CType(Me.MenuItemA("UserManager"), MenuItem))
                .Add(CType(Me.MenuItemA("ChangePad"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA("Logs"), MenuItem))
                .Add("-")
                .Add(CType(Me.MenuItemA("UpdateNote"), MenuItem))
            End With


            With Me.MenuItemA
                'Menu Windows
                .Add("Windows", "窗体(&W)")
                ' MdiList makes this menu list the open MDI children below its own items.
                CType(Me.MenuItemA("Windows"), MenuItem).MdiList = True
                .Add("WindowCascade", "层叠")
                .Add("WindowTileHor", "横向平铺")
                .Add("WindowTileVer", "纵向平铺")
                .Add("WindowArrange", "排列图标")
            End With

            With CType(Me.MenuItemA("Windows"), Menu).MenuItems
                .Add(CType(Me.MenuItemA("WindowCascade"), MenuItem))
                .Add(CType(Me.MenuItemA("WindowTileHor"), MenuItem))
                .Add(CType(Me.MenuItemA("WindowTileVer"), MenuItem))
                .Add(CType(Me.MenuItemA("WindowArrange"), MenuItem))
            End With

            'Menu Help
            With Me.MenuItemA
                .Add("Help", "帮助(&H)")
                .Add("AutoUpdate", "软件更新")
                .Add("HelpDoc", "使用手册")
                CType(Me.MenuItemA("HelpDoc"), MenuItem).Shortcut = System.Windows.Forms.Shortcut.F1
                .Add("About", "关于(&A)")
            End With

            'Menu Help Items
            With CType(Me.MenuItemA("Help"), Menu).MenuItems
                .Add(CType(Me.MenuItemA("AutoUpdate"), MenuItem))
                .Add(CType(Me.MenuItemA("HelpDoc"), MenuItem))
                .Add(CType(Me.MenuItemA("About"), MenuItem))
            End With

            'Add Menu Bar items to MainMenu
            Me.MainMenu.MenuItems.Clear()
            With Me.MainMenu.MenuItems
                .Add(CType(Me.MenuItemA("File"), MenuItem))
                .Add(CType(Me.MenuItemA("Function"), MenuItem))
                .Add(CType(Me.MenuItemA("Tools"), MenuItem))
                .Add(CType(Me.MenuItemA("Windows"), MenuItem))
                .Add(CType(Me.MenuItemA("Help"), MenuItem))
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "46001", "载入菜单项出错。", "")
        End Try
    End Sub

    '更换不同菜单样式
    Public Sub ChangeMenu(ByVal ChangeKey As ChangeMenuKey)

        Try

            ' ListUI hides all five top-level menus and MainUI shows them again. Any other key
            ' changes nothing.
            Select Case ChangeKey
                Case ChangeMenuKey.MainUI
                    CType(MenuItemA("File"), System.Windows.Forms.MenuItem).Visible = True
                    CType(MenuItemA("Function"), System.Windows.Forms.MenuItem).Visible = True
                    CType(MenuItemA("Tools"), System.Windows.Forms.MenuItem).Visible = True
                    CType(MenuItemA("Windows"), System.Windows.Forms.MenuItem).Visible = True
                    CType(MenuItemA("Help"), System.Windows.Forms.MenuItem).Visible = True
                Case ChangeMenuKey.ListUI
                    CType(MenuItemA("File"), System.Windows.Forms.MenuItem).Visible = False
                    CType(MenuItemA("Function"), System.Windows.Forms.MenuItem).Visible = False
                    CType(MenuItemA("Tools"), System.Windows.Forms.MenuItem).Visible = False
                    CType(MenuItemA("Windows"), System.Windows.Forms.MenuItem).Visible = False
                    CType(MenuItemA("Help"), System.Windows.Forms.MenuItem).Visible = False
            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub ActiveMainUI(ByVal sender As Object, ByVal e As EventArgs)
        ChangeMenu(ChangeMenuKey.MainUI)
    End Sub

    ''' <summary>
    ''' Handles both this window's and the main UI's closing. Answering No cancels the close.
    ''' Otherwise the user may get a backup, helper processes are ended when _AutoUpdate is False,
    ''' both connections close, and Me.Close finishes the shutdown.
    ''' </summary>
    Private Sub frmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Try
            ' A Static local keeps its value between calls. It is set True before Me.Close, so the
            ' closing event raised by that call returns at once instead of asking again.
            Static IsClose As Boolean = False
            If IsClose Then Exit Sub
            Dim result As DialogResult = MessageBox.Show("是否确认退出万能票据？", "信息提示", _
                                                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1)
            If result = DialogResult.No Then
                e.Cancel = True
                Exit Sub
            End If

            '自动备份

            Section = "ini"
            ' The backup is offered only when the DBBackup setting is exactly "True". The current
            ' file is copied only when the chosen path differs from dbFile.
            If ReadIni("DBBackup", "") = "True" Then
                Dim DbBackup As New FrmDbBackUp
                If DbBackup.ShowDialog() = DialogResult.OK Then
                    Dim DataBackupSave As New SaveFileDialog
                    DataBackupSave.OverwritePrompt = True
                    DataBackupSave.Filter = "数据文件(*.db)|*.db"
                    If DataBackupSave.ShowDialog() = DialogResult.OK Then
                        If dbFile <> DataBackupSave.FileName Then
                            System.IO.File.Copy(dbFile, DataBackupSave.FileName)
                        End If
                        MessageBox.Show("备份完成，请妥善保存备份的数据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End If
            End If

            '目的是将运行的自动更新程序结束
            If _AutoUpdate = False Then
                ' Ends every running autoupdate, checkexpress and checkinvoices process.
                ' The program name (ProgramName) has no ".exe" and is compared in lower case.
                Dim procs() As Process = System.Diagnostics.Process.GetProcesses()
                Dim CexPress As Boolean = False 'CheckExpress.exe程序，记录是否存在
                Dim CInvoices As Boolean = False 'CheckInvoices.exe程序，记录是否存在
                Dim AUpdate As Boolean = False 'aUpdate.exe 是否存在
                ' Each process whose lower-cased program name matches one of the three names is
                ' killed. The loop stops as soon as each name has been found at least once.
                For Each proc As Process In procs
                    If ProgramName(proc).ToLower = "autoupdate" Then
                        proc.Kill()
                        AUpdate = True
                    End If
                    If ProgramName(proc).ToLower = "checkexpress" Then
                        proc.Kill()
                        CexPress = True
                    End If
                    If ProgramName(proc).ToLower = "checkinvoices" Then
                        proc.Kill()
                        CInvoices = True
                    End If
                    If CexPress And CInvoices And AUpdate Then Exit For
                Next
            End If

            '关闭数据库连接
            IsClose = True
            CloseDataConnections()
            CloseTempConnections()
            '收集垃圾
            GC.Collect()
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Casts the sender to RichMenuItem and dispatches on its Name. A sender of another type throws
    ''' InvalidCastException, which is only logged.
    ''' </summary>
    Private Sub MenuItemA_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemA.Click
        Try
            Dim tempMenu As CommonClass.RichMenuItem = CType(sender, CommonClass.RichMenuItem)
            Call MenuAndToolBar_Click(tempMenu.Name)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

End Class
