Imports System.IO
Imports System.Drawing.Printing
Imports CommonClass
Imports CommonClass.ModCommon

''' <summary>
''' Program-wide state and helpers: the logged-in user and his rights, null-safe conversions, unit
''' conversions, the operator log (S_Log), the template links (S_NoteLink), the print settings
''' file (ini\PrintSet.Config), the cashier settings (S_CNDBSet) and the start-up checks.
''' </summary>
Public Module Fun

#Region "登录用户及全局变量"
    Public mUserID As Integer
    Public mUserName As String = ""
    Public mDescription As String = ""
    Public mIsManager As Integer
    Public mNewNote, mDeleteNote, mUpdateNote As Integer
    Public mNewRule, mUpdateRule, mDeleteRule, mFilterRule As Integer
    Public mNewBill, mUpdateBill, mCancelBill, mCanPrint, mDeleteBill, mShowOwnBill, mNewBillData As Integer
    Public _cnDayNoteAdd, _cnDayNoteEdit, _cnDayNoteDel, _cnDayNoteCheck, _cnPrint, _cnCash, _cnBankStatement As Integer
    Public _cnMonthClose, _cnUnMonthClose, _cnCashReport, _cnDayNoteReport, _cnAccountNotReach, _cnBalanceReport As Integer

    ''' <summary>The main window and its home screen.</summary>
    Public _Main As frmMain
    Public MainUI As frmMainUI
    Public _frmFilter As FrmFilter
    Public gDesigner As NControls.Designer
    Public _DesignChangeFlag As Boolean = False
    ''' <summary>FNoteID (S_NoteLink.FGuid) of the template in use.</summary>
    Public NoteID As String = ""
    ''' <summary>Printer offsets of the template being printed, in pixels (PrintSetingVH).</summary>
    Public _X As Double
    Public _Y As Double
    ''' <summary>Statements to run on a template before it opens (none unless an update sets them).</summary>
    Public BillSQL As String = ""
    Public Const CurSysDBHead As String = "S_"
    Public Const idsCurFmt As String = "#,##0.00"
    Public Const A4PaperName As String = "A4"
    Public Const A4Width As Double = 21.0
    Public Const A4Height As Double = 29.7
    ''' <summary>Key the stored passwords are encoded with (mdlBase64.SelectEncryptKey).</summary>
    Public Const PwdStr As String = "EvnoVanNoteUserPwd"
    Public dyGuid As New MyGuid

    ''' <summary>Name and value of each bill field, indexed by the field control's Tag.</summary>
    Public Structure tActValue
        Dim Name As String
        Dim Value As String
    End Structure
    Public tActDropDown() As tActValue
    Public tActEdit() As tActValue
    Public tActCurrency() As tActValue
    Public tActSplit() As tActValue
    Public tActQRCode() As tActValue
    Public tActDate() As tActValue

    Private Const mUpdateUrl As String = "http://update.example/NoteManager/Download/update.rar"
    Private mDBSet As DataRow = Nothing
#End Region

#Region "空值转换"
    ''' <summary>Text of a value; DBNull and Nothing give "".</summary>
    Public Function Nes(ByVal v As Object) As String
        If v Is Nothing OrElse IsDBNull(v) Then Return ""
        Return v.ToString
    End Function

    ''' <summary>
    ''' Number of a value (a Double, returned as Object so that calls like New Font(name, vNes(size),
    ''' style) pick their overload from the value); DBNull, Nothing and non-numbers give 0 (Jet True is -1).
    ''' </summary>
    Public Function vNes(ByVal v As Object) As Object
        If v Is Nothing OrElse IsDBNull(v) Then Return 0.0
        If IsNumeric(v) Then Return CDbl(v)
        Return Val(v.ToString)
    End Function

    ''' <summary>True when the flag is off (0, empty or DBNull); a set flag is any other number.</summary>
    Public Function bNes(ByVal v As Object) As Boolean
        Return vNes(v) = 0
    End Function

    ''' <summary>The stored flag for bNes: 0 for True, 1 for False.</summary>
    Public Function iNes(ByVal b As Boolean) As Integer
        Return IIf(b, 0, 1)
    End Function

    ''' <summary>A check state as a stored flag: 1 for True, 0 for False.</summary>
    Public Function sNes(ByVal b As Boolean) As Integer
        Return IIf(b, 1, 0)
    End Function

    Public Function IsNumberic(ByVal s As String) As Boolean
        If s Is Nothing OrElse s.Trim = "" Then Return False
        Return IsNumeric(s.Trim)
    End Function

    ''' <summary>Drops every occurrence of ch, e.g. thousands separators.</summary>
    Public Function StringCleaner(ByVal s As String, ByVal ch As String) As String
        If s Is Nothing Then Return ""
        If ch Is Nothing OrElse ch = "" Then Return s
        Return s.Replace(ch, "")
    End Function

    ''' <summary>Amount text without thousands separators; empty text gives "0".</summary>
    Public Function rNum(ByVal s As String) As String
        s = StringCleaner(Nes(s), ",").Trim
        If s = "" Then Return "0"
        Return s
    End Function

    ''' <summary>A digit string without leading zeros ("0" when nothing is left).</summary>
    Public Function strNum(ByVal s As String) As String
        s = Nes(s).Trim
        Dim neg As Boolean = s.StartsWith("-")
        If neg Then s = s.Substring(1)
        s = s.TrimStart("0"c)
        If s = "" Then Return "0"
        Return IIf(neg, "-" & s, s)
    End Function
#End Region

#Region "单位换算"
    Public Function Pixel_CM(ByVal pixel As Double, ByVal dpi As Double) As Double
        Return Math.Round(pixel / dpi * 2.54, 2)
    End Function

    Public Function CM_Pixel(ByVal cm As Double, ByVal dpi As Double) As Double
        Return cm / 2.54 * dpi
    End Function

    ''' <summary>An image's pixel size in centimetres, for the size shown beside it.</summary>
    Public Function ImgPixel_CM(ByVal pixel As Double, ByVal dpi As Double) As Double
        Return Pixel_CM(pixel, dpi)
    End Function

    Public Function MM_Pixel(ByVal mm As Double, ByVal dpi As Double) As Double
        Return mm / 25.4 * dpi
    End Function

    Public Function Pixel_MM(ByVal pixel As Double, ByVal dpi As Double) As Double
        Return Math.Round(pixel / dpi * 25.4, 1)
    End Function

    ''' <summary>A paper size in hundredths of an inch, in centimetres.</summary>
    Public Function FromInchToCM(ByVal hundredths As Double) As Double
        Return Math.Round(hundredths / 100 * 2.54, 2)
    End Function
#End Region

#Region "权限"
    Public Function Managers() As Boolean
        Return Not bNes(mIsManager)
    End Function
    Public Function cNewNote() As Boolean
        Return Not bNes(mNewNote)
    End Function
    Public Function cUpdateNote() As Boolean
        Return Not bNes(mUpdateNote)
    End Function
    Public Function cDeleteNote() As Boolean
        Return Not bNes(mDeleteNote)
    End Function
    Public Function cNewRule() As Boolean
        Return Not bNes(mNewRule)
    End Function
    Public Function cUpdateRule() As Boolean
        Return Not bNes(mUpdateRule)
    End Function
    Public Function cDeleteRule() As Boolean
        Return Not bNes(mDeleteRule)
    End Function
    Public Function cFilterRule() As Boolean
        Return Not bNes(mFilterRule)
    End Function
    Public Function cNewBill() As Boolean
        Return Not bNes(mNewBill)
    End Function
    Public Function cNewBillData() As Boolean
        Return Not bNes(mNewBillData)
    End Function
    Public Function cUpdateBill() As Boolean
        Return Not bNes(mUpdateBill)
    End Function
    Public Function cCancelBill() As Boolean
        Return Not bNes(mCancelBill)
    End Function
    Public Function cCanPrint() As Boolean
        Return Not bNes(mCanPrint)
    End Function
    Public Function uDeleteBill() As Boolean
        Return Not bNes(mDeleteBill)
    End Function
    Public Function cShowOwnBill() As Boolean
        Return Not bNes(mShowOwnBill)
    End Function
    Public Function cnDayNoteAdd() As Boolean
        Return Not bNes(_cnDayNoteAdd)
    End Function
    Public Function cnDayNoteEdit() As Boolean
        Return Not bNes(_cnDayNoteEdit)
    End Function
    Public Function cnDayNoteDel() As Boolean
        Return Not bNes(_cnDayNoteDel)
    End Function
    Public Function cnDayNoteCheck() As Boolean
        Return Not bNes(_cnDayNoteCheck)
    End Function
    Public Function cnPrint() As Boolean
        Return Not bNes(_cnPrint)
    End Function
    Public Function cnCash() As Boolean
        Return Not bNes(_cnCash)
    End Function
    Public Function cnBankStatement() As Boolean
        Return Not bNes(_cnBankStatement)
    End Function
    Public Function cnCashReport() As Boolean
        Return Not bNes(_cnCashReport)
    End Function
    Public Function cnAccountNotReach() As Boolean
        Return Not bNes(_cnAccountNotReach)
    End Function
    Public Function cnBalanceReport() As Boolean
        Return Not bNes(_cnBalanceReport)
    End Function

    ''' <summary>True when the user is limited to the templates S_UserNote assigns him.</summary>
    Public Function CheckUserNote() As Boolean
        Try
            Dim dt As DataTable = SelectParams("Select NoteID From S_UserNote Where UserID=?", ConnType.DATA, Nothing, mUserID)
            Return dt.Rows.Count > 0
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "数据库"
    ''' <summary>
    ''' The data file must be one of this program's: it opens and holds its S_Version row.
    ''' </summary>
    Public Function CheckDBVer(ByVal dbPath As String) As Boolean
        Dim cn As OleDbConnection = Nothing
        Try
            If Not File.Exists(dbPath) Then Return False
            cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & dbPath & ";Jet OLEDB:System Database=" & dbSysTFile & ";")
            cn.Open()
            Dim dt As New DataTable
            Dim da As New OleDbDataAdapter(New OleDbCommand("Select Version From S_Version", cn))
            da.Fill(dt)
            If dt.Rows.Count > 0 AndAlso Nes(dt.Rows(0)(0)) <> "" Then Return True
            MessageBox.Show("""" & dbPath & """不是一个有效的数据文件。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MessageBox.Show("""" & dbPath & """不是一个有效的数据文件。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        Finally
            If cn IsNot Nothing Then cn.Close()
        End Try
    End Function

    ''' <summary>Root of the data set in use: the folder above the data file's ini folder, ending in "\".</summary>
    Public Function _dbPath() As String
        Dim f As String = Replace(dbFile, "/", "\")
        Dim i As Integer = InStrRev(f, "\")
        If newfileName = "" OrElse i <= 1 Then Return MainPath
        f = f.Substring(0, i - 1)
        i = InStrRev(f, "\")
        If i <= 0 Then Return MainPath
        Return f.Substring(0, i)
    End Function

    ''' <summary>The install root above bin, ending in "\".</summary>
    Public Function AppPath() As String
        Dim p As String = Directory.GetParent(Application.StartupPath).FullName
        If Not p.EndsWith("\") Then p = p & "\"
        Return p
    End Function

    ''' <summary>Rows of dt chosen by Select, as a table of their own (empty when none match).</summary>
    Public Function getDrReturnDt(ByVal rows() As DataRow, ByVal dt As DataTable) As DataTable
        If dt Is Nothing Then Return Nothing
        Dim t As DataTable = dt.Clone
        If rows Is Nothing Then Return t
        For Each r As DataRow In rows
            t.ImportRow(r)
        Next
        Return t
    End Function

    ''' <summary>ClassID of the base-data class kept in the given table.</summary>
    Public Function getLevelClassID(ByVal tableName As String) As Integer
        Try
            Dim dt As DataTable = SelectParams("Select ClassID From S_LevelClass Where TableName=?", ConnType.DATA, Nothing, Nes(tableName))
            If dt.Rows.Count = 0 Then Return -1
            Return CInt(vNes(dt.Rows(0)(0)))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return -1
        End Try
    End Function

    ''' <summary>Table of a base-data class (blnTable) or its caption.</summary>
    Public Function gFTables(ByVal classID As Object, ByVal blnTable As Boolean) As String
        Try
            Dim dt As DataTable = SelectParams("Select TableName,ClassName From S_LevelClass Where ClassID=?", ConnType.DATA, Nothing, CInt(vNes(classID)))
            If dt.Rows.Count = 0 Then Return ""
            Return Nes(dt.Rows(0)(IIf(blnTable, "TableName", "ClassName")))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>Column of a base-data item; with blnShown only an item in use (it has a caption).</summary>
    Public Function gFFileds(ByVal classID As Object, ByVal itemID As Object, ByVal blnShown As Boolean) As String
        Try
            Dim dt As DataTable = SelectParams("Select FieldName,FieldShowName From S_BaseFiled Where ClassID=? And FieldID=?", ConnType.DATA, Nothing, CInt(vNes(classID)), CInt(vNes(itemID)))
            If dt.Rows.Count = 0 Then Return ""
            If blnShown AndAlso Nes(dt.Rows(0)("FieldShowName")).Trim = "" Then Return ""
            Return Nes(dt.Rows(0)("FieldName"))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>Keeps the number a numbered field printed last (S_AutoID holds it reversed).</summary>
    Public Sub InsertAutoID(ByVal _NoteID As String, ByVal _GID As String, ByVal _Value As String)
        Try
            ExecuteParams("Insert Into S_AutoID(FNoteID,FGuid,sValue) Values (?,?,?)", ConnType.DATA, Nothing, _NoteID, _GID, StrReverse(Nes(_Value)))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>The next number after the given one: its trailing digits plus one, width kept.</summary>
    Public Sub SetAutoID(ByRef _Value As String)
        Dim s As String = Nes(_Value)
        Dim i As Integer = s.Length
        Do While i > 0 AndAlso Char.IsDigit(s(i - 1))
            i -= 1
        Loop
        Dim digits As String = s.Substring(i)
        If digits = "" Then
            _Value = s & "1"
        Else
            Dim n As Decimal = CDec(digits) + 1
            _Value = s.Substring(0, i) & n.ToString.PadLeft(digits.Length, "0"c)
        End If
    End Sub

    ''' <summary>
    ''' The repeat check set up in S_Repeat (FrmRepeatBill): True when a bill of this template with the
    ''' same amount (at least FMoney) was already saved inside the FBegDate..FEndDate window. The date
    ''' and amount fields are the controls FDateGuid and FMoneyGuid; _RsDate and _RsMoney get their values.
    ''' </summary>
    Public Function RepeatBill(ByRef _RsDate As String, ByRef _RsMoney As String, ByVal _designer As Object, ByVal _NoteID As String) As Boolean
        Try
            Dim st As DataTable = SelectParams("Select * From S_Repeat Where FNoteID=?", ConnType.DATA, Nothing, _NoteID)
            If st.Rows.Count = 0 Then Return False
            Dim dGuid As String = Nes(st.Rows(0)("FDateGuid")), mGuid As String = Nes(st.Rows(0)("FMoneyGuid"))
            Dim bDate As Date = CDate(st.Rows(0)("FBegDate")).Date, eDate As Date = CDate(st.Rows(0)("FEndDate")).Date
            Dim money As Double = 0, billDate As Date = Now.Date, found As Boolean = False
            For i As Integer = 0 To _designer.Items.Count - 1
                Dim ctl As Object = _designer.Items(i).selectControls
                If ctl Is Nothing Then Continue For
                If Nes(ctl.GID) = mGuid Then
                    found = True
                    If _designer.Items(i).Name = "Currency" Then money = vNes(ctl.gIntVal) Else money = vNes(rNum(ctl.context))
                ElseIf Nes(ctl.GID) = dGuid Then
                    If IsDate(ctl.year & "-" & ctl.month & "-" & ctl.day) Then billDate = CDate(ctl.year & "-" & ctl.month & "-" & ctl.day)
                End If
            Next
            If Not found OrElse money = 0 OrElse money < vNes(st.Rows(0)("FMoney")) Then Return False
            If billDate < bDate OrElse billDate > eDate Then Return False
            Dim dt As DataTable = SelectParams("Select FRDate,FRJE From S_BillManager Where FNoteID=? And FRJE=? And FRDate>=? And FRDate<=?", ConnType.DATA, Nothing, _NoteID, money, bDate.ToString("yyyy-MM-dd"), eDate.ToString("yyyy-MM-dd"))
            If dt.Rows.Count = 0 Then Return False
            _RsDate = billDate.ToString("yyyy-MM-dd")
            _RsMoney = money.ToString
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>A template's background image (S_Img of the open template); Nothing when none.</summary>
    Public Function getBackImage(ByVal _ImgID As Object) As Image
        Try
            If vNes(_ImgID) <= 0 Then Return Nothing
            Dim dt As DataTable = SelectParams("Select FImg From S_Img Where ID=?", ConnType.Template, Nothing, CInt(vNes(_ImgID)))
            If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return Nothing
            Using ms As New MemoryStream(CType(dt.Rows(0)(0), Byte()))
                Return New Bitmap(Image.FromStream(ms))
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
#End Region

#Region "出纳"
    Private Function AcctValue(ByVal acctID As Integer, ByVal field As String) As Object
        Dim dt As DataTable = SelectParams("Select " & field & " From S_CNAcct Where FID=?", ConnType.DATA, Nothing, acctID)
        If dt.Rows.Count = 0 Then Return DBNull.Value
        Return dt.Rows(0)(0)
    End Function

    ''' <summary>The day the account was set up.</summary>
    Public Function GetBuildDate(ByVal acctID As Integer) As Date
        Try
            Dim v As Object = AcctValue(acctID, "FBuildDate")
            If IsDate(v) Then Return CDate(v).Date
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
        Return Now.Date
    End Function

    ''' <summary>The first day of the account's open period (FCloseDate; the build date before the first close).</summary>
    Public Function GetCloseDate(ByVal acctID As Integer) As Date
        Try
            Dim v As Object = AcctValue(acctID, "FCloseDate")
            If IsDate(v) Then Return CDate(v).Date
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
        Return GetBuildDate(acctID)
    End Function

    ''' <summary>True when the account is frozen (FFreeze 0) or missing.</summary>
    Public Function GetIsFreeze(ByVal acctID As Integer) As Boolean
        Try
            Dim v As Object = AcctValue(acctID, "FFreeze")
            If IsDBNull(v) Then Return True
            Return bNes(v)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return True
        End Try
    End Function

    ''' <summary>Loads the cashier settings (S_CNDBSet).</summary>
    Public Sub loadDBSet()
        Try
            Dim dt As DataTable = SelectParams("Select * From S_CNDBSet", ConnType.DATA, Nothing)
            mDBSet = If(dt.Rows.Count > 0, dt.Rows(0), Nothing)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            mDBSet = Nothing
        End Try
    End Sub

    ''' <summary>The bank statement's direction setting (Fyhdzd): True for credit.</summary>
    Public Function myhdzd() As Boolean
        If mDBSet Is Nothing Then loadDBSet()
        If mDBSet Is Nothing Then Return False
        Return Not bNes(mDBSet("Fyhdzd"))
    End Function
#End Region

#Region "上机日志"
    Public Enum LogMsgType
        AddDesign
        AddNote
        ModNote
        NoteDesign
        CheckNote
        ChooseNote
        SearchNote
        FilterNote
        CancelNote
        cCancelNote
        BillDel
        AddRule
        ModRule
        AddUser
        ModUser
        DelUer
        DataBackUp
        DataRepair
        DataDel
        DataInsert
        BackupNote
        Execl
        FiledCount
        FiledProperty
        BaseAddBillDrawer
        BaseModBillDrawer
        BaseAddConsignee
        BaseModConsignee
        BaseDelConsignee
        BaseAddConsignor
        BaseModConsignor
        BaseDelConsignor
        BaseAddPayee
        BaseModePayee
        BaseDelPayee
        BaseAddSummary
        BaseModSummary
        BaseDelSummary
    End Enum

    ''' <summary>Stored in S_Log.FStatus: 0 success, 1 failure.</summary>
    Public Enum eStatusType
        Success = 0
        Failure = 1
    End Enum

    Private Function LogAction(ByVal t As LogMsgType) As String
        Select Case t
            Case LogMsgType.AddDesign : Return "新建模板"
            Case LogMsgType.AddNote : Return "新增票据"
            Case LogMsgType.ModNote : Return "修改票据"
            Case LogMsgType.NoteDesign : Return "模板设计"
            Case LogMsgType.CheckNote : Return "审核票据"
            Case LogMsgType.ChooseNote : Return "选择票据"
            Case LogMsgType.SearchNote : Return "查询票据"
            Case LogMsgType.FilterNote : Return "过滤票据"
            Case LogMsgType.CancelNote : Return "作废票据"
            Case LogMsgType.cCancelNote : Return "取消作废"
            Case LogMsgType.BillDel : Return "删除票据"
            Case LogMsgType.AddRule : Return "新增票据规则"
            Case LogMsgType.ModRule : Return "修改票据规则"
            Case LogMsgType.AddUser : Return "新增用户"
            Case LogMsgType.ModUser : Return "修改用户"
            Case LogMsgType.DelUer : Return "删除用户"
            Case LogMsgType.DataBackUp : Return "数据备份"
            Case LogMsgType.DataRepair : Return "数据修复"
            Case LogMsgType.DataDel : Return "数据清理"
            Case LogMsgType.DataInsert : Return "数据引入"
            Case LogMsgType.BackupNote : Return "模板备份"
            Case LogMsgType.Execl : Return "引出Excel"
            Case LogMsgType.FiledCount : Return "字段统计"
            Case LogMsgType.FiledProperty : Return "字段属性"
            Case LogMsgType.BaseAddBillDrawer : Return "新增出票人"
            Case LogMsgType.BaseModBillDrawer : Return "修改出票人"
            Case LogMsgType.BaseAddConsignee : Return "新增收件人"
            Case LogMsgType.BaseModConsignee : Return "修改收件人"
            Case LogMsgType.BaseDelConsignee : Return "删除收件人"
            Case LogMsgType.BaseAddConsignor : Return "新增寄件人"
            Case LogMsgType.BaseModConsignor : Return "修改寄件人"
            Case LogMsgType.BaseDelConsignor : Return "删除寄件人"
            Case LogMsgType.BaseAddPayee : Return "新增收款人"
            Case LogMsgType.BaseModePayee : Return "修改收款人"
            Case LogMsgType.BaseDelPayee : Return "删除收款人"
            Case LogMsgType.BaseAddSummary : Return "新增摘要"
            Case LogMsgType.BaseModSummary : Return "修改摘要"
            Case LogMsgType.BaseDelSummary : Return "删除摘要"
        End Select
        Return t.ToString
    End Function

    ''' <summary>Writes one operator-log row (S_Log) for the logged-in user on this computer.</summary>
    Public Sub Save_Logs(ByVal _type As LogMsgType, ByVal _status As eStatusType)
        Try
            ExecuteParams("Insert Into S_Log(FDate,FUser,FAction,FStatus,FComputer,FSystem) Values (?,?,?,?,?,?)", ConnType.DATA, Nothing, _
                    Now.ToString("yyyy-MM-dd HH:mm:ss"), mUserName, LogAction(_type), CInt(_status), Environment.MachineName, Environment.OSVersion.ToString)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
#End Region

#Region "模板链接 S_NoteLink"
    ''' <summary>
    ''' The types and templates the user may use, as frmSelectBill shows them: a user limited by
    ''' S_UserNote gets his own, the others all; in both only the enabled ones (FState not "0").
    ''' </summary>
    Public Function dsLinkIni() As DataSet
        Try
            Dim ds As New DataSet
            If CheckUserNote() Then
                ds.Tables.Add(SelectParams("Select L.FCaption,L.FFileName,L.FGuid,L.FImage,L.FOrderID,L.FParent,U.FState,L.FType From S_NoteLink L,S_UserNote U Where L.FGuid=U.NoteID And U.UserID=? And U.FState<>'0' Order By L.FOrderID", ConnType.DATA, Nothing, mUserID))
            Else
                ds.Tables.Add(SelectParams("Select * From S_NoteLink Where FState<>'0' Order By FOrderID", ConnType.DATA, Nothing))
            End If
            Return ds
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "43010", "读取模板列表出错。")
            Return Nothing
        End Try
    End Function

    ''' <summary>File of a template by its FGuid, with the "MainPath\" prefix resolved.</summary>
    Public Function ReadLinkIni_NotePath(ByVal _FGuid As String) As String
        Try
            Dim dt As DataTable = SelectParams("Select FFileName From S_NoteLink Where FGuid=?", ConnType.DATA, Nothing, Nes(_FGuid))
            If dt.Rows.Count = 0 Then Return ""
            Dim p As String = Replace(Nes(dt.Rows(0)(0)), "MainPath\", _dbPath(), , , CompareMethod.Binary)
            If Not File.Exists(p) Then p = Replace(Nes(dt.Rows(0)(0)), "MainPath\", MainPath, , , CompareMethod.Binary)
            Return p
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>FGuid of the template with the given caption.</summary>
    Public Function ReadLinkIni_GID(ByVal _Name As String) As String
        Try
            Dim dt As DataTable = SelectParams("Select FGuid From S_NoteLink Where FType=-1 And FCaption=?", ConnType.DATA, Nothing, Nes(_Name))
            If dt.Rows.Count = 0 Then Return ""
            Return Nes(dt.Rows(0)(0))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    Public Function getNotesName(ByVal _FGuid As String) As String
        Try
            Dim dt As DataTable = SelectParams("Select FCaption From S_NoteLink Where FGuid=?", ConnType.DATA, Nothing, Nes(_FGuid))
            If dt.Rows.Count = 0 Then Return ""
            Return Nes(dt.Rows(0)(0))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function

    ''' <summary>True when no template has this caption yet.</summary>
    Public Function CheckLinkIni(ByVal _Name As String) As Boolean
        Return ReadLinkIni_GID(_Name) = ""
    End Function

    ''' <summary>Links a new template (files\常用票据\name.EvnoVan) into the 常用票据 folder.</summary>
    Public Function WriteLinkIni(ByVal _FGuid As String, ByVal _Name As String, ByVal _ImgType As Integer) As Boolean
        Try
            Dim parent As String = "-1"
            Dim dt As DataTable = SelectParams("Select FGuid From S_NoteLink Where FType=0 And FCaption=?", ConnType.DATA, Nothing, "常用票据")
            ' 还没有"常用票据"类型时先建它(如同下载模板时建"新下载模板")，新模板才列在主界面上。
            If dt.Rows.Count > 0 Then parent = Nes(dt.Rows(0)(0)) Else parent = frmBills.AddType("常用票据", "-1")
            dt = SelectParams("Select Max(FOrderID) From S_NoteLink Where FParent=?", ConnType.DATA, Nothing, parent)
            Dim order As Integer = If(dt.Rows.Count > 0, CInt(vNes(dt.Rows(0)(0))) + 1, 0)
            Return ExecuteParams("Insert Into S_NoteLink(FGuid,FFileName,FCaption,FParent,FType,FOrderID,FImage) Values (?,?,?,?,-1,?,?)", ConnType.DATA, Nothing, _
                           _FGuid, "MainPath\files\常用票据\" & _Name & ".EvnoVan", _Name, parent, order, _ImgType) > 0
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
#End Region

#Region "打印设置 ini\PrintSet.Config"
    ''' <summary>A new print settings file: PrintSet (per template), AllPrintSet (shared offset), OffSet (feed correction).</summary>
    Public Function CreatePrintSet(ByVal _path As String) As Boolean
        Try
            Dim ds As New DataSet
            ds.Tables.Add(NewTable("PrintSet", "FNoteID,FPrinterName,FAdjustX,FAdjustY,FPaperName,FWidth,FHeight,FCopies,FOrient"))
            ds.Tables.Add(NewTable("AllPrintSet", "FAdjustX,FAdjustY"))
            ds.Tables.Add(NewTable("OffSet", "FNoteID,FPage,FOffSet"))
            ds.WriteXml(_path, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Function NewTable(ByVal name As String, ByVal cols As String) As DataTable
        Dim dt As New DataTable(name)
        For Each c As String In cols.Split(","c)
            dt.Columns.Add(c, GetType(String))
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Stores one comma-separated setting: "PrintSet" (per template, replaces its row), "AllPrint"
    ''' (the one shared offset) or "OffSet" (per template).
    ''' </summary>
    Public Function WritePrintCofig(ByVal _values As String, ByVal _type As String) As Boolean
        Try
            Dim ds As DataSet = getdsIni(PrintFile)
            If ds Is Nothing Then Return False
            Dim v() As String = _values.Split(","c)
            Dim dt As DataTable
            Select Case _type
                Case "PrintSet"
                    dt = ds.Tables("PrintSet")
                Case "AllPrint"
                    dt = ds.Tables("AllPrintSet")
                Case "OffSet"
                    dt = ds.Tables("OffSet")
                    If dt Is Nothing Then dt = NewTable("OffSet", "FNoteID,FPage,FOffSet") : ds.Tables.Add(dt)
                Case Else
                    Return False
            End Select
            If v.Length < dt.Columns.Count Then Return False
            If _type = "AllPrint" Then
                dt.Rows.Clear()
            Else
                For Each r As DataRow In dt.Select("FNoteID='" & v(0).Replace("'", "''") & "'")
                    dt.Rows.Remove(r)
                Next
            End If
            Dim dr As DataRow = dt.NewRow
            For i As Integer = 0 To dt.Columns.Count - 1
                dr(i) = v(i)
            Next
            dt.Rows.Add(dr)
            ds.AcceptChanges()
            ds.WriteXml(PrintFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "43009", "设置打印参数出错。")
            Return False
        End Try
    End Function

    ''' <summary>The print settings row(s) of a template; Nothing when the file cannot be read.</summary>
    Public Function PrintSet_dr(ByVal _NoteID As String) As DataRow()
        Dim ds As DataSet = getdsIni(PrintFile)
        If ds Is Nothing OrElse ds.Tables("PrintSet") Is Nothing Then Return Nothing
        Return ds.Tables("PrintSet").Select("FNoteID='" & Nes(_NoteID).Replace("'", "''") & "'")
    End Function

    ''' <summary>
    ''' Sets the printer offsets _X/_Y (pixels) for the page being drawn: the shared offset when one
    ''' is stored, else the template's own; a preview draws without offsets.
    ''' </summary>
    Public Sub PrintSetingVH(ByVal ev As PrintPageEventArgs, ByVal _width As Integer, ByVal _height As Integer, ByVal _PrintView As Boolean, ByVal _NoteID As String)
        Try
            _X = 0 : _Y = 0
            If _PrintView Then Exit Sub
            If _NoteID = "" Then _NoteID = NoteID
            Dim ds As DataSet = getdsIni(PrintFile)
            If ds Is Nothing Then Exit Sub
            Dim rows() As DataRow = Nothing
            If ds.Tables("AllPrintSet") IsNot Nothing AndAlso ds.Tables("AllPrintSet").Rows.Count > 0 Then
                rows = ds.Tables("AllPrintSet").Select()
            ElseIf ds.Tables("PrintSet") IsNot Nothing Then
                rows = ds.Tables("PrintSet").Select("FNoteID='" & _NoteID.Replace("'", "''") & "'")
            End If
            If rows Is Nothing OrElse rows.Length = 0 Then Exit Sub
            _X = vNes(rows(0)("FAdjustX"))
            _Y = vNes(rows(0)("FAdjustY"))
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>True when a printer is installed; otherwise says so.</summary>
    Public Function CheckPrinter() As Boolean
        If PrinterSettings.InstalledPrinters.Count > 0 Then Return True
        MessageBox.Show("没有检测到打印机，请先安装打印机。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
        Return False
    End Function

    ''' <summary>
    ''' Prints the document with the template's stored printer, paper, orientation and copies
    ''' (PrintSet.Config); True when it was sent to the printer.
    ''' </summary>
    Public Function setPrint(ByVal _doc As PrintDocument, ByVal _NoteID As String, ByVal _ID As Integer) As Boolean
        Try
            If _doc Is Nothing Then Return False
            If Not CheckPrinter() Then Return False
            If _NoteID = "" Then _NoteID = NoteID
            Dim rows() As DataRow = PrintSet_dr(_NoteID)
            If rows IsNot Nothing AndAlso rows.Length > 0 Then
                Dim r As DataRow = rows(0)
                For Each p As String In PrinterSettings.InstalledPrinters
                    If p = Nes(r("FPrinterName")) Then _doc.PrinterSettings.PrinterName = p
                Next
                For Each ps As PaperSize In _doc.PrinterSettings.PaperSizes
                    If ps.PaperName = Nes(r("FPaperName")) Then _doc.DefaultPageSettings.PaperSize = ps : Exit For
                Next
                _doc.DefaultPageSettings.Landscape = (vNes(r("FOrient")) <> 2)
                If vNes(r("FCopies")) > 0 Then _doc.PrinterSettings.Copies = CShort(vNes(r("FCopies")))
            End If
            ' CreatePrintPage places each field at its designer position less the margin plus the
            ' print-set offset, so a bill's page has no margins.
            _doc.DefaultPageSettings.Margins = New Margins(0, 0, 0, 0)
            If Not TypeOf _doc.PrintController Is PagePicturePrintController Then _doc.PrintController = New PagePicturePrintController(_doc.PrintController)
            _doc.Print()
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Prints each page as a picture drawn at the printer's resolution in the same page units: Mono's
    ''' printer surfaces (libgdiplus) place text at the wrong scale and clip text drawn in a box,
    ''' while a picture lands where it is drawn.
    ''' </summary>
    Private Class PagePicturePrintController
        Inherits PrintController
        Private ReadOnly _printer As PrintController
        Private _page As Graphics
        Private _picture As Bitmap

        Public Sub New(ByVal printer As PrintController)
            _printer = printer
        End Sub

        Public Overrides Sub OnStartPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
            _printer.OnStartPrint(document, e)
        End Sub

        Public Overrides Function OnStartPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs) As Graphics
            _page = _printer.OnStartPage(document, e)
            Dim k As Single = _page.DpiX / 100
            _picture = New Bitmap(CInt(e.PageBounds.Width * k), CInt(e.PageBounds.Height * k))
            _picture.SetResolution(_page.DpiX, _page.DpiY)
            Dim g As Graphics = Graphics.FromImage(_picture)
            g.ScaleTransform(k, k)
            Return g
        End Function

        Public Overrides Sub OnEndPage(ByVal document As PrintDocument, ByVal e As PrintPageEventArgs)
            e.Graphics.Dispose()
            _page.DrawImage(_picture, 0, 0, e.PageBounds.Width, e.PageBounds.Height)
            _picture.Dispose()
            _printer.OnEndPage(document, e)
        End Sub

        Public Overrides Sub OnEndPrint(ByVal document As PrintDocument, ByVal e As PrintEventArgs)
            _printer.OnEndPrint(document, e)
        End Sub
    End Class
#End Region

#Region "文本"
    ''' <summary>Breaks text into lines that fit the width of the control it is printed in.</summary>
    Public Function ResetString(ByVal _str As String, ByVal _control As Control) As String
        If _control Is Nothing Then Return Nes(_str)
        Return WrapText(Nes(_str), _control.Font, _control.Width, Integer.MaxValue)
    End Function

    ''' <summary>Breaks text into lines that fit width; lines below height are dropped.</summary>
    Public Function InsertNewLine(ByVal _str As String, ByVal _width As Integer, ByVal _height As Integer, ByVal _type As String) As String
        Return WrapText(Nes(_str), Control.DefaultFont, _width, _height)
    End Function

    Private Function WrapText(ByVal s As String, ByVal f As Font, ByVal w As Integer, ByVal h As Integer) As String
        Dim sb As New System.Text.StringBuilder, line As String = ""
        Dim lineH As Integer = TextRenderer.MeasureText("国", f).Height, used As Integer = 0
        For Each part As String In s.Replace(vbCrLf, vbLf).Split(vbLf)
            line = ""
            For Each ch As Char In part
                If line <> "" AndAlso TextRenderer.MeasureText(line & ch, f).Width > w Then
                    If used + 2 * lineH > h Then Return sb.ToString & line
                    sb.Append(line).Append(vbCrLf) : used += lineH : line = ""
                End If
                line &= ch
            Next
            If used + 2 * lineH > h Then Return sb.ToString & line
            sb.Append(line).Append(vbCrLf) : used += lineH
        Next
        Return sb.ToString.TrimEnd(vbCr, vbLf)
    End Function

    ''' <summary>
    ''' A fixed-size field (an edit or a drop-down's text) keeps only the text that fits its box:
    ''' text typed beyond the last visible line is taken back.
    ''' </summary>
    Public Sub setRictTextBox(ByVal _box As TextBoxBase, ByVal _type As String)
        Try
            If _box Is Nothing OrElse _box.Text = "" Then Exit Sub
            Dim flags As TextFormatFlags = TextFormatFlags.WordBreak Or TextFormatFlags.TextBoxControl
            Dim maxH As Integer = Math.Max(_box.ClientSize.Height, TextRenderer.MeasureText("国", _box.Font).Height) + 2
            Dim room As New Size(_box.ClientSize.Width, Integer.MaxValue)
            Dim t As String = _box.Text
            Do While t.Length > 1 AndAlso TextRenderer.MeasureText(t, _box.Font, room, flags).Height > maxH
                t = t.Substring(0, t.Length - 1)
            Loop
            If t <> _box.Text Then
                _box.Text = t
                _box.SelectionStart = t.Length
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>Keeps only a number in the box (digits, one point, a leading minus when allowed).</summary>
    Public Sub LimitTextBox_Num(ByVal _box As TextBox, ByVal _allowMinus As Boolean)
        Dim s As String = _box.Text, sb As New System.Text.StringBuilder
        Dim dot As Boolean = False
        For i As Integer = 0 To s.Length - 1
            Dim c As Char = s(i)
            If Char.IsDigit(c) Then
                sb.Append(c)
            ElseIf c = "."c AndAlso Not dot Then
                sb.Append(c) : dot = True
            ElseIf c = "-"c AndAlso _allowMinus AndAlso sb.Length = 0 Then
                sb.Append(c)
            End If
        Next
        If sb.ToString <> s Then
            Dim pos As Integer = Math.Max(0, _box.SelectionStart - (s.Length - sb.Length))
            _box.Text = sb.ToString
            _box.SelectionStart = Math.Min(pos, _box.Text.Length)
        End If
    End Sub
#End Region

#Region "网络与加密狗"
    ''' <summary>The update server's address: ini key UpdateServer replaces the built-in host.</summary>
    Public Function UpdateUrl() As String
        Dim url As String = mUpdateUrl
        Section = "ini"
        Dim _server As String = ReadIni("UpdateServer", "")
        If _server <> "" Then url = _server.TrimEnd("/"c) & New Uri(url).AbsolutePath
        Return url
    End Function

    ''' <summary>
    ''' True when the update server answers (any HTTP reply counts); with _ShowMsg the user is told
    ''' when it cannot be reached.
    ''' </summary>
    Public Function ConnectIneternet(ByVal _ShowMsg As Boolean) As Boolean
        Try
            Dim req As Net.HttpWebRequest = CType(Net.WebRequest.Create(UpdateUrl()), Net.HttpWebRequest)
            req.Method = "HEAD"
            req.Timeout = 5000
            Using resp As Net.WebResponse = req.GetResponse()
            End Using
            Return True
        Catch ex As Net.WebException When ex.Response IsNot Nothing
            ex.Response.Close()
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            If _ShowMsg Then MessageBox.Show("无法连接到服务器，请检查网络连接。", msgTitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Return False
        End Try
    End Function

    ''' <summary>Asks the smart-card device whether a licence card is present.</summary>
    Public Function CheckSoftDog() As Boolean
        Try
            Return New SoftDogDevice().Open() = SoftDogDevice.CardOK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function
#End Region

End Module
