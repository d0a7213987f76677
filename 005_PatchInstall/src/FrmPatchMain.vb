' A Windows Forms patch installer. On load it shows the patch version and readme and fills the
' install folder from the registry. The install button checks the chosen folder, copies each
' subfolder of the patch's Update directory into it, and runs semicolon-separated SQL scripts
' against two Jet databases through the shared oOlecon and Templcn connections. It then seeds two
' lookup tables from an Excel workbook if they are empty, stores the folder in the registry and
' runs an optional batch file. dbSysTFile must be set before OpenConnections, and OpenConnections
' must run before any query on the chosen ConnType.
Imports System.IO
Imports System.Data.OleDb
Imports System.Text
Imports Microsoft.Win32


Public Class FrmPatchMain

    ''' <summary>
    ''' Chooses which shared connection OpenConnections, ExecuteQuerys and ExecuteParamQuerys use:
    ''' DATA maps to oOlecon and Template maps to Templcn.
    ''' </summary>
    Public Enum ConnType
        DATA
        Template
    End Enum

    ''' <summary>
    ''' Connection to the install's DATA.db. It is reopened by OpenConnections and also read
    ''' directly by SelectRecord when probing the seed tables.
    ''' </summary>
    Dim oOlecon As New OleDbConnection
    Dim Templcn As New OleDbConnection
    ''' <summary>
    ''' Every forward slash becomes a backslash, because the Replace count of -1 means all
    ''' occurrences. File names are appended with no separator, so this value must end in one.
    ''' </summary>
    Dim MainPath As String = Replace(AppPath(), "/", "\", 1, -1)
    ''' <summary>
    ''' Scratch variable that is reassigned to each patch file path built from MainPath before that
    ''' path is used.
    ''' </summary>
    Dim _path As String = ""  '主目录
    ''' <summary>
    ''' Workgroup system database embedded in every connection string. It is set in btnInstall_Click
    ''' once the folder check passes.
    ''' </summary>
    Dim dbSysTFile As String = ""
    Dim _RegPath As String = "SOFTWARE\Kingdee\peitao"
    ''' <summary>
    ''' Registry handles shared by ReadRegFilePath and wRegFilePath. Each method reassigns both
    ''' before using them.
    ''' </summary>
    Dim RegKey As RegistryKey
    Dim _IsRegKey As RegistryKey


    Private Sub FrmPatchMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Cursor = Cursors.WaitCursor

            ' If any step throws, the remaining steps are skipped, so a missing Version.txt also
            ' leaves the readme box and the install path empty.
            _path = MainPath & "Version.txt"
            Me.Text &= "(" & System.IO.File.ReadAllText(_path) & ")"
            _path = MainPath & "ReadMe.txt"
            ' The readme is decoded as GB2312, while Version.txt is read with the default
            ' encoding.
            Me.rtbContext.Text = System.IO.File.ReadAllText(_path, System.Text.Encoding.GetEncoding("GB2312"))
            txtPatchPath.Text = ReadRegFilePath()

            Me.Cursor = Cursors.Default
        Catch ex As Exception
        End Try
    End Sub

    '退出安装
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Close()
    End Sub

    '选择安装目录
    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        ' Errors are ignored, so an invalid path in the text box does not stop the dialog from
        ' opening.
        On Error Resume Next
        FolderBrowserDialog1.SelectedPath = txtPatchPath.Text        '得到当注册表中记录目录给浏览对话框
        FolderBrowserDialog1.ShowNewFolderButton = False
        FolderBrowserDialog1.Description = "请选择万能票据安装目录："
        If FolderBrowserDialog1.ShowDialog = Windows.Forms.DialogResult.OK Then
            txtPatchPath.Text = FolderBrowserDialog1.SelectedPath       '保存选择的目录到文件
        End If
    End Sub

    '自述文件
    Private Sub btnText_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnText.Click
        Try
            Me.Cursor = Cursors.WaitCursor

            _path = MainPath & "ReadMe.txt"
            ' Opens the readme with its associated program. A failure only resets the cursor.
            Process.Start(_path)

            Me.Cursor = Cursors.Default
        Catch ex As Exception
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    '安装补丁
    Private Sub btnInstall_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnInstall.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim Strsql As String = ""
            Dim sArray() As String = Nothing
            Dim mPath As Object
            Dim mFileVersionInfo As System.Diagnostics.FileVersionInfo = Nothing
            mPath = txtPatchPath.Text
            ' A valid install folder must contain bin\EvnoVan.exe, and that file's ProductName
            ' must match the exact string below.
            If File.Exists(mPath & "\bin\EvnoVan.exe") = False Then
                MessageBox.Show("不是有效的安装路径！", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            Else '验证补丁是否正确
                mFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(mPath & "\bin\EvnoVan.exe")
                If mFileVersionInfo.ProductName <> "金蝶万能票据旗舰版" Then
                    MessageBox.Show("不是正确的补丁包安装程序。", "提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            If File.Exists(mPath & "\ini\System.db") = False Then
                MessageBox.Show("缺少安装目录文件，请检查安装目录是否完整。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            Else
                ' Recorded before any OpenConnections call, because the connection string refers
                ' to this file.
                Me.dbSysTFile = mPath & "\ini\System.db"
            End If

            '开始执行
            _path = MainPath & "Update"
            '复制文件到安装目录
            Dim filterFile As String = File.ReadAllText(MainPath & "ExceptFile.txt", System.Text.Encoding.GetEncoding("GB2312"))
            Dim str As Char() = {";"c}

            ' Splitting on ';' yields the exception file names. A trailing semicolon adds an empty
            ' entry, which never matches a real file name.
            Dim filter As String() = filterFile.Split(str)
            If Directory.Exists(_path) Then
                Try
                    Dim i As Integer
                    ' Each immediate subfolder of Update is copied under the install folder. For
                    ' example, Update\bin merges into mPath\bin. Files sitting directly in Update
                    ' are not copied.
                    For i = 0 To Directory.GetDirectories(_path).Length - 1
                        CopyDirectory(Directory.GetDirectories(_path)(i), mPath, filter)
                    Next
                Catch err As Exception
                    ' Every copy exception is reported as the program still running, since a
                    ' locked file is the expected cause.
                    MessageBox.Show("请先关闭金蝶万能票据，后安装补丁。", "安装失败", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End Try
            End If
            _path = MainPath & "DataSQL.txt"
            Strsql = File.ReadAllText(_path, System.Text.Encoding.GetEncoding("GB2312"))

            ' Each piece between semicolons runs as one statement, so a semicolon inside a string
            ' literal would split that statement.
            sArray = Strsql.Split(str)
            If OpenConnections(mPath & "\ini\DATA.db", ConnType.DATA) = False Then
                MessageBox.Show("安装补丁失败！", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '升级数据库并设置版本号
            mFileVersionInfo = System.Diagnostics.FileVersionInfo.GetVersionInfo(mPath & "\bin\EvnoVan.exe")
            Dim newVer As String = String.Format("{0}.{1}.{2}", mFileVersionInfo.FileMajorPart, mFileVersionInfo.FileMinorPart, mFileVersionInfo.FileBuildPart, mFileVersionInfo.FilePrivatePart)
            ' With ShowError False a failed statement just returns False. Here and in the loops
            ' below, failures are ignored and the remaining statements still run.
            ExecuteQuerys("Update S_Version set Version='" & newVer & "'", ConnType.DATA, False)

            For i As Integer = 0 To sArray.Length - 1
                Call ExecuteQuerys(sArray(i), ConnType.DATA, False)
            Next i
            _path = MainPath & "TemSQL.txt"
            Strsql = File.ReadAllText(_path, System.Text.Encoding.GetEncoding("GB2312"))
            sArray = Strsql.Split(str)
            ' Template scripts run against ini.db on the second connection, so DATA.db stays open
            ' on oOlecon.
            If OpenConnections(mPath & "\ini\ini.db", ConnType.Template) = False Then
                MessageBox.Show("安装补丁失败！", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            For i As Integer = 0 To sArray.Length - 1
                Call ExecuteQuerys(sArray(i), ConnType.Template, False)
            Next i

            Dim Mpath1 As String
            Dim dllExcel As String
            Dim ds As DataSet
            Dim ExcelMDataSet As DataSet
            Dim ExcelBDataSet As DataSet
            Dim Strsqls As String

            ''初始化分类档案表，初始化基础档案字段定义表
            Mpath1 = MainPath & "tData.xls"
            ' The Jet provider reads the workbook through Excel 8.0 mode, and each sheet is
            ' queried as a table named [Sheet$].
            dllExcel = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Mpath1 & ";Extended Properties=Excel 8.0;"
            Dim cn As New OleDbConnection
            cn.ConnectionString = dllExcel
            cn.Open()
            ds = SelectRecord("Select * From [S_LevelClass$]", cn)
            Strsqls = ""
            ' OpenConnections closes oOlecon and opens it again on the same file, giving the
            ' seeding step a fresh connection.
            If (OpenConnections(mPath & "\ini\DATA.db", ConnType.DATA)) = False Then
                MessageBox.Show("安装补丁失败。", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            ' A one-row probe decides whether to seed. Rows are inserted only when the table is
            ' empty, so running the patch again does not duplicate them.
            ExcelMDataSet = SelectRecord("Select top 1 * From S_LevelClass", oOlecon)
            If ExcelMDataSet.Tables(0).Rows.Count = 0 Then
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Strsqls = "insert into S_LevelClass(ClassName,TableName,IsDef) values (?,?,?)"
                    ' Values bind to the ? placeholders in argument order: ClassName, TableName,
                    ' IsDef.
                    ExecuteParamQuerys(Strsqls, ConnType.DATA, ds.Tables(0).Rows(i).Item("ClassName"), ds.Tables(0).Rows(i).Item("TableName"), ds.Tables(0).Rows(i).Item("IsDef"))
                Next i
            End If
            '基础档案字段定义
            ds = SelectRecord("Select * From [S_BaseFiled$]", cn)
            ExcelBDataSet = SelectRecord("Select top 1 * From S_BaseFiled", oOlecon)
            If ExcelBDataSet.Tables(0).Rows.Count = 0 Then
                For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                    Strsqls = "insert into S_BaseFiled(ClassID,FieldID,FieldName,FieldShowName,IsKey) values (?,?,?,?,?)"
                    ' The five sheet columns fill the five placeholders in the same order as the
                    ' column list.
                    ExecuteParamQuerys(Strsqls, ConnType.DATA, ds.Tables(0).Rows(i).Item("ClassID"), ds.Tables(0).Rows(i).Item("FieldID"), ds.Tables(0).Rows(i).Item("FieldName"), ds.Tables(0).Rows(i).Item("FieldShowName"), ds.Tables(0).Rows(i).Item("IsKey"))
                Next i
            End If
            cn.Close()
            '写入注册表 总目录
            wRegFilePath(Me.txtPatchPath.Text.Trim)

            If File.Exists(mPath & "\bin\RegET99.bat") Then
                ' The install waits for the batch file to finish before it reports success.
                Dim obj As Process = Process.Start(mPath & "\bin\RegET99.bat")
                obj.WaitForExit()
                obj.Close()
            End If
            MessageBox.Show("安装补丁成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Me.Cursor = Cursors.Default
            Me.Close()
        Catch ex As Exception
            ' Any exception not handled above, including a SelectRecord result of Nothing being
            ' dereferenced, shows the full exception text.
            MessageBox.Show(ex.ToString & "安装补丁失败！", "警告", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    ''' <summary>
    ''' 读取注册表 安装路径
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ReadRegFilePath()

        ' This default is returned when the key is missing or reading fails. For example, a
        ' missing value makes GetValue return Nothing, ToString then throws, and the Catch returns
        ' this path.
        Dim mPath As String = "C:\Program Files\kingdee\WNPJQJB"

        Try
            RegKey = Registry.LocalMachine
            ' The key is opened writable. A failure to open it, such as missing rights under
            ' LocalMachine, lands in the Catch and also yields the default.
            _IsRegKey = RegKey.OpenSubKey(_RegPath, True)
            '判断是否存在该项
            If Not _IsRegKey Is Nothing Then
                mPath = _IsRegKey.GetValue("WNPJQJBPATH").ToString()
            End If
            Return mPath
        Catch ex As Exception
            Return mPath
        End Try
    End Function

    ''' <summary>
    ''' 向注册表写入数据
    ''' </summary>
    ''' <param name="mPath"></param>
    ''' <remarks></remarks>
    Private Sub wRegFilePath(ByVal mPath As String)
        Try
            RegKey = Registry.LocalMachine
            _IsRegKey = RegKey.OpenSubKey(_RegPath, True)
            '判断是否存在该项
            If _IsRegKey Is Nothing Then
                ' CreateSubKey creates every missing level of the path. Any error while writing is
                ' swallowed.
                _IsRegKey = RegKey.CreateSubKey(_RegPath)
            End If
            _IsRegKey.SetValue("WNPJQJBPATH", mPath)
        Catch ex As Exception
            '写入出错
        End Try
    End Sub

#Region "数据库操作部分"

    ''' <summary>
    ''' Opens the connection picked by _cnType on mFileName. It returns False for a blank or missing
    ''' file or when Open throws, and True otherwise.
    ''' </summary>
    Private Function OpenConnections(ByVal mFileName As String, _
            Optional ByVal _cnType As ConnType = ConnType.DATA) As Boolean
        '连接数据库，可以打开多个DB连接
        Dim dllOledb As String
        Try
            If oOlecon Is Nothing Then
                oOlecon = New OleDbConnection
            End If
            If mFileName.Trim = "" Then Return False
            If System.IO.File.Exists(mFileName.Trim) = False Then Return False
            ' Every database is opened through the workgroup file in dbSysTFile as the
            ' administrator user.
            dllOledb = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & mFileName & _
                ";Jet OLEDB:System Database=" & dbSysTFile & ";User ID=administrator;Password=<password>;"
            If _cnType = ConnType.Template Then
                If Templcn Is Nothing Then Return False
                ' The connection is closed first, because ADO.NET does not allow ConnectionString
                ' to change while the connection is open.
                If Templcn.State <> ConnectionState.Closed Then Templcn.Close()
                Templcn.ConnectionString = dllOledb
                Templcn.Open()
            Else
                If oOlecon Is Nothing Then Return False
                If oOlecon.State <> ConnectionState.Closed Then oOlecon.Close()
                oOlecon.ConnectionString = dllOledb
                oOlecon.Open()
            End If
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    ''' <summary>
    ''' Runs one non-query statement on the connection chosen by _cnType. It returns True on success
    ''' and False on any exception, including an empty statement left over from splitting a script.
    ''' </summary>
    Private Function ExecuteQuerys(ByVal selectCommand As String, Optional ByVal _cnType As ConnType = ConnType.DATA, _
            Optional ByVal ShowError As Boolean = True) As Boolean
        Dim cmd As OleDbCommand
        Try
            cmd = New OleDbCommand
            With cmd
                If _cnType = ConnType.Template Then
                    .Connection = Templcn
                Else
                    .Connection = oOlecon
                End If

                .CommandText = selectCommand
                .CommandType = CommandType.Text
                .ExecuteNonQuery()
                .Dispose()
            End With
            cmd = Nothing
            Return True
        Catch ex As Exception
            Return False
        End Try

    End Function

    Private Function ExecuteParamQuerys(ByVal selectCommand As String, ByVal _cnType As ConnType, _
            ByVal ParamArray values() As Object) As Boolean
        Try
            ' OleDb binds parameters by position, not by name, so the generated names @p0, @p1 and
            ' so on simply fill the ? markers from left to right.
            Using cmd As New OleDbCommand(selectCommand, If(_cnType = ConnType.Template, Templcn, oOlecon))
                For n As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & n, values(n))
                Next
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Fills a new DataSet from selectCommand on the given connection. It returns Nothing on any
    ''' error, so callers that read Tables(0) without checking will throw.
    ''' </summary>
    Private Function SelectRecord(ByVal selectCommand As String, ByRef _oledb As OleDbConnection) As DataSet
        Dim cmd As OleDbCommand
        Dim da As OleDbDataAdapter
        Dim da_ds As DataSet
        Try
            cmd = New OleDbCommand
            With cmd
                .Connection = _oledb
                .CommandText = selectCommand
                .CommandType = CommandType.Text
                da = New OleDbDataAdapter(cmd)

                da_ds = New DataSet
                da.Fill(da_ds) 'ds represents the Data Set
                .Dispose()
                da.Dispose()
            End With
            Return da_ds
        Catch ex As Exception
            Return Nothing
        End Try

    End Function

#End Region

#Region "文件复制部分"

    ''' <summary>
    ''' Copies srcdir into desdir as a same-named subfolder, recursing into subfolders and
    ''' overwriting files. A file is skipped when its name is in _except and that file already
    ''' exists at the destination.
    ''' </summary>
    Private Sub CopyDirectory(ByVal srcdir As String, ByVal desdir As String, Optional ByVal _except As String() = Nothing)

        ' Path.GetFileName takes the last part after either separator (Mono lists entries with "/").
        Dim folderName As String = Path.GetFileName(srcdir)

        Dim desfolderdir As String = desdir & "\" & folderName

        ' A trailing backslash avoids a doubled separator. With desdir "C:\App\" and srcdir ending
        ' in bin, the target is "C:\App\bin".
        If desdir.LastIndexOf("\") = (desdir.Length - 1) Then
            desfolderdir = desdir & folderName
        End If
        Dim filenames As String() = Directory.GetFileSystemEntries(srcdir)

        For Each fileEntry As String In filenames


            If Directory.Exists(fileEntry) Then

                ' The child folder is created first. The recursive call then passes desfolderdir
                ' as the parent, so the child's own name is appended again inside that call.
                Dim currentdir As String = desfolderdir & "\" & Path.GetFileName(fileEntry)
                If Not Directory.Exists(currentdir) Then
                    Directory.CreateDirectory(currentdir)
                End If

                CopyDirectory(fileEntry, desfolderdir, _except)
            Else
                Dim srcfileName As String = Path.GetFileName(fileEntry)
                Dim exceptFile As String = srcfileName
                Dim IsExcept As Boolean = False

                ' A file named in ExceptFile.txt keeps the installed copy when there is one.
                For i As Integer = 0 To _except.Length - 1
                    ' Matching is an exact, case-sensitive comparison of the bare file name. A
                    ' listed file that is not yet installed is still copied.
                    If _except(i) = exceptFile AndAlso File.Exists(desfolderdir & "\" & _except(i)) Then IsExcept = True
                Next
                If Not IsExcept Then
                    srcfileName = desfolderdir & "\" & srcfileName
                    If Not Directory.Exists(desfolderdir) Then
                        Directory.CreateDirectory(desfolderdir)
                    End If
                    ' Overwrite is True, so installed files that are not excepted are replaced.
                    File.Copy(fileEntry, srcfileName, True)
                End If

            End If
        Next

    End Sub

#End Region

    ''' <summary>
    ''' Opens the vendor web page in the default browser, ignoring any error.
    ''' </summary>
    Private Sub linklabeis100_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles linklabeis100.LinkClicked
        On Error Resume Next
        System.Diagnostics.Process.Start("http://www.vendor.example")

    End Sub

    ''' <summary>
    ''' Opens the online shop page in the default browser, ignoring any error.
    ''' </summary>
    Private Sub LinkLabshop_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles LinkLabshop.LinkClicked
        On Error Resume Next
        System.Diagnostics.Process.Start("http://shop.vendor.example")

    End Sub


End Class
