Imports System.Web.Services.Protocols

''' <summary>
''' Windows form that registers this installation through the SoftReg.SoftAdmin web service. On load
''' it reads a local XML customer file, creating an empty one first if needed. The confirm button
''' validates the form, checks the card, and registers the user and the software on the server. For
''' once-registration records it then downloads a license file into the ini folder.
''' </summary>
Public Class FrmMivolixReg
    ''' <summary>
    ''' Values are compared against the integer returned by AddUseOneRegCard. Only Success lets
    ''' registration continue. OverLimited has no case of its own, so it falls into Case Else and
    ''' ends the click without a message.
    ''' </summary>
    Private Enum enmCardUseResult
        [Error] = 0     '发生错误
        Success = 1     '卡片注册成功
        PSWError = 2    'CDKEY或注册授权码错误
        beUsed = 3      '卡已被使用
        CardLocked = 4  '卡已被锁定
        NoPrint = 5
        OverLimited = 6
    End Enum
    Private Enum enuCardStatus
        Lock = -1
        NoPrint = 0
        Print = 1
        Used = 2
    End Enum
    ''' <summary>
    ''' Compared with the FRegType column returned by getFSoftList. Only OnceReg (2) leads to card
    ''' use and a license download in btnConfirm_Click.
    ''' </summary>
    Private Enum enuRegType
        CardReg = 1
        OnceReg = 2
    End Enum
    ''' <summary>
    ''' A new instance is created for each license download and disposed once the completion handler
    ''' has set done.
    ''' </summary>
    Private WithEvents myWebclient As System.Net.WebClient

    ''' <summary>
    ''' Stays Nothing when LoadRegInfo finds no internet connection. btnConfirm_Click then exits
    ''' silently after its field checks.
    ''' </summary>
    Private _WebReg As SoftReg.SoftAdmin
    ''' <summary>
    ''' Set by LoadRegInfo. CreateRegStation refuses to run while this is still empty.
    ''' </summary>
    Private _mRegPath As String = ""

    ''' <summary>
    ''' Set to True only by client_DownloadFileCompleted. The wait loop in btnConfirm_Click spins
    ''' until it changes.
    ''' </summary>
    Private done As Boolean = False


    Private Sub FrmMivolixReg_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Call LoadRegInfo()
    End Sub

    ''' <summary>
    ''' 加载注册信息
    ''' </summary>
    Private Sub LoadRegInfo()
        Try
            ' The customer file lives under the program's main path, in ini\CusInfo.Config.
            _mRegPath = CommonClass.ModCommon.MainPath & "ini\CusInfo.Config"
            ' The software code is filled before the connection check, so it still appears when
            ' offline.
            txtSoftCode.Text = getSoftwareCode()
            If Not Fun.ConnectIneternet(True) Then Exit Sub
            _WebReg = New SoftReg.SoftAdmin
            _WebReg.Url = "http://softreg.example/SoftReg/Admin/SoftAdmin.asmx"
            ' On first use an empty file with a schema is written, so that the read below finds a
            ' T_RegStation table with no rows.
            If Not System.IO.File.Exists(_mRegPath) Then '第一次使用
                If Not CreateRegStation() Then Exit Sub
            End If
            Dim tmpDs As DataSet = getdsCusInfo()
            If tmpDs Is Nothing Then Exit Sub
            Dim dt As DataTable = tmpDs.Tables(0)
            ' Only the first stored row is shown, even if the file holds several.
            If dt.Rows.Count > 0 Then
                txtUserID.Text = Fun.Nes(dt.Rows(0).Item("LoginID"))
                txtUserPwd.Text = Fun.Nes(dt.Rows(0).Item("Password"))
                ' The confirm box is prefilled with the stored password, so re-registering passes
                ' the equality check without retyping.
                txtConfirmPwd.Text = txtUserPwd.Text
                txtCompany.Text = Fun.Nes(dt.Rows(0).Item("Corporation"))
                txtEmail.Text = Fun.Nes(dt.Rows(0).Item("EMail"))
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "CN00120", "", "")
        End Try

    End Sub
    ''' <summary>
    ''' 获取当前的注册信息
    ''' </summary>
    ''' <returns></returns>
    Private Function getdsCusInfo() As DataSet
        Try
            Dim ds As New DataSet
            ' ReadSchema relies on the inline schema written by CreateRegStation and WriteCusInfo.
            ' A missing or malformed file throws, and the error is logged and Nothing returned.
            ds.ReadXml(_mRegPath, XmlReadMode.ReadSchema)
            If ds Is Nothing Then Return Nothing
            Return ds
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
    Private Function CreateRegStation() As Boolean
        Try
            Dim fs As IO.FileStream
            Dim ds As New DataSet
            Dim dt As New DataTable
            If _mRegPath = "" Then Return False
            ' Creates the file, or truncates an existing one. The handle is closed at once so that
            ' WriteXml can reopen the path.
            fs = System.IO.File.Create(_mRegPath)
            fs.Close()
            fs = Nothing
            With dt
                ' ReadCusInfo and WriteCusInfo look this table up by name, so the name must stay
                ' T_RegStation.
                .TableName = "T_RegStation"
                ' FID holds the server user number and is the key that WriteCusInfo uses to
                ' replace a row.
                .Columns.Add(New DataColumn("FID", GetType(String)))
                .Columns.Add(New DataColumn("LoginID", GetType(String)))
                .Columns.Add(New DataColumn("Password", GetType(String)))
                .Columns.Add(New DataColumn("Corporation", GetType(String)))
                .Columns.Add(New DataColumn("EMail", GetType(String)))
            End With
            ds.Tables.Add(dt)
            ds.AcceptChanges()
            ' Writing the schema lets later ReadSchema calls rebuild all five string columns, even
            ' while the table has no rows.
            ds.WriteXml(_mRegPath, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function


    ''' <summary>
    ''' The label overlays the text box as a hint. Clicking it hides it and moves input focus to the
    ''' box.
    ''' </summary>
    Private Sub labSid_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles labSid.Click
        labSid.Visible = False
        txtSID.Focus()
    End Sub

    Private Sub labcdkey_Click(ByVal sender As Object, ByVal e As EventArgs) Handles labcdkey.Click
        labcdkey.Visible = False
        txtRID.Focus()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Checks run in a fixed order, and the first failure shows a message, focuses the field and
    ''' exits. Only then come the server steps: card check, user account, software record, card use,
    ''' license download and an optional backup.
    ''' </summary>
    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            If txtSoftCode.Text.Trim = "" Then MessageBox.Show("软件特征码不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : Exit Sub
            If txtSID.Text.Trim = "" Then MessageBox.Show("软件授权码不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtSID.Focus() : Exit Sub
            If Not IsNumeric(txtSID.Text.Trim) Then MessageBox.Show("请输入正确的软件授权码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtSID.Focus() : Exit Sub
            ' Eight characters is a minimum, and longer codes pass this check. The TextChanged
            ' handler has already stripped non-digits.
            If txtSID.Text.Length < 8 Then MessageBox.Show("请输入8位有效的软件授权码。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtSID.Focus() : Exit Sub
            If txtRID.Text.Trim = "" Then MessageBox.Show("CDKEY不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtRID.Focus() : Exit Sub
            If Not IsNumeric(txtRID.Text.Trim) Then MessageBox.Show("请输入正确的CDKEY。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtRID.Focus() : Exit Sub
            If txtRID.Text.Length < 16 Then MessageBox.Show("请输入16位有效的CDKEY。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtRID.Focus() : Exit Sub
            If txtUserID.Text.Trim = "" Then MessageBox.Show("用户名不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtUserID.Focus() : Exit Sub
            If txtUserID.Text.Length < 4 Then MessageBox.Show("请输入至少4位有效的用户名。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtUserID.Focus() : Exit Sub '用户名必须大于等于4位
            ' When CheckSpecialChar rejects the name, the box is cleared and this method shows no
            ' message of its own.
            If Not CommonClass.ModCommon.CheckSpecialChar(txtUserID.Text.Trim, True) Then txtUserID.Text = "" : txtUserID.Focus() : Exit Sub '用户名特殊字符的验证提示
            If txtUserPwd.Text = "" Then MessageBox.Show("密码不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtUserPwd.Focus() : Exit Sub
            ' Passwords are compared untrimmed, while CInfo and WriteCusInfo store the trimmed
            ' value.
            If txtUserPwd.Text <> txtConfirmPwd.Text Then MessageBox.Show("两次输入的密码不同，请重新检查。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : Exit Sub
            If txtCompany.Text.Trim = "" Then MessageBox.Show("单位名称不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtCompany.Focus() : Exit Sub
            If Not CommonClass.ModCommon.CheckSpecialChar(txtCompany.Text.Trim, True) Then txtCompany.Focus() : Exit Sub '单位名称特殊字符的验证提示
            If txtEmail.Text.Trim = "" Then MessageBox.Show("电子信箱不能为空。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information) : txtEmail.Focus() : Exit Sub
            If Not IsValidEmail(txtEmail.Text.Trim) Then MessageBox.Show("请输入正确的电子信箱。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation) : txtEmail.Focus() : Exit Sub
            ' An offline start leaves the proxy Nothing, so the click ends here with no message.
            If _WebReg Is Nothing Then Exit Sub

            ' The same literal 3 is passed as the software argument to every later service call in
            ' this method.
            If Not _WebReg.CheckFOnceRegSoft(txtSID.Text.Trim, txtRID.Text.Trim, 3) Then '前台调用,不注册，所以是false
                MessageBox.Show("授权码或CDKEY错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                txtRID.Focus()
                Exit Sub
            End If

            ' Fields the form does not collect are sent as empty strings, -1 or fixed text.
            Dim CInfo As New SoftReg.CusInfo
            With CInfo
                .LoginID = txtUserID.Text.Trim
                .Password = txtUserPwd.Text.Trim
                .LinkMan = ""
                .Corporation = txtCompany.Text.Trim
                .Telephone = ""
                .DisID = -1
                .Address = ""
                .PostCode = ""
                .EMail = txtEmail.Text.Trim
                .QuestionID = 1
                .MyQuestion = "金蝶配套产品"
                .Key = "金蝶配套产品"
            End With

            ' A server account is created only when the local file has no row. With a stored row,
            ' the user is assumed to exist on the server already.
            If Not ReadCusInfo() Then
                If _WebReg.CheckUserRegID(txtUserID.Text.Trim) Then
                    MessageBox.Show("用户名已被使用。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    txtUserID.Text = ""
                    txtUserID.Focus()
                    Exit Sub
                End If
                If Not _WebReg.AddUserReg(CInfo) Then
                    MessageBox.Show("用户信息登记出错！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
            End If

            ' The numeric id is passed to WriteCusInfo's String parameter, so it is converted
            ' implicitly and stored as FID text.
            Dim UserIDNo As Integer = _WebReg.getUserRegID(txtUserID.Text.Trim)
            If Not WriteCusInfo(UserIDNo) Then Exit Sub

            ' A True result means this software code is already recorded for the user, and the
            ' click stops there.
            If _WebReg.CheckSoftInfo(UserIDNo, 3, txtSoftCode.Text.Trim) Then
                MessageBox.Show("注册信息已登记！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If

            If Not _WebReg.AddSoftList(UserIDNo, 3, txtSoftCode.Text.Trim, "", "") Then
                MessageBox.Show("注册信息登记出错！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            End If
            ' Reads back the software record just added. Its first row's FRegType and FStatus
            ' decide the path below.
            Dim DtFSoftList As DataTable = _WebReg.getFSoftList(UserIDNo, 3, txtSoftCode.Text.Trim).Tables(0)

            If DtFSoftList Is Nothing Then Exit Sub
            If DtFSoftList.Rows.Count <= 0 Then Exit Sub
            ' vNes normalizes the database value before CInt, so both fields are read as plain
            ' integers.
            Dim RegType As Integer = CInt(Fun.vNes(DtFSoftList.Rows(0).Item("FRegType")))
            Dim FStatus As Integer = CInt(Fun.vNes(DtFSoftList.Rows(0).Item("FStatus")))
            ' Example: FRegType 2 and FStatus 2 show the already-registered message and exit
            ' without downloading.
            If RegType = enuRegType.OnceReg And FStatus = enuRegType.OnceReg Then
                MessageBox.Show("您的软件已注册，请直接下载软件授权。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            Dim LicFileName As String = ""
            '部分用户没收到期待已久的授权码怎么办 在授权生产表中查询
            If RegType = enuRegType.OnceReg Then
                ' The service returns an integer that matches enmCardUseResult. The empty Success
                ' case falls through to license generation after the Select.
                Select Case _WebReg.AddUseOneRegCard(UserIDNo, 3, txtSoftCode.Text.Trim, txtSID.Text.Trim, txtRID.Text.Trim)
                    Case enmCardUseResult.Success

                    Case enmCardUseResult.CardLocked
                        MessageBox.Show("卡片已被锁定，不能进行注册。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Case enmCardUseResult.beUsed
                        MessageBox.Show("该卡片已被注册，不能再使用。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Exit Sub
                    Case enmCardUseResult.PSWError
                        MessageBox.Show("注册授权码或CDKEY错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Case enmCardUseResult.Error
                        MessageBox.Show("注册过程中发生错误，注册失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Case enmCardUseResult.NoPrint
                        MessageBox.Show("卡片还未打印，注册失败。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select

                ' An empty string signals failure. Otherwise the value is used as the download
                ' URI.
                Dim tfilename As String = _WebReg.MakeSoftOneRegLicFile(UserIDNo, txtUserID.Text.Trim, 3, txtSoftCode.Text.Trim)
                If tfilename = "" Then
                    MessageBox.Show("生成授权文件时发生错误，请重试。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Exit Sub
                End If
                ' Disabled so the button cannot start a second registration while the download
                ' loop runs.
                btnConfirm.Enabled = False
                myWebclient = New Net.WebClient
                LicFileName = CommonClass.ModCommon.MainPath & "ini\KNotes.lic"
                If myWebclient.IsBusy Then
                    myWebclient.CancelAsync()
                End If
                ' Saves to ini\KNotes.lic. DownloadFileAsync overwrites any existing file there.
                myWebclient.DownloadFileAsync(New Uri(tfilename), LicFileName)

                AddHandler myWebclient.DownloadFileCompleted, New System.ComponentModel.AsyncCompletedEventHandler(AddressOf client_DownloadFileCompleted)
                ' DoEvents keeps pumping window messages, which lets the completion event run on
                ' the UI thread and set done.
                While done = False
                    Application.DoEvents()
                End While
                If done = True Then
                    myWebclient.Dispose()
                    myWebclient = Nothing
                End If

            End If
            ' A zero-length file counts as a failed download. It is deleted and the user is sent
            ' to a web page to recover the license.
            Dim inf As New System.IO.FileInfo(LicFileName)
            If inf.Length = 0 Then
                MessageBox.Show("您下载的授权文件错误，请打开：http://softreg.example/softreg/getlic_mivolix.aspx 找回授权文件。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                System.IO.File.Delete(LicFileName)
                Exit Sub

            End If

            ' The backup is optional. The copy is named with a fixed prefix plus today's date in
            ' yyyy-MM-dd form.
            If MessageBox.Show("软件注册成功，是否要备份授权文件（.lic）？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                Dim fbd As New FolderBrowserDialog
                With fbd
                    .Description = "选择备份文件所在目录："
                    .ShowNewFolderButton = True
                    If .ShowDialog = Windows.Forms.DialogResult.OK Then
                        ' If Out_Data fails or the user declines an overwrite, the click ends here
                        ' and the form stays open.
                        If Not Out_Data(LicFileName, .SelectedPath & "\EPSONLIC" & Now.ToString("yyyy-MM-dd") & ".lic") Then Exit Sub
                        MessageBox.Show("备份完成，请妥善保存备份的授权文件。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    End If
                End With
            End If
            btnConfirm.Enabled = True
            ' The form closes before ShowRegForm runs, and any exception from ShowRegForm is
            ' swallowed.
            Me.Close()
            Try
                Cursor = Cursors.WaitCursor
                ShowRegForm()
                Cursor = Cursors.Default
            Catch ex As Exception

            End Try
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 数据备份
    ''' </summary>
    ''' <param name="filename">源文件地址</param>
    ''' <param name="DName">目标地址</param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Out_Data(ByVal filename As String, ByVal DName As String) As Boolean
        Try
            ' In VB a Nothing string also equals "", so a Nothing name takes this branch too.
            If filename = "" Or _
               filename = String.Empty Then
                MessageBox.Show("指定的文件名错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            If Not System.IO.File.Exists(filename) Then
                MessageBox.Show("文件""" & filename & """不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If
            ' Declining the overwrite returns False, so the caller shows no backup-complete
            ' message.
            If System.IO.File.Exists(DName) Then
                If MessageBox.Show("文件""" & DName & """已存在，是否覆盖？", "信息提示", _
                     MessageBoxButtons.YesNo, MessageBoxIcon.Question, _
                     MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    System.IO.File.Delete(DName)
                Else
                    Return False
                End If
            End If
            ' Copying a file onto itself is skipped, and the method still reports success.
            If filename <> DName Then
                System.IO.File.Copy(filename, DName, True)
            End If
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Strips non-digits as the user types.
    ''' </summary>
    Private Sub txtRID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRID.TextChanged
        StrIsMatch(txtRID)
    End Sub

    Private Sub txtSID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSID.TextChanged
        StrIsMatch(txtSID)
    End Sub

    ''' <summary>
    ''' Mode 1 also allows letters, so user names stay ASCII alphanumeric.
    ''' </summary>
    Private Sub txtUserID_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtUserID.TextChanged
        StrIsMatch(txtUserID, 1)
    End Sub
    ''' <summary>
    ''' Mode 0 keeps digits and any other value keeps ASCII letters and digits. Text that already
    ''' matches as a whole is left untouched, untrimmed. Otherwise the trimmed text is rebuilt from
    ''' its matching characters, so "12-3 " becomes "123" and the caret moves to the end. Setting
    ''' Text raises TextChanged again, but the new text matches, so no further change is made.
    ''' </summary>
    Private Sub StrIsMatch(ByVal _txt As TextBox, Optional ByVal _regextype As Integer = 0)
        '_regextype    0:数字
        Try
            Dim MatchNum As Text.RegularExpressions.Regex
            If _regextype = 0 Then
                MatchNum = New Text.RegularExpressions.Regex("^[0-9]*$")
            Else
                MatchNum = New Text.RegularExpressions.Regex("^[A-Za-z0-9]*$")
            End If
            Dim number As New System.Text.StringBuilder
            Dim TempEnter = _txt.Text.Trim


            If MatchNum.IsMatch(TempEnter) = False Then

                Dim i As Integer = 0

                Do While i < TempEnter.Length

                    If MatchNum.IsMatch(TempEnter(i).ToString) Then

                        number.Append(TempEnter(i).ToString)

                    End If
                    ' Advances i by one. The result of Math.Max is discarded.
                    System.Math.Max(System.Threading.Interlocked.Increment(i), i - 1)


                Loop
                _txt.Text = number.ToString
                _txt.SelectionStart = _txt.Text.Length
            End If
        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' 获取注册参数是否存在
    ''' </summary>
    ''' <returns></returns>
    Private Function ReadCusInfo() As Boolean
        ' True only when the local file holds at least one T_RegStation row. A missing file
        ' returns False, and a missing table throws and also returns False.
        Try
            Dim ds As DataSet = getdsCusInfo()
            If ds Is Nothing Then Return False
            If ds.Tables("T_RegStation").Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
    '验证Email的合法性，当Email非法时返回FALSE
    Private Function IsValidEmail(ByVal strIn As String) As Boolean
        ' If the match throws, execution resumes past the Return and the function returns the
        ' Boolean default, False.
        On Error Resume Next
        Return System.Text.RegularExpressions.Regex.IsMatch(strIn, "^(?(" & Chr(34) & ")(" & Chr(34) & ".+?" & Chr(34) & "@)|(([0-9a-zA-Z]((\.(?!\.))|[-!#\$%&'\*\+/=\?\^`\{\}\|~\w])*)(?<=[0-9a-zA-Z])@))(?(\[)(\[(\d{1,3}\.){3}\d{1,3}\])|(([0-9a-zA-Z][-\w]" & "*[0-9a-zA-Z]\.)+[a-zA-Z]{2,6}))$")
    End Function
    ''' <summary>
    ''' Attached in btnConfirm_Click. Setting done is what ends the wait loop there.
    ''' </summary>
    Private Sub client_DownloadFileCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
        If myWebclient IsNot Nothing Then
            myWebclient.CancelAsync()
        End If
        done = True
    End Sub

    ''' <summary>
    ''' Keeps at most one row per FID, replacing the matching row and leaving rows with other ids in
    ''' place. The whole file is then rewritten with its schema.
    ''' </summary>
    Private Function WriteCusInfo(ByVal _id As String) As Boolean
        Try
            Dim ds As DataSet
            Dim dt As DataTable
            ds = getdsCusInfo()
            If ds Is Nothing Then Return False
            dt = ds.Tables("T_RegStation")
            Dim dr As DataRow
            ' With an id of 57, the filter reads FID='57', a string comparison that matches the
            ' text stored by earlier calls.
            Dim drs() As DataRow = dt.Select("FID='" & _id & "'")
            If drs.Length > 0 Then
                dr = drs(0)
                dt.Rows.Remove(dr)

            End If

            dr = dt.NewRow
            With dr
                .BeginEdit()
                .Item("FID") = _id
                .Item("LoginID") = txtUserID.Text.Trim
                .Item("Password") = txtUserPwd.Text.Trim
                .Item("Corporation") = txtCompany.Text.Trim
                .Item("EMail") = txtEmail.Text.Trim
                .EndEdit()
            End With
            dt.Rows.Add(dr)

            ' Accepting changes before writing saves the table as plain current rows, with no
            ' pending-edit state.
            ds.AcceptChanges()
            ds.WriteXml(_mRegPath, XmlWriteMode.WriteSchema)
            If ds IsNot Nothing Then
                ds.Dispose()
            End If
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try

    End Function
End Class
