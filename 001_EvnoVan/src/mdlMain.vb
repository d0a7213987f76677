Option Explicit On

Imports System.IO
Imports System.Net
Imports System.Threading
Imports System.Xml
Imports CommonClass

''' <summary>
''' Starts the application and launches its helper tools. Main shows the login form, then runs
''' CheckSysFiles on thDataFile and UpdateConfig on _thread, animating a loading message until both
''' stop, or until about a second has passed and the file check alone has stopped. CheckSysFiles
''' sets MainPath and the config paths, rebuilds missing or empty print and ini files, chooses the
''' database file and opens it, reporting through blnCheckFiles. UpdateConfig downloads and extracts
''' the file named by Fun.UpdateUrl and reads its Version into _Version, which Main later passes to
''' frmMain. The login dialog runs only after the file check, the card warning, loadUser and
''' Fun.CheckDBVer; the main form opens only if login is not cancelled. The remaining routines start
''' helper executables, tool forms or the system calculator, bringing an existing instance forward
''' where one is found.
''' </summary>
Module mdlMain
    ''' <summary>
    ''' Set by CheckSysFiles to the ini DataBasePath value, or to ini\DATA.db when that value is
    ''' empty or names no existing file; Main passes it to Fun.CheckDBVer.
    ''' </summary>
    Public dbFile As String = ""
    ''' <summary>
    ''' Written by the file-check thread and read by Main only after the wait loop; it stays False
    ''' when a required file is missing, a rebuild fails or an exception occurs, and Main then
    ''' returns without showing the login dialog.
    ''' </summary>
    Public blnCheckFiles As Boolean = False
    ''' <summary>
    ''' One instance serves two roles: shown modeless as the loading screen, then hidden and reused
    ''' as the modal login dialog.
    ''' </summary>
    Private _flogin As frmLogin = New frmLogin
    Public dbName As String = "DATA.db"
    Private _thread As Threading.Thread
    Private thDataFile As System.Threading.Thread
    Private _autoUpdate As Boolean = False
    ''' <summary>
    ''' Cleared only when Fun.CheckSoftDog fails; the program still continues after the warning.
    ''' </summary>
    Public _mCopyRight As Boolean = True
    ''' <summary>
    ''' Both paths are composed once, when the module initialises, from whatever MainPath holds at
    ''' that moment; later assignments to MainPath in CheckSysFiles do not change them.
    ''' </summary>
    Private localTempUpdate As String = MainPath & "temp\update.kw"
    Private localUpdate As String = MainPath & "ini\update.kw"
    ''' <summary>
    ''' Filled by loadInfo from the Version element and cleared when there is no connection, on any
    ''' update failure, or when Main stops waiting for the update thread; handed to the frmMain
    ''' constructor.
    ''' </summary>
    Private _Version As String = ""

#Region "(1).Main"
    Public Sub Main()
        Try
            _mCopyRight = True
            Application.EnableVisualStyles()
            '检查是否重复运行
            If IsInstanceRunning() Then
                ' Another copy was found, so the whole process ends before any form is shown.
                GC.Collect()
                Application.Exit()
                Environment.Exit(0)
            End If

            ' Shown modeless so the loading label can be redrawn while the loop below pumps
            ' messages with DoEvents.
            _flogin.Show()
            _flogin.lblShowInfo.Visible = True
            _flogin.plShow.Visible = False
            Application.DoEvents()

            '检查配置文件与检查本地数据库及赋值变量
            thDataFile = New Thread(AddressOf CheckSysFiles)
            thDataFile.Start()

            '检查升级版本或下载升级文件
            Try
                ' Marked as background so an unfinished update check cannot keep the process alive
                ' once Main returns.
                _thread = New Threading.Thread(AddressOf UpdateConfig)
                _thread.Start()
                _thread.IsBackground = True
            Catch ex As Exception

            End Try
            Dim i As Integer = 0
            ' Each pass lasts about 100 ms plus message handling; Main waits here until both
            ' worker threads have stopped.
            Do Until (thDataFile.ThreadState = ThreadState.Stopped) And (_thread.ThreadState = ThreadState.Stopped)
                ' Static keeps the counter across passes; Mod 4 cycles zero to three dots, and
                ' resetting at 0 keeps the value small, e.g. iDot 4 gives 4 Mod 4 = 0, is reset to
                ' 0 and becomes 1.
                Static iDot As Integer = 0
                Select Case iDot Mod 4
                    Case 0
                        iDot = 0
                        _flogin.Info = "正在载入资源，请稍候"
                    Case 1
                        _flogin.Info = "正在载入资源，请稍候."
                    Case 2
                        _flogin.Info = "正在载入资源，请稍候.."
                    Case 3
                        _flogin.Info = "正在载入资源，请稍候..."
                End Select
                iDot += 1
                Application.DoEvents()
                Threading.Thread.Sleep(100)
                i += 1
                ' After ten passes (about one second), if the file check has finished, Main stops
                ' waiting for the update thread; that thread keeps running and can still set
                ' _Version before frmMain is built.
                If i >= 10 And thDataFile.ThreadState = ThreadState.Stopped Then
                    _Version = ""
                    Exit Do
                End If
            Loop
            ' CheckSysFiles has already shown a message when a required file was missing, so Main
            ' simply ends here.
            If Not blnCheckFiles Then Exit Sub '如果没有配置文件，该软件不能够运行
            ' A failed card check only warns and clears _mCopyRight; startup goes on.
            If Not Fun.CheckSoftDog Then
                _mCopyRight = False
                MessageBox.Show("该软件没有检测到智能卡，请尽快购买。", "提醒", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

            _flogin.loadUser(False)
            _flogin.lblShowInfo.Visible = False
            _flogin.plShow.Visible = True


            '检查版本号为1.04--1.06升级到1.07或以上版本，
            '会改变数据库一些字段的定义
            '所以，在打开主窗体之前，先改变字段定义
            If Not Fun.CheckDBVer(dbFile) Then Exit Sub
            ' The form must be hidden first, because WinForms throws if ShowDialog is called on a
            ' form that is already visible.
            _flogin.Visible = False

            ' Cancel ends the program without opening the main window.
            If _flogin.ShowDialog = DialogResult.Cancel Then Exit Sub

            Try '删除文件
                ' Any failure while deleting this file is ignored and startup continues.
                If IO.File.Exists(MainPath & "ini\imgs.src") Then
                    IO.File.Delete(MainPath & "ini\imgs.src")
                End If
            Catch ex As Exception

            End Try

            ' Fun._Main gives other code access to the main form; ShowDialog blocks until it
            ' closes, after which Main returns and the application ends.
            Dim _frmMain As New frmMain(_Version)
            Fun._Main = _frmMain
            _frmMain.ShowDialog()
            _frmMain.Dispose()
            _frmMain = Nothing
        Catch ex As Exception
            ' Any startup exception is logged and shown to the user under code 50001.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "50001", "启动应用程序出错。", "")
        End Try
    End Sub


#Region "(2).检查配置文件"
    ''' <summary>
    ''' Runs on _thread; every failure path leaves _Version empty, and exceptions are logged rather
    ''' than raised.
    ''' </summary>
    Private Sub UpdateConfig()
        Try
            If Not Fun.ConnectIneternet(False) Then _Version = "" : Exit Sub
            If Not downXML() Then _Version = ""
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            _Version = ""
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' 从服务器上下载Ini.xml文件，然后判断是否为最新的版本
    ''' </summary>
    ''' <remarks></remarks>
#Region "(3).Down ini.xml"
    Private WithEvents myWebclient As WebClient
    ''' <summary>
    ''' The local file name is the last "/" segment of the update URL, e.g. "dir/sub/name.ext" is
    ''' saved as temp\name.ext; the file is extracted into temp, deleted, and the extracted update
    ''' file is then read by loadInfo.
    ''' </summary>
    Private Function downXML() As Boolean
        Try
            Dim _url As String = Fun.UpdateUrl()
            Dim _DirectoryPath As String = MainPath & "temp"
            If Not IO.Directory.Exists(_DirectoryPath) Then
                IO.Directory.CreateDirectory(_DirectoryPath)
            End If
            Dim aTemp() As String = _url.Split("/"c)
            Dim iMax As String = UBound(aTemp)
            Dim _fileName As String = MainPath & "temp\" & aTemp(iMax)
            myWebclient = New WebClient()
            If myWebclient.IsBusy Then
                myWebclient.CancelAsync()
            End If
            myWebclient.DownloadFileAsync(New Uri(_url), _fileName)
            AddHandler myWebclient.DownloadFileCompleted, AddressOf client_DownloadFileCompleted


            ' Blocks this worker thread until client_DownloadFileCompleted sets the flag; the
            ' handler does not look at e.Error, so a failed or cancelled download also ends the
            ' wait.
            Do While xmlCompleteDown = False
                Application.DoEvents()
            Loop

            If xmlCompleteDown Then
                ' Extraction failure makes the whole update check fail; the downloaded archive is
                ' deleted only after a successful extraction.
                If Not winRar(_fileName, _DirectoryPath) Then Return False
                If IO.File.Exists(_fileName) Then IO.File.Delete(_fileName)

            End If
            myWebclient.Dispose()
            myWebclient = Nothing

            If Not loadInfo(MainPath & localTempUpdate) Then Return False

            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)

            Return False
        End Try
    End Function

    ''' <summary>
    ''' Only ever set to True, by the completion handler.
    ''' </summary>
    Private xmlCompleteDown As Boolean = False
    ''' <summary>
    ''' Raised by WebClient when the asynchronous download ends for any reason; it only releases the
    ''' wait in downXML.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        Try
            If myWebclient IsNot Nothing Then
                myWebclient.CancelAsync()
            End If
            xmlCompleteDown = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 升级文件判断
    ''' </summary>
    ''' <remarks></remarks>
    Private _mKey As String = "pteis100"
    ''' <summary>
    ''' Decrypts the file in place with _mKey, reads the direct children of the AutoUpdater root and
    ''' keeps the trimmed text of the last Version child, then encrypts the file again with the same
    ''' key. A missing root makes SelectSingleNode return Nothing, so the resulting exception is
    ''' logged and False is returned.
    ''' </summary>
    Private Function loadInfo(ByVal path As String) As Boolean
        Try
            Dim _encrypto As Encrypto = New Encrypto
            If Not _encrypto.DecryptFile(_mKey, path) Then Return False
            Dim _doc As XmlDocument = New XmlDocument
            _doc.Load(path)
            Dim _ElementRoot As XmlNode = _doc.SelectSingleNode("AutoUpdater")
            Dim _nodes As XmlNodeList = _ElementRoot.ChildNodes

            Dim _xmlElement As XmlElement
            Dim _xmlNode As XmlNode

            For Each _xmlNode In _nodes
                ' A child that is not an element, such as a comment, fails this cast, and loadInfo
                ' then returns False.
                _xmlElement = CType(_xmlNode, XmlElement)
                Select Case _xmlNode.Name
                    Case "Version"
                        _Version = _xmlNode.InnerText.Trim
                End Select
            Next
            If Not _encrypto.EncryptFile(_mKey, path) Then Return False
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Runs on thDataFile; its only result is blnCheckFiles, which Main reads after this thread
    ''' stops.
    ''' </summary>
    Private Sub CheckSysFiles()
        Dim fil As FileInfo
        Try
            ' MainPath is normalised to backslashes with a trailing "\" so that the fixed
            ' "ini\..." suffixes below join correctly.
            MainPath = Replace(Fun.AppPath, "/", "\")
            If Right(MainPath, 1) <> "\" Then MainPath = MainPath & "\"
            iniExcel = MainPath & "ini\ini.xls"
            bilFile = MainPath & "ini\ini.db"
            iniFile = MainPath & "ini\ini.Config"
            dbSysTFile = MainPath & "ini\System.db"
            PrintFile = MainPath & "ini\PrintSet.Config"

            '检查是否存在打印设置文件，如果没有则创建
            If Not IO.File.Exists(PrintFile) Then
                If Not Fun.CreatePrintSet(PrintFile) Then GoTo Error1
            End If
            If Not IO.File.Exists(iniFile) Then
                If Not CreateIni() Then GoTo Error1
            End If

            fil = New FileInfo(iniFile)
            ' A zero-length ini file is treated like a missing one: it is deleted and rebuilt with
            ' CreateIni.
            If fil.Length = 0 Then
                IO.File.Delete(iniFile)
                If Not IO.File.Exists(iniFile) Then
                    If Not CreateIni() Then GoTo Error1
                End If
            End If

            '检查打印设置是否文件为空
            Dim fil1 As FileInfo = New FileInfo(PrintFile)
            If fil1.Length = 0 Then
                IO.File.Delete(PrintFile)
                If Not IO.File.Exists(PrintFile) Then
                    If Not Fun.CreatePrintSet(PrintFile) Then GoTo Error1
                End If
            End If

            '检查ini.Config问页面是否为空的值
            If getdsIni("") Is Nothing Then GoTo Error1

            ' Section selects the "ini" table that the following ReadIni call reads from.
            Section = "ini"
            Dim dbPath As String = ReadIni("DataBasePath", "")
            If dbPath = "" Then
                dbFile = MainPath & "ini\" & dbName
            Else
                dbFile = dbPath
            End If
            ' A configured path that does not exist falls back to the default, e.g. DataBasePath
            ' "D:\x.db" with no such file gives MainPath & "ini\DATA.db".
            If Not IO.File.Exists(dbFile) Then dbFile = MainPath & "ini\" & dbName

            ' All five files must exist before the database is opened; any one missing ends the
            ' check through Error1.
            If Not IO.File.Exists(iniExcel) Or Not IO.File.Exists(bilFile) Or Not IO.File.Exists(dbFile) Or Not IO.File.Exists(iniFile) Or Not IO.File.Exists(dbSysTFile) Then GoTo Error1

            If Not OpenConnections(dbFile, 0) Then GoTo Error1 '联接数据库

            blnCheckFiles = True

            Exit Sub
' Only this label shows the reinstall message; exceptions caught below are just logged, and Main
' then ends silently.
Error1:
            blnCheckFiles = False
            MessageBox.Show("缺少必要的文件。", "请重新安装", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            blnCheckFiles = False
        End Try
    End Sub

    ''' <summary>
    ''' Writes iniFile as a DataSet XML with an embedded schema and three empty tables
    ''' (DelevoperInfo, ini, FuntionType), each holding FKeyName and FKeyValue string columns;
    ''' returns False after logging any failure.
    ''' </summary>
    Private Function CreateIni() As Boolean
        Try
            Dim ds As DataSet = New DataSet
            Dim dt1 As DataTable = New DataTable

            Dim f As System.IO.FileStream = IO.File.Create(iniFile)
            f.Close()
            f = Nothing

            With dt1
                .TableName = "DelevoperInfo"
                .Columns.Add(New DataColumn("FKeyName", GetType(String)))
                .Columns.Add(New DataColumn("FKeyValue", GetType(String)))
            End With
            ds.Tables.Add(dt1)


            Dim dt0 As DataTable = New DataTable
            With dt0
                .TableName = "ini"
                .Columns.Add(New DataColumn("FKeyName", GetType(String)))
                .Columns.Add(New DataColumn("FKeyValue", GetType(String)))
            End With
            ds.Tables.Add(dt0)

            Dim dt As DataTable = New DataTable
            With dt
                .TableName = "FuntionType"
                .Columns.Add(New DataColumn("FKeyName", GetType(String)))
                .Columns.Add(New DataColumn("FKeyValue", GetType(String)))
            End With
            ds.Tables.Add(dt)

            ds.AcceptChanges()
            ds.WriteXml(iniFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

#End Region


#Region "(4).实现私有函数"
    ''' <summary>
    ''' If an exception occurs it is logged, and the function ends without a Return, so it yields
    ''' False.
    ''' </summary>
    Private Function IsInstanceRunning() As Boolean
        Try
            '检查程序是否重复运行
            Dim current As Process = Process.GetCurrentProcess
            Dim processes() As Process = ModCommon.GetProcessesByName(current.ProcessName())
            Dim p As Process
            For Each p In processes
                If p.Id <> current.Id AndAlso System.Reflection.Assembly.GetExecutingAssembly.Location.Replace("/", "\") = Application.ExecutablePath.Replace("/", "\") Then
                    Return True
                End If
            Next
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Function

    ''' <summary>
    ''' Errors are ignored under On Error Resume Next; help.chm in the ini folder is opened against
    ''' the given control.
    ''' </summary>
    Public Sub getHelp(ByVal _Control As Windows.Forms.Control)
        On Error Resume Next
        If _Control Is Nothing Then Exit Sub
        Help.ShowHelp(_Control, MainPath & "ini\help.chm")
    End Sub

    ''' <summary>
    ''' Values run from 0 (AUpdate) to 6 (Lenders); CallOnLineApp handles six of them, and
    ''' TaxesCalculator is handled like the other tool forms.
    ''' </summary>
    Public Enum AppTypes As Integer
        AUpdate
        SExpress
        SInvoices
        Calendar
        TaxesCalculator
        ICalcExpression
        Lenders
    End Enum
    ' A program is started by the system's own path form: under Mono one started by a "\" path
    ' takes it for a relative path and cannot tell its own place (ExecutablePath) or find its files.
    Private ProcessPath As String = ""
    Public Sub CallOnLineApp(ByVal eType As AppTypes)
        Dim ps() As Process
        Try
            ' The connection check runs first for every type, including the local tool forms, and
            ' nothing opens when it fails.
            If Not Fun.ConnectIneternet(True) Then Exit Sub

            Select Case eType
                Case AppTypes.AUpdate
                    ProcessPath = MainPath & "bin\AutoUpdate.exe"
                    If Not IO.File.Exists(ProcessPath) Then
                        MessageBox.Show("AutoUpdate.exe文件不存在！", "升级出错", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ps = ModCommon.GetProcessesByName("AutoUpdate")
                    If ps.Length = 0 Then
                        Process.Start(ProcessPath.Replace("\", IO.Path.DirectorySeparatorChar))
                    Else
                        ' A running copy is brought forward through the main window of the first
                        ' matching process instead of starting a second one.
                        SetForegroundWindow(ps(0).MainWindowHandle)
                    End If

                Case AppTypes.SExpress
                    ProcessPath = MainPath & "bin\CheckExpress.exe"
                    If Not IO.File.Exists(ProcessPath) Then
                        MessageBox.Show("CheckExpress.exe文件不存在！", "快递查询出错", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ps = ModCommon.GetProcessesByName("CheckExpress")
                    If ps.Length = 0 Then
                        Process.Start(ProcessPath.Replace("\", IO.Path.DirectorySeparatorChar))
                    Else
                        SetForegroundWindow(ps(0).MainWindowHandle)
                    End If

                Case AppTypes.SInvoices
                    ProcessPath = MainPath & "bin\CheckInvoices.exe"
                    If Not IO.File.Exists(ProcessPath) Then
                        MessageBox.Show("CheckInvoices.exe文件不存在！", "发票查询出错", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                    ps = ModCommon.GetProcessesByName("CheckInvoices")
                    If ps.Length = 0 Then
                        Process.Start(ProcessPath.Replace("\", IO.Path.DirectorySeparatorChar))
                    Else
                        SetForegroundWindow(ps(0).MainWindowHandle)
                    End If

                Case AppTypes.Calendar
                    ' A new form is created on every call; if the shared sign flag is already
                    ' True, this instance is never shown and CallFrmApp activates the form that is
                    ' already open.
                    Dim frm As FrmCalendar = New FrmCalendar
                    If FrmCalendar.sign = False Then
                        frm.Show()
                        FrmCalendar.sign = True
                    Else
                        CallFrmApp(AppTypes.Calendar, frm)
                    End If

                Case AppTypes.ICalcExpression
                    Dim frm As FrmICalcExpression = New FrmICalcExpression
                    If FrmICalcExpression.sign = False Then
                        frm.Show()
                        FrmICalcExpression.sign = True
                    Else
                        CallFrmApp(AppTypes.ICalcExpression, frm)
                    End If
                Case AppTypes.TaxesCalculator
                    Dim frm As FrmTaxesCalculator = New FrmTaxesCalculator
                    If FrmTaxesCalculator.sign = False Then
                        frm.Show()
                        FrmTaxesCalculator.sign = True
                    Else
                        CallFrmApp(AppTypes.TaxesCalculator, frm)
                    End If
                Case AppTypes.Lenders
                    Dim frm As FrmLenders = New FrmLenders
                    If FrmLenders.sign = False Then
                        frm.Show()
                        FrmLenders.sign = True
                    Else
                        CallFrmApp(AppTypes.Lenders, frm)
                    End If

            End Select
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Activates the first open form whose type matches eType; if none is open, nothing happens.
    ''' Assigning to _frm changes only the local ByVal copy.
    ''' </summary>
    Private Sub CallFrmApp(ByVal eType As AppTypes, ByVal _frm As Form)
        Dim fm As Form
        For Each fm In Application.OpenForms
            Select Case eType
                Case AppTypes.Calendar
                    If TypeOf fm Is FrmCalendar Then
                        _frm = fm
                        _frm.Activate()
                        Exit Sub
                    End If
                Case AppTypes.TaxesCalculator
                    If TypeOf fm Is FrmTaxesCalculator Then
                        _frm = fm
                        _frm.Activate()
                        Exit Sub
                    End If
                Case AppTypes.ICalcExpression
                    If TypeOf fm Is FrmICalcExpression Then
                        _frm = fm
                        _frm.Activate()
                        Exit Sub
                    End If
                Case AppTypes.Lenders
                    If TypeOf fm Is FrmLenders Then
                        _frm = fm
                        _frm.Activate()
                        Exit Sub
                    End If
            End Select
        Next
    End Sub


    ''' <summary>
    ''' Starts the system calculator or brings its first running process forward; errors are
    ''' ignored.
    ''' </summary>
    Public Sub Calculator()
        On Error Resume Next
        Dim ps() As Process
        ps = Process.GetProcessesByName("calc")
        If ps.Length = 0 Then
            Process.Start("calc")
        Else
            SetForegroundWindow(ps(0).MainWindowHandle)
        End If
    End Sub
#End Region

End Module
