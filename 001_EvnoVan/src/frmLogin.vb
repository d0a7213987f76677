Option Strict Off
Option Explicit On

Imports System.IO
Imports CommonClass.ModCommon

''' <summary>
''' Login dialog: checks the chosen user and password against the open data file, works out which
''' data file to use, checks the support files, and on success fills the global user and permission
''' variables before closing with OK.
''' </summary>
Public Class frmLogin
    ''' <summary>
    ''' Latest query result. btnOK_Click and LoadUsers both assign it, so each call replaces the
    ''' result left by the other.
    ''' </summary>
    Dim ds As DataSet
    ''' <summary>
    ''' First table of the login query. btnOK_Click reads the matched user's columns from row 0 only
    ''' after every check has passed.
    ''' </summary>
    Dim dt As DataTable
    ''' <summary>
    ''' Failed-login counter for the life of this form instance. A successful login never resets it.
    ''' </summary>
    Dim i As Integer = 0

    ''' <summary>
    ''' Write-only: callers can push a status message into lblShowInfo but cannot read it back.
    ''' </summary>
    Public WriteOnly Property Info() As String
        Set(ByVal Value As String)
            lblShowInfo.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Runs the login in order: match credentials, resolve the data file path, check the required
    ''' files, check the database version, copy the user's permissions into globals, save settings,
    ''' then set DialogResult OK. Every early exit leaves the dialog open. Any exception is logged
    ''' and reported with code 88001.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            Dim filePath As String
            ' With no users bound to the combo there is nothing to match, so the click does
            ' nothing.
            If cmbUser.Items.Count <= 0 Then
                Return
            End If
            ' Name and encoded password are matched in one query, and a NULL stored password is
            ' compared as an empty string. The left join on u.ID = c.FAcctID adds the cashier
            ' columns, so a user with no row in S_CNCashierManager still matches, with those
            ' columns null.
            ds = SelectRecord("select * from S_Users u left join S_CNCashierManager c on u.ID=c.FAcctID where UserName" & _
                              "='" & CheckSQL(cmbUser.Text) & "' and  iif(isnull(UserPwd),'',UserPwd)='" & mdlBase64.Encode(txtPassword.Text, mdlBase64.SelectEncryptKey(PwdStr)) & "'")
            ' A failed query returns Nothing and ends the click silently, without counting an
            ' attempt.
            If ds Is Nothing Then Return
            dt = ds.Tables(0)
            If dt.Rows.Count <= 0 Then
                i = i + 1
                ' Example: the counter starts at 0. The first two failures raise it to 1 and 2 and
                ' only clear the password box. The third raises it to 3 and ends the session.
                If i >= 3 Then
                    MessageBox.Show("对不起，系统拒绝让您继续登录，且将立即自动关闭。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    ' The first running process named "evnovan" (matched case-insensitively) is
                    ' killed and the handler returns. Me.Close is reached only when no such
                    ' process is found.
                    For Each tmp As Process In Process.GetProcesses
                        If tmp.ProcessName.ToLower = "evnovan" Then
                            tmp.Kill()
                            Exit Sub
                        End If
                    Next
                    Me.Close()
                    Exit Sub
                Else
                    MessageBox.Show("系统无法让您登录，请确定您的密码无误，且使用了正确的大小写。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Question)
                    txtPassword.Text = ""
                    txtPassword.Focus()
                    Exit Sub
                End If
            End If

            filePath = MainPath
            ' A path other than the default file under MainPath\ini is split into folder and file
            ' name. The default path sets dbFile directly and clears newfileName.
            If txtDataBasePath.Text.Trim() <> (MainPath & "ini\" & dbName) Then

                Dim vFilePath As String = txtDataBasePath.Text.Trim()
                Dim files As String = vFilePath
                ' The path is split on the backslash, Chr(92), and the last piece is the file
                ' name. Example: "D:\acct\DATA1.DB" gives newfileName "DATA1.DB". IndexOf finds it
                ' at 8, so filePath becomes "D:\acct\" and dbFile is rebuilt as
                ' "D:\acct\DATA1.DB".
                Dim AryStr() As String = files.Split(Chr(92))
                newfileName = AryStr(AryStr.Length - 1)
                Dim str As String = txtDataBasePath.Text.Trim()
                If newfileName.Length <= str.Length Then
                    Dim loc As Integer = str.IndexOf(newfileName)
                    ' loc is -1 when the name is not found and 0 when the path is a bare file name
                    ' with no folder, such as "DATA1.DB". Both cases jump to the missing-files
                    ' warning.
                    If loc <= 0 Then
                        GoTo StartConfig
                    End If
                    filePath = str.Substring(0, loc)
                    dbFile = filePath & newfileName
                End If
            Else
                dbFile = MainPath & "ini\" & dbName
                newfileName = ""
            End If
            ' These five support files are always expected under MainPath\ini, wherever the data
            ' file itself is.
            bilFile = MainPath & "ini\" & "ini.db"
            iniFile = MainPath & "ini\" & "ini.Config"
            iniExcel = MainPath & "ini\" & "ini.xls"
            dbSysTFile = MainPath & "ini\" & "System.db"
            PrintFile = MainPath & "ini\" & "PrintSet.Config"
            ' A missing data file stops the login here. If the data file exists but any one
            ' support file is missing, the reinstall warning at StartConfig is shown instead.
            If Not File.Exists(dbFile) Then
                MessageBox.Show("账套数据文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            Else
                If Not File.Exists(iniExcel) Or Not File.Exists(bilFile) Or Not File.Exists(iniFile) Or Not File.Exists(dbSysTFile) Or Not File.Exists(PrintFile) Then
' The GoTo for an unparseable path also lands here. That case shows the same reinstall warning and
' then falls through to the end of the handler without logging in.
StartConfig:        MessageBox.Show("缺少必要的文件，请重新安装金蝶万能票据。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Else
                    ' When updateSystem returns False the login stops without OK. By then
                    ' updateSystem has already reloaded the path, the connection and the user list
                    ' so the user can try again.
                    If updateSystem() Then       '版本更新

                        ' Note data is loaded into MainUI before the permission globals below are
                        ' set.
                        reLoadInfo()                        '重新加载基础信息
                        ' Each column of the matched row is copied into a global through vNes or
                        ' Nes. The F-prefixed columns come from the left-joined cashier table. If
                        ' any named column is absent from the result, an exception is thrown and
                        ' lands in the Catch below.
                        mUserID = vNes(dt.Rows(0)("ID"))
                        mUserName = Nes(dt.Rows(0)("UserName"))
                        mDescription = Nes(dt.Rows(0)("Description"))
                        mIsManager = vNes(dt.Rows(0)("IsManager"))
                        mNewNote = vNes(dt.Rows(0)("NewNote"))
                        mDeleteNote = vNes(dt.Rows(0)("DeleteNote"))
                        mUpdateNote = vNes(dt.Rows(0)("UpdateNote"))
                        mNewRule = vNes(dt.Rows(0)("NewRule"))
                        mUpdateRule = vNes(dt.Rows(0)("UpdateRule"))
                        mDeleteRule = vNes(dt.Rows(0)("DeleteRule"))
                        mFilterRule = vNes(dt.Rows(0)("FilterRule"))
                        mNewBill = vNes(dt.Rows(0)("NewBill"))
                        mUpdateBill = vNes(dt.Rows(0)("UpdateBill"))
                        mCancelBill = vNes(dt.Rows(0)("CancelBill"))
                        mCanPrint = vNes(dt.Rows(0)("CanPrint"))
                        mDeleteBill = vNes(dt.Rows(0)("DeleteBill"))
                        mShowOwnBill = vNes(dt.Rows(0)("ShowOwnBill"))
                        mNewBillData = vNes(dt.Rows(0)("AddBill"))
                        _cnDayNoteAdd = vNes(dt.Rows(0)("FDayNoteAdd"))
                        _cnDayNoteEdit = vNes(dt.Rows(0)("FDayNoteEdit"))
                        _cnDayNoteDel = vNes(dt.Rows(0)("FDayNoteDel"))
                        _cnDayNoteCheck = vNes(dt.Rows(0)("FDayNoteCheck"))
                        _cnPrint = vNes(dt.Rows(0)("FPrint"))
                        _cnCash = vNes(dt.Rows(0)("FCash"))
                        _cnBankStatement = vNes(dt.Rows(0)("FBankStatement"))
                        _cnMonthClose = vNes(dt.Rows(0)("FMonthClose"))
                        _cnUnMonthClose = vNes(dt.Rows(0)("FUnMonthClose"))
                        _cnCashReport = vNes(dt.Rows(0)("FCashReport"))
                        _cnDayNoteReport = vNes(dt.Rows(0)("FDayNoteReport"))
                        _cnAccountNotReach = vNes(dt.Rows(0)("FAccountNotReach"))
                        _cnBalanceReport = vNes(dt.Rows(0)("FBalanceReport"))
                        loadDBSet()                 '装载数据集
                        ' _Main may not exist yet while the login dialog is showing, so the status
                        ' bar is updated only when it does.
                        If _Main IsNot Nothing Then
                            _Main.sbpUser.Text = mUserName
                        End If
                        ' The chosen path and user name are saved so that LoaddbPaths and
                        ' frmLogin_Load restore them next time.
                        Call WriteIni("DataBasePath", txtDataBasePath.Text.Trim())
                        Call WriteIni("LastLoginName", cmbUser.Text)                   '写入最后登录名
                        ' Each default is written only when ReadIni returns an empty string, so
                        ' values the user already set are kept.
                        Dim ss As String = ReadIni("AutoUpdate")
                        If ss = "" Then
                            Call WriteIni("AutoUpdate", "True")
                        End If
                        ss = ReadIni("DBBackup")
                        If ss = "" Then
                            Call WriteIni("DBBackup", "True")
                        End If
                        ss = ReadIni("DBBackupPath")
                        If ss = "" Then
                            Call WriteIni("DBBackupPath", MainPath)
                        End If
                        ' If the SP check fails, the user is told and the bundled installer is
                        ' started. A failure to start it is swallowed, and the login continues
                        ' either way.
                        If Not CheckNETSP2() Then
                            Try
                                MessageBox.Show("请安装 Microsoft .NET Framework 2.0 SP2 程序。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                                System.Diagnostics.Process.Start(MainPath & "ini\dotnetfx2.0SP2.exe")
                            Catch ex As Exception

                            End Try
                        End If
                        ' Setting DialogResult closes the modal dialog and reports success to the
                        ' caller.
                        Me.DialogResult = Windows.Forms.DialogResult.OK
                    End If
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "88001")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only when the SP value under the .NET 2.0 setup key in HKLM equals 2, and False
    ''' when the value is absent or different. If the key does not exist it is created first,
    ''' leaving SP absent, so the result is False. Any exception is logged and treated as True, so
    ''' no installer prompt follows.
    ''' </summary>
    Private Function CheckNETSP2() As Boolean
        Try
            Dim regkey As Microsoft.Win32.RegistryKey
            regkey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v2.0.50727", False)
            If regkey Is Nothing Then          '创建子键
                regkey = Microsoft.Win32.Registry.LocalMachine.CreateSubKey("SOFTWARE\Microsoft\NET Framework Setup\NDP\v2.0.50727")
            End If
            If regkey.GetValue("SP") Is Nothing Then
                Return False
            Else
                ' Option Strict Off makes this a late-bound comparison, so a registry DWORD of 2
                ' compares equal to the integer 2.
                If regkey.GetValue("SP") <> 2 Then
                    Return False
                Else
                    Return True
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return True
        End Try
    End Function

    ''' <summary>
    ''' Wraps CheckDBVer for the entered path. On False, it reloads the saved path, reopens the data
    ''' connection and rebinds the user list before returning False. An exception is shown to the
    ''' user and also returns False, which blocks the login as well.
    ''' </summary>
    Private Function updateSystem() As Boolean
        Try '**************更新DBVER**********************
            If Not CheckDBVer(txtDataBasePath.Text.Trim()) Then
                LoaddbPaths()
                OpenConnections(txtDataBasePath.Text.Trim(), ConnType.DATA)
                LoadUsers()
                Return False
            Else
                Return True
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show(ex.Message, "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    '加载基础信息
    Private Sub reLoadInfo()
        ' Passes the data set from dsLinkIni to MainUI's NoteSelect and NoteType. Nothing happens
        ' when either dsLinkIni or MainUI is Nothing. Errors are reported with code 88004, but the
        ' login still proceeds because the caller ignores the outcome.
        Try
            Dim tmpDs As DataSet
            tmpDs = dsLinkIni()                   '连接数据库
            If tmpDs Is Nothing Then Exit Sub
            If MainUI Is Nothing Then Exit Sub
            MainUI.NoteSelect.ReLoad(tmpDs)
            MainUI.NoteSelect.LoadNotes("")
            MainUI.NoteType.LoadNoteInfo(tmpDs)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "88004")
        End Try
    End Sub

    ''' <summary>
    ''' The caller of the modal dialog sees Cancel. No state is changed.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' btnNewAcct is hidden and then shown again, so it ends up visible. The full path stays in the
    ''' hidden txtDataBasePath, and only the file name is shown in txtDbName. File browsing is
    ''' enabled only when CheckSoftDog returns True. Errors are only logged, and the form still
    ''' opens.
    ''' </summary>
    Private Sub frmLogin_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            btnNewAcct.Visible = False
            Me.Text = "金蝶万能票据旗舰版登录"
            Me.BackgroundImage = My.Resources.StartUp
            Label3.Visible = True
            txtDataBasePath.Visible = False
            txtDbName.Visible = True
            btnNewAcct.Visible = True
            If Not CheckSoftDog() Then
                btnOpenDialog.Enabled = False
            Else
                btnOpenDialog.Enabled = True
            End If
            Label1.Location = New Point(17, 32)
            cmbUser.Location = New Point(95, 27)
            Me.BackgroundImageLayout = ImageLayout.None
            With lblShowInfo
                .Location = New Point(194, 199)
                .AutoSize = True
                .BackColor = System.Drawing.Color.Transparent
                .ForeColor = Color.Black
            End With
            Dim tmpName As String
            tmpName = ReadIni("LastLoginName")
            If tmpName <> "" Then
                ' FindString returns -1 when no user name matches, and a SelectedIndex of -1
                ' clears the selection. Setting the index raises cmbUser_SelectedIndexChanged,
                ' which empties the password box.
                cmbUser.SelectedIndex = cmbUser.FindString(tmpName)
            End If
            With lblShowComputerName
                .Text = "本软件使用权属于：" & System.Net.Dns.GetHostName()
                .ForeColor = Color.FromArgb(136, 136, 136)
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Rebinds the user list and, unless s is True, reloads the data path from the ini.
    ''' btnOpenDialog_Click passes True so that the file just chosen is not overwritten by the saved
    ''' path.
    ''' </summary>
    Public Sub loadUser(Optional ByVal s As Boolean = False)
        Try
            LoadUsers()
            If Not s Then
                LoaddbPaths()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "88002")
        End Try
    End Sub

    '加载操作员姓名.
    Private Sub LoadUsers()
        ' The old binding is cleared before the query. If the query returns Nothing the combo
        ' stays empty, which makes btnOK_Click return at once. DisplayMember and ValueMember are
        ' set before DataSource so the binding uses them immediately. This method also overwrites
        ' the shared ds.
        Try
            cmbUser.DataSource = Nothing
            ds = SelectRecord("select * from S_Users")
            If ds Is Nothing Then Return
            cmbUser.DataSource = Nothing
            cmbUser.DisplayMember = "UserName"
            cmbUser.ValueMember = "ID"
            cmbUser.DataSource = ds.Tables(0)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    '加载数据库文件路径
    Private Sub LoaddbPaths()
        ' With On Error Resume Next, a failing step does not stop the lines after it. An empty
        ' saved path falls back to the default file under MainPath\ini.
        On Error Resume Next
        Section = "ini"
        Dim tmpStr As String = ReadIni("DataBasePath")
        If tmpStr = "" Then
            txtDataBasePath.Text = MainPath & "ini\" & dbName
        Else
            txtDataBasePath.Text = tmpStr
        End If
        txtDbName.Text = IO.Path.GetFileName(txtDataBasePath.Text.Trim)
    End Sub

    '选择数据库文件.
    Private Sub btnOpenDialog_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOpenDialog.Click
        ' Lets the user pick a .db file and tries to connect to it. If the connection fails or
        ' S_Version cannot be read, the user is warned and the saved path, its connection and the
        ' user list are restored. On success only the user list is reloaded. The new path is saved
        ' only after a successful login, through WriteIni in btnOK_Click.
        Try
            Dim diaOpenFile As OpenFileDialog = New OpenFileDialog
            diaOpenFile.Filter = "数据文件(*.db)|*.db"
            diaOpenFile.FileName = txtDataBasePath.Text   '存放文件相对路径.
            If diaOpenFile.ShowDialog() = DialogResult.Cancel Then Exit Sub
            txtDataBasePath.Text = diaOpenFile.FileName
            If Not OpenConnections(txtDataBasePath.Text.Trim(), ConnType.DATA) Then   '判断打开的数据库是否正确,连接数据库，如果错误则跳回默认数据库
                MessageBox.Show("""" & txtDataBasePath.Text.Trim() & """" & "不是一个金蝶万能票据数据文件，或者文件存在错误。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                LoaddbPaths()
                OpenConnections(txtDataBasePath.Text.Trim(), ConnType.DATA)
                LoadUsers()
                Exit Sub
            End If
            Dim vds As DataSet
            vds = SelectRecord("select * from S_Version", ConnType.DATA, False)
            If vds Is Nothing Then
                MessageBox.Show("""" & txtDataBasePath.Text.Trim() & """" & "不是一个金蝶万能票据数据文件，或者文件存在错误。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                LoaddbPaths()
                OpenConnections(txtDataBasePath.Text.Trim, ConnType.DATA)
                LoadUsers()
                Exit Sub
            End If
            loadUser(True)
            txtDbName.Text = IO.Path.GetFileName(txtDataBasePath.Text.Trim)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "88003")
        End Try
    End Sub

    ''' <summary>
    ''' The three open-button mouse handlers switch its image between the move, down and usual
    ''' pictures.
    ''' </summary>
    Private Sub btnOpenDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOpenDialog.MouseMove
        imageChange("move", "openDialog")
    End Sub
    Private Sub btnOpenDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOpenDialog.MouseDown
        imageChange("down", "openDialog")
    End Sub
    Private Sub btnOpenDialog_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOpenDialog.MouseLeave
        imageChange("usually", "openDialog")
    End Sub

    ''' <summary>
    ''' Maps a state key to an embedded resource named after the assembly name and places the image
    ''' on one of three buttons. An unmatched key leaves mBitmap as Nothing, which clears the button
    ''' image. A missing resource yields a null stream, so the Bitmap constructor throws; the error
    ''' is logged and the old image is kept.
    ''' </summary>
    Private Sub imageChange(ByVal str As String, ByVal whichButton As String)
        Try
            Dim mBitmap As Bitmap
            Dim a As System.Reflection.Assembly = System.Reflection.Assembly.GetExecutingAssembly
            Dim defaultNameSpace As String = a.GetName().Name
            If str = "usually" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".openFile_.jpg"))
            ElseIf str = "move" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".mouseMove_.jpg"))
            ElseIf str = "down" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".mouseDown.JPG"))
            ElseIf str = "OKusually" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".button1.jpg"))
            ElseIf str = "OKmove" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".button2.jpg"))
            ElseIf str = "OKdown" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".button3.jpg"))
            ElseIf str = "Cancelusually" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".buttonCancel1.jpg"))
            ElseIf str = "Cancelmove" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".buttonCancel2.jpg"))
            ElseIf str = "Canceldown" Then
                mBitmap = New Bitmap(a.GetManifestResourceStream(defaultNameSpace & ".buttonCancel3.jpg"))
            End If

            Dim oldImage As Image = Nothing
            ' Any whichButton other than "openDialog" or "btnOK" targets btnCancel.
            If whichButton = "openDialog" Then
                oldImage = Me.btnOpenDialog.Image
                Me.btnOpenDialog.Image = mBitmap
            ElseIf whichButton = "btnOK" Then
                oldImage = Me.btnOK.Image
                Me.btnOK.Image = mBitmap
            Else
                oldImage = Me.btnCancel.Image
                Me.btnCancel.Image = mBitmap
            End If
            ' Every call creates a new bitmap, so the replaced one is disposed. The identity check
            ' keeps the image just assigned from being disposed.
            If oldImage IsNot Nothing AndAlso oldImage IsNot mBitmap Then oldImage.Dispose()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub btnOK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseDown
        imageChange("OKdown", "btnOK")
    End Sub

    Private Sub btnOK_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.MouseLeave
        imageChange("OKusually", "btnOK")
    End Sub

    ''' <summary>
    ''' MouseMove fires repeatedly, so each move loads a fresh bitmap and disposes the previous one.
    ''' </summary>
    Private Sub btnOK_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseMove
        imageChange("OKmove", "btnOK")
        sender.Cursor = Cursors.Hand
    End Sub

    ''' <summary>
    ''' Releasing the mouse restores the usual image, matching MouseLeave.
    ''' </summary>
    Private Sub btnOK_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnOK.MouseUp
        imageChange("OKusually", "btnOK")
    End Sub

    Private Sub btnCancel_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseDown
        imageChange("Canceldown", "btnCancel")
    End Sub

    Private Sub btnCancel_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.MouseLeave
        imageChange("Cancelusually", "btnCancel")

    End Sub

    Private Sub btnCancel_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseMove
        imageChange("Cancelmove", "btnCancel")
        sender.Cursor = Cursors.Hand
    End Sub

    Private Sub btnCancel_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnCancel.MouseUp
        imageChange("Cancelusually", "btnCancel")
    End Sub

    ''' <summary>
    ''' Enter calls btnOK_Click directly with the key event arguments, which that handler does not
    ''' use.
    ''' </summary>
    Private Sub frmLogin_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            btnOK_Click(sender, e)
        End If
    End Sub

    Private Sub frmLogin_VisibleChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.VisibleChanged
        ' Under Mono the splash form comes back disabled when it is shown again as the login
        ' dialog; it is enabled once the dialog's message loop runs.
        If Me.Visible AndAlso Me.Modal Then Me.BeginInvoke(New MethodInvoker(Sub() Me.Enabled = True))
    End Sub

    ''' <summary>
    ''' The global blnCheckFiles flag is cleared whenever the dialog closes, whatever the result.
    ''' </summary>
    Private Sub frmLogin_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        blnCheckFiles = False
    End Sub

    Private Sub txtPassword_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPassword.GotFocus
        txtPassword.SelectAll()
    End Sub

    ''' <summary>
    ''' Any change of user empties the password, including selections made from code in
    ''' frmLogin_Load.
    ''' </summary>
    Private Sub cmbUser_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbUser.SelectedIndexChanged
        txtPassword.Text = ""
    End Sub

    '助记密码
    Private Sub labpsw_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labpsw.Click
        ' Clicking the hint label hides it and moves focus to the password box.
        labpsw.Visible = False
        txtPassword.Focus()
    End Sub


    ''' <summary>
    ''' Copies the template tempdb.db under MainPath\ini to a new file named "DATA" plus a 14-digit
    ''' timestamp and ".DB". If the template is missing, nothing is copied and no message is shown.
    ''' The new file is not selected or opened; the user must choose it with the open dialog.
    ''' </summary>
    Private Sub btnNewAcct_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNewAcct.Click
        Try
            If MessageBox.Show("确定要新建账套吗？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) = Windows.Forms.DialogResult.OK Then
                Dim sf As String = MainPath & "ini\tempdb.db"
                Dim df As String = MainPath & "ini\DATA" & Now.ToString("yyyyMMddHHmmss") & ".DB"
                If IO.File.Exists(sf) Then
                    If sf <> df Then
                        IO.File.Copy(sf, df, True)
                    End If
                    MessageBox.Show("新建账套完毕。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' sender is late-bound under Option Strict Off, so Cursor is set on whatever control raised
    ''' the event.
    ''' </summary>
    Private Sub btnNewAcct_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnNewAcct.MouseMove
        sender.Cursor = Cursors.Hand
    End Sub
End Class
