Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Text.RegularExpressions
Imports CommonClass
Imports CommonClass.ModCommon
Imports System.Management
Friend Class frmPayPassword
    Inherits System.Windows.Forms.Form

#Region "支付密码器属性"

    ''' <summary>
    ''' Layout of the Win32 OVERLAPPED record. It is passed ByRef to WaitCommEvent, WriteFile,
    ''' ReadFile and GetOverlappedResult. haijiyeCalc passes a zeroed instance, and the port is
    ''' opened without FILE_FLAG_OVERLAPPED.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Public Structure OVERLAPPED
        Public Internal As Integer
        Public InternalHigh As Integer
        Public Offset As Integer
        Public OffsetHigh As Integer
        Public hEvent As IntPtr
    End Structure
    ''' <summary>
    ''' Managed copy of the Win32 DCB port-settings record. With default Ansi marshaling each Char
    ''' field takes one byte, so the fields add up to 28 bytes. haijiyeCalc writes that value into
    ''' DCBlength before SetCommState.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure DCB
        Public DCBlength As Integer '  sizeof(DCB)
        Public BaudRate As Integer ' current baud rate
        ''' <summary>
        ''' Packed flag bits of the native DCB (binary mode, parity check, flow control), kept as
        ''' one Integer because the struct cannot declare bit fields.
        ''' </summary>
        Public Bits1 As Integer
        Public wReserved As Short ' not currently used
        Public XonLim As Short ' transmit XON threshold
        Public XoffLim As Short ' transmit XOFF threshold
        Public ByteSize As Byte ' number of bits/byte, 4-8
        Public Parity As Byte ' 0-4=no,odd,even,mark,space
        Public StopBits As Byte ' 0,1,2 = 1, 1.5, 2
        Public XonChar As Char ' Tx and Rx XON character
        Public XoffChar As Char ' Tx and Rx XOFF character
        Public ErrorChar As Char ' error replacement character
        Public EofChar As Char ' end of input character
        Public EvtChar As Char ' received event character
        Public wReserved2 As Short ' reserved; do not use
    End Structure
    ''' <summary>
    ''' Timeout record for SetCommTimeouts. Read timeout = multiplier × bytes requested + constant;
    ''' the interval value caps the gap between two received bytes.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure COMMTIMEOUTS
        Public ReadIntervalTimeout As Integer
        Public ReadTotalTimeoutMultiplier As Integer
        Public ReadTotalTimeoutConstant As Integer
        Public WriteTotalTimeoutMultiplier As Integer
        Public WriteTotalTimeoutConstant As Integer
    End Structure
    ''' <summary>
    ''' Filled by ClearCommError with queue counts for the port.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Private Structure COMSTAT
        Public fBitFields As Integer
        Public cbInQue As Integer ' count of characters in input queue
        Public cbOutQue As Integer ' count of characters in output queue
    End Structure
    ''' <summary>
    ''' Configuration record for GetDefaultCommConfig, which embeds a DCB. It uses Pack 8 rather
    ''' than Pack 1 like the other records.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=8)> _
    Private Structure COMMCONFIG
        Public dwSize As Integer
        Public wVersion As Short
        Public wReserved As Short
        Public dcbx As DCB
        Public dwProviderSubType As Integer
        Public dwProviderOffset As Integer
        Public dwProviderSize As Integer
        Public wcProviderData As Short
    End Structure
    ''' <summary>
    ''' Function codes for EscapeCommFunction, which raise or lower the modem control lines.
    ''' </summary>
    Private Enum Lines
        SetRts = 3
        ClearRts = 4
        SetDtr = 5
        ClearDtr = 6
        ResetDev = 7 '  Reset device if possible
        SetBreak = 8 ' Set the device break line.
        ClearBreak = 9 ' Clear the device break line.
    End Enum
    Public Enum DataParity ' Enumeration of parity settings
        Parity_None = 0
        Parity_Odd = 1
        Parity_Even = 2
        Parity_Mark = 3
    End Enum
    Public Enum DataStopBit ' Enumeration of stop bit settings
        StopBit_1 = 1
        StopBit_2 = 2
    End Enum
    ''' <summary>
    ''' Bits reported by GetCommModemStatus for the modem input lines.
    ''' </summary>
    <Flags()> _
    Public Enum ModemStatusBits
        ClearToSendOn = &H10
        DataSetReadyOn = &H20
        RingIndicatorOn = &H40
        CarrierDetect = &H80
    End Enum
    ''' <summary>
    ''' Flags for PurgeComm. The values match the PURGE_* constants further down.
    ''' </summary>
    <Flags()> _
    Public Enum PurgeBuffers
        TxClear = &H4 ' Clear the output buffer
        TxAbort = &H1 ' Terminate outstanding writes
        RXClear = &H8 ' Clear the input buffer
        RXAbort = &H2 ' Terminate outstanding reads
    End Enum
    ''' <summary>
    ''' Event bits for SetCommMask and WaitCommEvent; they can be OR-ed together.
    ''' </summary>
    <Flags()> _
    Public Enum EventMasks
        CarrierDetect = &H20
        ClearToSend = &H8
        DataSetReady = &H10
        [Break] = &H40
        RxChar = &H1
        RXFlag = &H2
        Ring = &H100
        TxBufferEmpty = &H4
        StatusError = &H80
    End Enum
    Public Enum Mode
        NonOverlapped = 0
        Overlapped = 1
    End Enum
    ''' <summary>
    ''' Selects which branch of SinoFormatData formats a field. Operator and Password build the
    ''' user-check message; the other values format the cheque data.
    ''' </summary>
    Private Enum SinoFormat As Short
        [Operator] = 1
        Password = 2
        Account = 3
        VoucherType = 4
        VoucherNumber = 5
        [Date] = 6
        Amount = 7
        XinDuAmount = 8
    End Enum

#End Region

    ''' <summary>
    ''' Colon-separated device options. New splits them into MachineType and adds them to cobMachine
    ''' in this order, so index 0 is the no-device entry. SelectedValueChanged, btnOK_Click and the
    ''' three calc functions compare against these exact strings, so any renamed entry must also
    ''' change there.
    ''' </summary>
    Const MachineTypes As String = "不使用密码器:兆日支付密码器:海基业支付密码器:信都支付密码器"

    ''' <summary>
    ''' Cheque data that the caller sets before calling XinDuCalcFunc, SinoCalcFunc or haijiyeCalc.
    ''' Each calc function formats these fields with SinoFormatData.
    ''' </summary>
    Public Acct As String = "" '账号
    Public TheDate As Date '业务日期
    Public BillType As Integer '票据类型
    Public Number As String '票据号码
    Public Money As Decimal '金额
    ''' <summary>
    ''' Twenty spaces by default. The calc functions return the computed password through their
    ''' ByRef argument, not through this field.
    ''' </summary>
    Public PayPassword As String = Space(20)

    ''' <summary>
    ''' Option strings from MachineTypes, split at construction.
    ''' </summary>
    Private MachineType() As String
    ''' <summary>
    ''' Values collected by btnOK_Click and written to S_CobMachine. The ID and password fields
    ''' start empty, so an optional user that is not ticked is saved as empty text.
    ''' </summary>
    Private cobMachineName As String = ""
    Private Port As String = ""
    Private SignerID As String = ""
    Private SignerPwd As String = ""
    Private VerifierID As String = ""
    Private VerifierPwd As String = ""
    Private CertigierID As String = ""
    Private CertigierPwd As String = ""

    Public strTemp As String

    ''' <summary>
    ''' Builds the controls and fills the device list. Setting SelectedIndex to 0 fires
    ''' cobMachine_SelectedValueChanged, which disables the port list and the user group.
    ''' frmPayPassword_Load then replaces the selection with the saved one.
    ''' </summary>
    Public Sub New()

        InitializeComponent()

        Me.Icon = GetIcon()

        ' Example: the four colon-separated labels become MachineType(0) to MachineType(3).
        MachineType = Split(MachineTypes, ":")
        Dim I As Integer
        For I = 0 To MachineType.Length - 1
            Me.cobMachine.Items.Add(MachineType(I))
        Next


        Me.cobMachine.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' Fills the port list and loads the saved settings into the controls. The port list must exist
    ''' first, because LoadBillInfo selects the saved port by searching its items.
    ''' </summary>
    Private Sub frmPayPassword_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.cbxNO.Items.Clear()
            ' Offers COM1 to COM8 only. The calc functions read the port number from the last
            ' character of the saved name, which works for these single-digit ports.
            For i As Integer = 1 To 8
                Me.cbxNO.Items.Add("COM" & i.ToString)
            Next
            cbxNO.SelectedIndex = 0

            ' False means the saved row is copied into the controls as well as into the cb*
            ' fields.
            LoadBillInfo(False)

            ' The 8 passed to SetControlFocus matches the eight controls added after it, listed in
            ' on-screen order: signer, then auditor, then authoriser.
            Dim SCF As SetControlFocus = New SetControlFocus(8)
            Call SCF.AddControl(updPrepare)
            Call SCF.AddControl(pswPrepare)
            Call SCF.AddControl(ckbAudit)
            Call SCF.AddControl(updAudit)
            Call SCF.AddControl(pswAudit)
            Call SCF.AddControl(ckbGrant)
            Call SCF.AddControl(updGrant)
            Call SCF.AddControl(pswGrant)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ' Any failure is written to the error log and shown with this form's message code; the
            ' form stays open.
            MsgShow(ex, "86001")
        End Try
    End Sub

    '保存用户信息到数据库中

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            ' Reads the chosen device and port. Only the device that uses user checks collects IDs
            ' and passwords; the other options keep whatever the ID fields already hold.
            cobMachineName = cobMachine.Text.Trim
            Port = cbxNO.Text.Trim

            If cobMachineName = "兆日支付密码器" Then
                SignerID = updPrepare.Value
                ' An empty signer password stops the save with a warning, and nothing is written
                ' to the database.
                If Not pswPrepare.Text = "" Then
                    SignerPwd = pswPrepare.Text.Trim
                Else
                    MessageBox.Show("请输入签发人密码。", "信息提示", _
             MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If

                ' Auditor and authoriser are optional. Their passwords are required only when
                ' their check box is ticked.
                If ckbAudit.Checked = True Then
                    ' NumericUpDown.Value is a Decimal. It becomes text here, for example 3
                    ' becomes "3", and SinoCalcFunc later turns it back with CInt.
                    VerifierID = updAudit.Value
                    If Not pswAudit.Text = "" Then
                        VerifierPwd = pswAudit.Text.Trim
                    Else
                        MessageBox.Show("请输入审核人密码。", "信息提示", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If

                If ckbGrant.Checked = True Then
                    CertigierID = updGrant.Value
                    If Not pswGrant.Text = "" Then
                        CertigierPwd = pswGrant.Text.Trim
                    Else
                        MessageBox.Show("请输入授权人密码。", "信息提示", _
                 MessageBoxButtons.OK, MessageBoxIcon.Warning)
                        Exit Sub
                    End If
                End If

            ElseIf cobMachineName = "不使用密码器" Then
                ' The no-device option saves an empty port. The calc functions derive a port
                ' number from the last character of that value, so they need a non-empty saved
                ' port.
                Port = ""
            End If


            ' Each value has its single quotes doubled before being spliced into the SQL text. The
            ' statement has no WHERE clause, so every row of S_CobMachine gets these values, while
            ' LoadBillInfo reads only the first row.
            Dim A As Boolean = ExecuteQuerys("update S_CobMachine set CobMachineName='" & Replace(cobMachineName, "'", "''") _
                                         & "',Port='" & Replace(Port, "'", "''") _
                                         & "',SignerID='" & Replace(SignerID, "'", "''") _
                                         & "',SignerPwd='" & Replace(SignerPwd, "'", "''") _
                                         & "',VerifierID='" & Replace(VerifierID, "'", "''") _
                                         & "',VerifierPwd='" & Replace(VerifierPwd, "'", "''") _
                                         & "',CertigierID='" & Replace(CertigierID, "'", "''") _
                                         & "',CertigierPwd='" & Replace(CertigierPwd, "'", "''") _
                                         & "'")
            ' On a failed update the form stays open so the user can retry or cancel.
            If A = False Then
                MessageBox.Show("设置支付密码信息失败。", "信息提示", _
             MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Me.Close()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86002")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Setting DialogResult closes a modally shown form without saving anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Reads the first row of S_CobMachine. If l is False, it also shows that row in the controls.
    ''' The cb* fields are refreshed on every call; the calc functions call this with True to get
    ''' current settings without touching the controls.
    ''' </summary>
    Private Sub LoadBillInfo(Optional ByVal l As Boolean = False)
        Try
            Dim ds As DataSet = SelectRecord("select * from S_CobMachine")
            ' With no data set or no rows the method returns early, and the cb* fields keep their
            ' previous values, which are Nothing on a new form. The calc functions then fail on
            ' cbPort, so a saved row is a precondition for them.
            If ds Is Nothing Then Exit Sub
            Dim dt As DataTable = ds.Tables(0)
            If dt.Rows.Count <= 0 Then Exit Sub

            If l = False Then


                ' FindString returns -1 for text not in the list, and SelectedIndex -1 leaves the
                ' combo box with no selection.
                cobMachine.SelectedIndex = cobMachine.FindString(Nes(dt.Rows(0)("CobMachineName")))
                cbxNO.SelectedIndex = cbxNO.FindString(Nes(dt.Rows(0)("Port")))

                ' A stored signer ID of 0 is shown as 1, because the ID boxes accept only 1 to 16
                ' (see updPrepare_Validating).
                If CInt(vNes(dt.Rows(0)("SignerID"))) <> 0 Then
                    updPrepare.Value = CInt(vNes(dt.Rows(0)("SignerID")))
                Else
                    updPrepare.Value = 1
                End If

                pswPrepare.Text = Nes(dt.Rows(0)("SignerPwd"))

                ' The auditor section is ticked whenever an auditor ID or password was saved.
                ' Ticking it also enables its controls through ckbAudit_CheckedChanged.
                If Not Nes(dt.Rows(0)("VerifierID")) = "" Or Not Nes(dt.Rows(0)("VerifierPwd")) = "" Then
                    ckbAudit.Checked = True
                    updAudit.Value = CInt(vNes(dt.Rows(0)("VerifierID")))
                    pswAudit.Text = Nes(dt.Rows(0)("VerifierPwd"))
                End If

                If Not Nes(dt.Rows(0)("CertigierID")) = "" Or Not Nes(dt.Rows(0)("CertigierPwd")) = "" Then
                    ckbGrant.Checked = True
                    updGrant.Value = CInt(vNes(dt.Rows(0)("CertigierID")))
                    pswGrant.Text = Nes(dt.Rows(0)("CertigierPwd"))
                End If
            End If

            ' These raw column values are the only input the calc functions read about the device,
            ' port and users. They are assigned whatever l is.
            cbName = dt.Rows(0)("CobMachineName")
            cbPort = dt.Rows(0)("Port")
            cbSingerID = dt.Rows(0)("SignerID")
            cbSingerPwd = dt.Rows(0)("SignerPwd")
            cbVerifierID = dt.Rows(0)("VerifierID")
            cbVerifierPwd = dt.Rows(0)("VerifierPwd")
            cbCertigierID = dt.Rows(0)("CertigierID")
            cbCertigierPwd = dt.Rows(0)("CertigierPwd")

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86003")
        End Try
    End Sub

    ''' <summary>
    ''' Enables the auditor ID, password and labels only while the box is ticked. btnOK_Click also
    ''' reads these fields only when it is ticked.
    ''' </summary>
    Private Sub ckbAudit_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbAudit.CheckedChanged
        If ckbAudit.Checked = True Then
            Label10.Enabled = True
            Label11.Enabled = True
            updAudit.Enabled = True
            pswAudit.Enabled = True
        Else
            Label10.Enabled = False
            Label11.Enabled = False
            updAudit.Enabled = False
            pswAudit.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Same enabling rule as ckbAudit_CheckedChanged, applied to the authoriser fields.
    ''' </summary>
    Private Sub ckbGrant_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbGrant.CheckedChanged
        If ckbGrant.Checked = True Then
            Label12.Enabled = True
            Label13.Enabled = True
            updGrant.Enabled = True
            pswGrant.Enabled = True
        Else
            Label12.Enabled = False
            Label13.Enabled = False
            updGrant.Enabled = False
            pswGrant.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Keeps the signer ID between 1 and 16. SinoCalcFunc subtracts 1 to get the operator number 0
    ''' to 15 that SinoFormatData accepts. Out-of-range or non-numeric text (Val gives 0) is reset
    ''' to 1, and setting e.Cancel keeps the focus in the box.
    ''' </summary>
    Private Sub updPrepare_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles updPrepare.Validating
        If Not (Val(updPrepare.Text) >= 1 And Val(updPrepare.Text) <= 16) Then
            updPrepare.Text = 1
            updPrepare.Select(1, 1)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same 1 to 16 rule as updPrepare_Validating, for the auditor ID.
    ''' </summary>
    Private Sub updAudit_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles updAudit.Validating
        If Not (Val(updAudit.Text) >= 1 And Val(updAudit.Text) <= 16) Then
            updAudit.Text = 1
            updAudit.Select(1, 1)
            e.Cancel = True
        End If
    End Sub

    ''' <summary>
    ''' Same 1 to 16 rule as updPrepare_Validating, for the authoriser ID.
    ''' </summary>
    Private Sub updGrant_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles updGrant.Validating
        If Not (Val(updGrant.Text) >= 1 And Val(updGrant.Text) <= 16) Then
            updGrant.Text = 1
            updGrant.Select(1, 1)
            e.Cancel = True
        End If
    End Sub


    ''' <summary>
    ''' Puts the cursor on the signer password each time the form becomes active.
    ''' </summary>
    Private Sub frmPayPassword_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        pswPrepare.Focus()
    End Sub

    ''' <summary>
    ''' Enables everything first, then disables per option, so switching options never leaves
    ''' controls disabled by an earlier choice. Only the second option enables the user-check group
    ''' and sets password lengths: 6 for signer and auditor, 8 for authoriser. SinoFormatData pads
    ''' any password up to 8 characters.
    ''' </summary>
    Private Sub cobMachine_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cobMachine.SelectedValueChanged
        cbxNO.Enabled = True
        Label7.Enabled = True
        grbCheckUser.Enabled = True
        Select Case cobMachine.Text
            Case "不使用密码器"
                cbxNO.Enabled = False
                Label7.Enabled = False
                grbCheckUser.Enabled = False
            Case "兆日支付密码器"
                grbCheckUser.Enabled = True
                pswPrepare.MaxLength = 6
                pswAudit.MaxLength = 6
                pswGrant.MaxLength = 8
            Case "海基业支付密码器"
                grbCheckUser.Enabled = False
            Case "信都支付密码器"
                grbCheckUser.Enabled = False
        End Select
    End Sub

#Region "信都支付密码器"

    ''' <summary>
    ''' Native entry point for the fourth device option. It fills ZFMM with the password text and
    ''' errLog with an error message, returning False on failure. Both buffers are allocated by the
    ''' caller.
    ''' </summary>
    <DllImport("CalcZfmm.dll", EntryPoint:="CalcZfmm")> _
    Public Shared Function CalcZfmm(ByVal AcctNo As String, ByVal Reserver As String, ByVal AcctType As String, ByVal CheckNo As String, ByVal Sum As String, ByVal _Date As String, ByVal nPort As Integer, ByVal ZFMM As Byte(), ByVal errLog As Byte()) As Boolean
    End Function

    ''' <summary>
    ''' Computes the password for the fourth device option from the cheque fields. It returns True
    ''' and sets password on success. Every early Exit Function returns False and leaves password
    ''' unchanged.
    ''' </summary>
    Public Function XinDuCalcFunc(ByRef password As String) As Boolean
        Dim res As String = String.Empty
        ' True refreshes the cb* fields from the database without touching the controls.
        LoadBillInfo(True)
        ' Takes the digit after "COM". Example: "COM3" gives "3", converted implicitly to 3. This
        ' runs before the device check, so the saved port must be non-empty.
        Dim Port As Integer = cbPort.Substring(cbPort.Length - 1, 1)
        Dim strAccount As String = ""
        Dim strSerialNumber As String = ""
        Dim nAmount As String = ""
        Dim strBankTime As String = ""
        ' Output buffers for the native call: 32 bytes for the password and 256 for the error
        ' text.
        Dim bPasswd As Byte() = New Byte(31) {}
        Dim errLog As Byte() = New Byte(255) {}
        Dim sPasswd As String = ""
        Dim strError As String = ""


        If cbName <> "信都支付密码器" Then
            MsgBox("没有选择正确的支付密码器！", , "信息提示")
            Return False
        End If

        strAccount = Acct

        If strAccount = "" Then
            Exit Function
        End If

        strSerialNumber = Number
        If strSerialNumber = "" Then Exit Function

        ' Date must turn into exactly eight digits; SinoFormatData shows a message and returns ""
        ' otherwise.
        res = SinoFormatData(Format(TheDate, "yyyyMMdd"), SinoFormat.Date)
        If res = "" Then Exit Function
        strBankTime = res
        ' Amount keeps two decimals with the point removed and no padding. Example: 12.5 becomes
        ' "1250".
        nAmount = SinoFormatData(Money, SinoFormat.XinDuAmount)
        If nAmount = "" Then Exit Function

        ' The second argument is passed as Nothing. The bill type is sent as plain decimal text.
        If Not CalcZfmm(strAccount, Nothing, BillType.ToString, strSerialNumber, _
                        nAmount, strBankTime, Port, bPasswd, errLog) Then
            ' The whole 256-byte buffer is decoded with the system ANSI code page, so any unused
            ' trailing zero bytes are part of the message shown.
            strError = System.Text.Encoding.Default.GetString(errLog)
            MsgBox(strError, , "信息提示")
            Return False
        End If

        sPasswd = System.Text.Encoding.Default.GetString(bPasswd)
        ' Only the first 16 characters of the 32-byte buffer are used. Trim then removes
        ' surrounding spaces.
        sPasswd = sPasswd.Substring(0, 16)

        password = sPasswd.Trim

        Return True

    End Function

#End Region

#Region "兆日支付密码器"
    ''' <summary>
    ''' Native entry point for the second device option. The three strings are passed ByRef as ANSI
    ''' text. The third must be preallocated, and on return it holds either the password or an error
    ''' code.
    ''' </summary>
    Private Declare Ansi Function SinoConnCICalcFunc Lib "CIDrvDLL.dll" (ByVal nport As Integer, ByRef pVerfiyMsg As String, ByRef pCalcMsg As String, ByRef pResultMsg As String) As Boolean

    ''' <summary>
    ''' Computes the password for the second device option. It builds a user-check message
    ''' (szVerifyMsg) and a cheque message (szCalcMsg), then calls the device. Any formatting
    ''' failure returns False without calling the device.
    ''' </summary>
    Public Function SinoCalcFunc(ByRef password As String) As Boolean
        Dim res As String = String.Empty
        LoadBillInfo(True)
        Dim szVerifyMsg As String
        Dim szCalcMsg As String
        Dim Port As Integer = cbPort.Substring(cbPort.Length - 1, 1)
        Dim szResult As String
        ' The result string is given 20 characters before the call, enough for the 16-character
        ' password the code reads from its end.
        szResult = Space(20)
        If cbName <> "兆日支付密码器" Then
            MsgBox("没有选择正确的支付密码器！", , "信息提示")
            Return False
        End If

        ' The stored ID 1 to 16 becomes operator 0 to 15, written as one lowercase hex digit.
        ' Example: ID 3 gives "2", and ID 16 gives "f".
        res = SinoFormatData((CInt(cbSingerID) - 1).ToString, SinoFormat.Operator)
        If res = "" Then
            Exit Function
        End If
        ' Each user block is a role digit, the operator hex digit and an 8-character password.
        ' Example: signer 3 with password "123456" gives "02123456ff".
        szVerifyMsg = "0" & res
        res = SinoFormatData(cbSingerPwd, SinoFormat.Password)
        If res = "" Then
            Exit Function
        End If
        szVerifyMsg = szVerifyMsg & res

        ' A missing auditor is sent as ten "f" characters, the same length as a filled block, so
        ' the later blocks stay at fixed positions.
        If cbVerifierID <> "" Then
            res = SinoFormatData((CInt(cbVerifierID) - 1).ToString, SinoFormat.Operator)
            If res = "" Then
                Exit Function
            End If
            szVerifyMsg = szVerifyMsg & "1" & res
            res = SinoFormatData(cbVerifierPwd, SinoFormat.Password)
            If res = "" Then
                Exit Function
            End If
            szVerifyMsg = szVerifyMsg & res
        Else
            szVerifyMsg = szVerifyMsg & "ffffffffff"
        End If

        If cbCertigierID <> "" Then
            res = SinoFormatData((CInt(cbCertigierID) - 1).ToString, SinoFormat.Operator)
            If res = "" Then
                Exit Function
            End If
            szVerifyMsg = szVerifyMsg & "2" & res
            res = SinoFormatData(cbCertigierPwd, SinoFormat.Password)
            If res = "" Then
                Exit Function
            End If
            szVerifyMsg = szVerifyMsg & res
        Else
            szVerifyMsg = szVerifyMsg & "ffffffffff"
        End If

        '效验位+效验信息
        res = SinoFormatData(Acct, SinoFormat.Account)
        If res = "" Then
            Exit Function
        End If

        ' Cheque message order: 32-character account, bill type as decimal text, 8-digit voucher
        ' number, 8-digit date, then a 16-digit amount.
        szCalcMsg = res

        szCalcMsg = szCalcMsg & BillType
        res = SinoFormatData(Number, SinoFormat.VoucherNumber)
        If res = "" Then
            Exit Function
        End If
        szCalcMsg = szCalcMsg & res
        res = SinoFormatData(Format(TheDate, "yyyyMMdd"), SinoFormat.Date)
        If res = "" Then
            Exit Function
        End If

        szCalcMsg = szCalcMsg & res
        res = SinoFormatData(Money, SinoFormat.Amount)
        If res = "" Then
            Exit Function
        End If
        szCalcMsg = szCalcMsg & res
        '/验证获取的密码
        If SinoConnCICalcFunc(Port, szVerifyMsg, szCalcMsg, szResult) Then
            ' On success, the last 16 characters of the result are the password.
            password = szResult.Substring(szResult.Length - 16, 16)
            Return True
        Else

            Dim strError As String = ""
            ' On failure, the first three characters are an error code, translated by
            ' SinoErrorMsg.
            strError = SinoErrorMsg(szResult.Substring(0, 3))
            MsgBox("错误代码:" & szResult.Substring(0, 3) & vbCrLf & vbCrLf & "错误描述:" & strError, MsgBoxStyle.Information, "信息提示")
            Return False
        End If

    End Function

    '数据格式化
    '
    Private Function SinoFormatData(ByVal pstr As String, ByVal type As SinoFormat) As String
        ' Any runtime error inside, such as CInt or CDec on non-numeric text, jumps to L0 and
        ' returns "". Every caller treats "" as failure.
        On Error GoTo L0
        Dim szFormatstr As String = ""
        Dim szAdd As String = ""
        Select Case type
            Case SinoFormat.Operator '操作员编号
                Dim nVal As Integer
                ' Operator numbers outside 0 to 15 are refused. A valid number becomes one
                ' lowercase hex digit.
                nVal = CInt(pstr)
                If nVal < 0 Or nVal > 15 Then
                    MsgBox("操作员编号错误！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If
                szFormatstr = nVal.ToString("x")

            Case SinoFormat.Password '密码格式
                ' Spaces are removed first. Shorter passwords are padded on the right with "f" up
                ' to 8 characters. Example: "1234" becomes "1234ffff"; more than 8 characters is
                ' refused.
                pstr = Replace(pstr, " ", "")
                If pstr.Length = 8 Then
                    szFormatstr = pstr
                ElseIf pstr.Length < 8 Then
                    szAdd = Space(8 - pstr.Length)
                    szAdd = Replace(szAdd, " ", "f")
                    szFormatstr = pstr & szAdd
                Else
                    MsgBox("密码位数超过8位！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If

            Case SinoFormat.Account '账号格式
                ' Accounts are left-padded with zeros to 32 characters. Example: "123" becomes 29
                ' zeros followed by "123"; longer than 32 is refused.
                If pstr.Length < 32 Then
                    szAdd = Space(32 - pstr.Length)
                    szAdd = Replace(szAdd, " ", "0")
                    szFormatstr = szAdd & pstr
                ElseIf pstr.Length = 32 Then
                    szFormatstr = pstr
                Else
                    MsgBox("账号位数超过32位！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If

            Case SinoFormat.VoucherNumber '凭证号码
                ' Voucher numbers lose their spaces and are left-padded with zeros to 8
                ' characters. Example: "456" becomes "00000456".
                pstr = Replace(pstr, " ", "")
                If pstr.Length = 8 Then
                    szFormatstr = pstr
                ElseIf pstr.Length < 8 Then
                    szAdd = Space(8 - pstr.Length)
                    szAdd = Replace(szAdd, " ", "0")
                    szFormatstr = szAdd & pstr
                Else
                    MsgBox("凭证号码位数超过8位！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If

            Case SinoFormat.Date
                ' Only eight digits in a row are accepted. Callers pass TheDate formatted as
                ' yyyyMMdd, and the value is returned without further change.
                If Not Regex.IsMatch(pstr, "^\d{8}$") Then
                    MsgBox("指定的日期存在错误！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If
                Return pstr

            Case SinoFormat.Amount '金额(整数)
                ' Formats the amount with two decimals, then drops the point, so the result is in
                ' hundredths. Example: 12.5 becomes "12.50", then "1250", then "0000000000001250"
                ' after zero-padding to 16.
                pstr = Format(CDec(pstr), "#0.00")
                pstr = Replace(pstr, ".", "")
                If pstr.Length = 16 Then
                    szFormatstr = pstr
                ElseIf pstr.Length < 16 Then
                    szAdd = Space(16 - pstr.Length)
                    szAdd = Replace(szAdd, " ", "0")
                    szFormatstr = szAdd & pstr
                Else
                    MsgBox("金额位数超过16位！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If

            Case SinoFormat.XinDuAmount '金额(小数点后2位)
                ' Same conversion to hundredths as Amount, but with no padding. Only results
                ' longer than 16 digits are refused.
                pstr = Format(CDec(pstr), "#0.00")
                pstr = Replace(pstr, ".", "")
                If pstr.Length > 16 Then
                    MsgBox("金额位数超过16位！", MsgBoxStyle.Exclamation, "信息提示")
                    Return ""
                End If
                szFormatstr = pstr
        End Select
        ' A type with no Case branch falls through and returns "", which callers treat as failure.
        Return szFormatstr

L0:     Return ""

    End Function

    '兆日密码器错误码..
    '
    Private Function SinoErrorMsg(ByVal ErrorCode As String) As String
        ' Maps the three-character code from the second option's device to a message. Matching is
        ' case-sensitive, so codes such as "05a" must be lowercase. Unknown codes get a generic
        ' message.
        Select Case ErrorCode
            Case "071"
                Return "请检查联接是否正确，并处于通讯状态！"
            Case "052"
                Return "签发人口令错误！"
            Case "056"
                Return "审核人口令错误！"
            Case "05a"
                Return "授权人口令错误！"
            Case "070"
                Return "该授权人未设置授权卡！"
            Case "025", "026"
                Return "所使用的账号尚未在密码器中登记！"
            Case "053", "054", "055"
                Return "无指定的签发人或签发人无此权限！"
            Case "057", "058", "059"
                Return "无指定的审核人或审核人无此权限！"
            Case "05b", "05c", "060"
                Return "无指定的授权人或授权人无此权限！"
            Case Else
                Return "其它错误！"
        End Select

    End Function

#End Region

#Region "海基业支付密码器"


    ''' <summary>
    ''' Win32 serial-port and synchronisation functions used by haijiyeCalc. Each returns zero or
    ''' False on failure, with the cause available through SetLastError.
    ''' </summary>
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetCommState(ByVal hCommDev As IntPtr, ByRef lpDCB As DCB) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function GetCommState(ByVal hCommDev As IntPtr, ByRef lpDCB As DCB) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function BuildCommDCB(ByVal lpDef As String, ByRef lpDCB As DCB) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetupComm(ByVal hFile As IntPtr, ByVal dwInQueue As Integer, ByVal dwOutQueue As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetCommTimeouts(ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function GetCommTimeouts(ByVal hFile As IntPtr, ByRef lpCommTimeouts As COMMTIMEOUTS) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function ClearCommError(ByVal hFile As IntPtr, ByRef lpErrors As Integer, ByRef lpComStat As COMSTAT) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function PurgeComm(ByVal hFile As IntPtr, ByVal dwFlags As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function EscapeCommFunction(ByVal hFile As IntPtr, ByVal ifunc As Integer) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function WaitCommEvent(ByVal hFile As IntPtr, ByRef Mask As EventMasks, ByRef lpOverlap As OVERLAPPED) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function WriteFile(ByVal hFile As IntPtr, ByVal Buffer As Byte(), ByVal nNumberOfBytesToWrite As Integer, ByRef lpNumberOfBytesWritten As Integer, ByRef lpOverlapped As OVERLAPPED) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function ReadFile(ByVal hFile As IntPtr, <Out()> ByVal Buffer As Byte(), ByVal nNumberOfBytesToRead As Integer, ByRef lpNumberOfBytesRead As Integer, ByRef lpOverlapped As OVERLAPPED) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function CreateFile(ByVal lpFileName As String, ByVal dwDesiredAccess As Integer, ByVal dwShareMode As Integer, ByVal lpSecurityAttributes As Integer, ByVal dwCreationDisposition As Integer, ByVal dwFlagsAndAttributes As Integer, ByVal hTemplateFile As Integer) As IntPtr
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function CloseHandle(ByVal hObject As IntPtr) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Public Shared Function GetCommModemStatus(ByVal hFile As IntPtr, ByRef lpModemStatus As Integer) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetEvent(ByVal hEvent As IntPtr) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function CreateEvent(ByVal lpEventAttributes As IntPtr, ByVal bManualReset As Integer, ByVal bInitialState As Integer, ByVal lpName As String) As IntPtr
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function WaitForSingleObject(ByVal hHandle As IntPtr, ByVal dwMilliseconds As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function GetOverlappedResult(ByVal hFile As IntPtr, ByRef lpOverlapped As OVERLAPPED, ByRef lpNumberOfBytesTransferred As Integer, ByVal bWait As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetCommMask(ByVal hFile As IntPtr, ByVal lpEvtMask As Integer) As Integer
    End Function
    <DllImport("kernel32.dll", SetLastError:=True, CharSet:=CharSet.Auto)> _
    Private Shared Function GetDefaultCommConfig(ByVal lpszName As String, ByRef lpCC As COMMCONFIG, ByRef lpdwSize As Integer) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function SetCommBreak(ByVal hFile As IntPtr) As Boolean
    End Function
    <DllImport("kernel32.dll", SetLastError:=True)> _
    Private Shared Function ClearCommBreak(ByVal hFile As IntPtr) As Boolean
    End Function


    Private Const PURGE_RXABORT As Integer = &H2 ' Kill the pending/current reads to the comm port.
    Private Const PURGE_RXCLEAR As Integer = &H8 ' Kill the typeahead buffer if there.
    Private Const PURGE_TXABORT As Integer = &H1 ' Kill the pending/current writes to the comm port.
    Private Const PURGE_TXCLEAR As Integer = &H4 ' Kill the transmit queue if there.
    ''' <summary>
    ''' As an Integer this value is negative, and OR-ed with GENERIC_WRITE it gives &amp;HC0000000,
    ''' the read/write access passed to CreateFile.
    ''' </summary>
    Private Const GENERIC_READ As Integer = &H80000000 ' generic read access
    Private Const GENERIC_WRITE As Integer = &H40000000 ' generic write access
    Private Const OPEN_EXISTING As Integer = 3 ' open file or device for read/write
    ''' <summary>
    ''' CreateFile returns this value (-1) when the port cannot be opened. haijiyeCalc compares the
    ''' handle against it.
    ''' </summary>
    Private Const INVALID_HANDLE_VALUE As Integer = -1 ' invalid handle for serial port
    Private Const IO_BUFFER_SIZE As Integer = 1024 ' size of buffers
    Private Const FILE_FLAG_OVERLAPPED As Integer = &H40000000 ' overlapped file I/O
    Private Const ERROR_IO_PENDING As Integer = 997 ' pending I/O error
    Private Const WAIT_OBJECT_0 As Integer = 0 ' wait signal occured
    Private Const ERROR_IO_INCOMPLETE As Integer = 996 ' incomplete read/write
    Private Const WAIT_TIMEOUT As Integer = 258
    ''' <summary>
    ''' All bits set, which is -1 as an Integer.
    ''' </summary>
    Private Const INFINITE As Integer = &HFFFFFFFF

    ''' <summary>
    ''' Snapshot of the saved S_CobMachine row, refreshed by LoadBillInfo. The calc functions read
    ''' only these fields, never the controls.
    ''' </summary>
    Private cbName As String
    Private cbPort As String
    Private cbSingerID As String
    Private cbSingerPwd As String
    Private cbVerifierID As String
    Private cbVerifierPwd As String
    Private cbCertigierID As String
    Private cbCertigierPwd As String

    ''' <summary>
    ''' Computes the password for the third device option over a serial port. It formats the cheque
    ''' fields into a digit string, packs it into a binary frame with a sequence byte, length and
    ''' checksum, and sends it as ASCII hex. It then decodes the reply, checks its checksum and
    ''' takes the password from the data field. On every exit after opening, Finally closes the
    ''' port.
    ''' </summary>
    Public Function haijiyeCalc(ByRef password As String) As Boolean

        Dim hCom As IntPtr
        Try

            Dim strCalcmsg As String
            LoadBillInfo(True)

            strCalcmsg = SinoFormatData(Acct, SinoFormat.Account)
            If strCalcmsg = "" Then
                Return False
            End If

            '/组织计算信息源
            Dim strTmp As String
            strTmp = strCalcmsg
            ' Bill type is prefixed with "0". Example: type 3 adds "03". With the 32-character
            ' account, 8-digit date, 8-digit voucher and 16-digit amount, the string is 66
            ' characters long.
            strTmp = strTmp & "0" & BillType.ToString
            strCalcmsg = SinoFormatData(Format(TheDate, "yyyyMMdd"), SinoFormat.Date)
            If strCalcmsg = "" Then
                Return False
            End If
            strTmp = strTmp & strCalcmsg
            strCalcmsg = SinoFormatData(Number, SinoFormat.VoucherNumber)
            If strCalcmsg = "" Then
                Return False
            End If
            strTmp = strTmp & strCalcmsg
            strCalcmsg = SinoFormatData(Money, SinoFormat.Amount)
            If strCalcmsg = "" Then
                Return False
            End If
            strTmp = strTmp & strCalcmsg

            '/数据格式化  (OK)
            '/以下是组织数据包!
            '/分析报文
            '/组织数据包. ok
            '/转换HEX.  ok
            '/打开串口.
            '/配置串口.
            '/传送数据.
            '/读取数据.
            '/分析数据.  ok


            Dim pData As Byte()
            Dim i As Integer
            ' The data field is 48 bytes. The first 15 are zero, and bytes 15 to 47 each take two
            ' characters of strTmp starting at (i - 15) * 2. Byte 47 therefore reads characters 64
            ' and 65, the last two of the 66.
            pData = New Byte(47) {}
            For i = 0 To 48 - 1

                If i < 15 Then ' 前15个为"0"
                    pData(i) = &H0S
                ElseIf i = 31 Then '第32个为密码结束符
                    ' Byte 31 reads characters 32 and 33, the "0" and bill type added above.
                    ' CInt("03") is 3, and Asc of its text "3" stores 51.
                    pData(i) = Asc(CInt(strTmp.Substring((i - 15) * 2, 2)))
                Else
                    ' Each other pair of decimal digits is packed as two nibbles. Example: "12"
                    ' becomes 1 × 16 + 2 = 18 (0x12). A non-digit character makes CDbl throw, and
                    ' the Catch reports it.
                    pData(i) = CByte(CDbl(strTmp.Substring((i - 15) * 2, 1)) * 16 + CDbl(strTmp.Substring((i - 15) * 2 + 1, 1)))
                End If


            Next i
            '/数据封包
            Dim p(pData.Length + 5) As Byte
            ' Frame layout: sequence byte, fixed byte &H38, length high, length low, the 48 data
            ' bytes, then two checksum bytes. That is 54 bytes in all.
            p(0) = getCalcSEQ()
            p(1) = &H38S
            ' Length is big-endian. For 48 bytes: high byte 0, low byte 48.
            p(2) = CByte(CInt(pData.Length \ 256))
            p(3) = CByte(CInt(pData.Length Mod 256))

            For i = 4 To p.Length - 3
                p(i) = pData(i - 4)
            Next

            '/封包校验
            Dim a As Integer = 0
            Dim b As Integer = 0

            For i = 0 To p.Length - 3
                a = (a + p(i)) Mod 65536
                b = (b + a) Mod 65536
            Next

            p(p.Length - 2) = CInt(b \ 256)
            p(p.Length - 1) = CInt(b Mod 256)

            '/Asc码转换
            Dim r(p.Length * 2 + 1) As Byte '多一个COM_SEND标记

            ' Each frame byte becomes two uppercase ASCII hex characters between a leading 0x02
            ' and a trailing 0x03. Example: byte 0x38 is sent as "3" then "8". The 54-byte frame
            ' becomes 110 bytes.
            r(0) = &H2S
            For i = 0 To p.Length - 1
                r(i * 2 + 1) = Asc((p(i) \ 16).ToString("X")) '16转换
                r(i * 2 + 2) = Asc((p(i) Mod 16).ToString("X")) '16转换
            Next
            r(r.Length - 1) = &H3S


            '/打开串口设备
            If cbName = "海基业支付密码器" Then

                ' The saved port name such as "COM3" is opened directly, with no sharing and no
                ' overlapped flag, so reads and writes block until they finish or time out.
                hCom = CreateFile(cbPort, GENERIC_READ Or GENERIC_WRITE, 0, 0, OPEN_EXISTING, 0, 0)
            Else
                MsgBox("没有选择正确的支付密码器！", , "信息提示")
                Return False
            End If

            ' ToInt32 compares the handle with -1. After this point, Finally closes the handle
            ' whatever the exit path.
            If hCom.ToInt32 = INVALID_HANDLE_VALUE Then
                MsgBox("打开串口失败！", , "信息提示")
                Return False
            End If


            '/配置串口
            Dim dcbCommPort As DCB = New DCB()
            ' 9600 baud, 8 data bits, no parity. StopBits 0 means one stop bit.
            dcbCommPort.BaudRate = 9600 '/波特率
            dcbCommPort.Bits1 = 1 '/bit 0: fBinary, bit 1: fParity
            dcbCommPort.ByteSize = 8 '/数据位
            ' 28 is the marshaled size of this DCB structure (see its declaration).
            dcbCommPort.DCBlength = 28
            dcbCommPort.EofChar = Chr(0) '/End of Input character
            dcbCommPort.ErrorChar = Chr(0) '/Error Replacement character
            dcbCommPort.EvtChar = Chr(0) '/Received Event character
            dcbCommPort.Parity = CByte(DataParity.Parity_None) '/校验
            dcbCommPort.StopBits = 0 '/停止位
            dcbCommPort.wReserved = 0
            dcbCommPort.wReserved2 = 0
            dcbCommPort.XoffChar = Chr(0) '/关流控制符.
            dcbCommPort.XoffLim = 512
            dcbCommPort.XonChar = Chr(0) '/开流控制符，
            dcbCommPort.XonLim = 2048
            Dim b1 As Integer
            b1 = SetCommState(hCom, dcbCommPort)
            If b1 = 0 Then
                MsgBox("配置串口失败！", , "信息提示")
                Return False
            End If

            ' Discards anything left in the port buffers from earlier traffic so the reply read
            ' below belongs to this request.
            b1 = PurgeComm(hCom, PURGE_TXCLEAR Or PURGE_RXCLEAR) '/清空 相关内存区
            If b1 = 0 Then
                MsgBox("清空串口缓冲区失败！", , "信息提示")
                Return False
            End If

            '/设置串口缓冲
            b1 = SetupComm(hCom, 512, 512)
            If b1 = 0 Then
                MsgBox("配置串口(缓冲区)失败！", , "信息提示")
                Return False
            End If
            '/配置超时
            Dim objCommTimeouts As COMMTIMEOUTS = New COMMTIMEOUTS()
            ' Reads give up after a 210 ms gap between bytes, or after 210 ms per requested byte.
            ' For the 512-byte read that is 107520 ms. A write of the 110-byte request may take
            ' 210 × 110 + 210 = 23310 ms.
            objCommTimeouts.ReadIntervalTimeout = 210
            objCommTimeouts.ReadTotalTimeoutConstant = 0
            objCommTimeouts.ReadTotalTimeoutMultiplier = 210
            objCommTimeouts.WriteTotalTimeoutConstant = 210
            objCommTimeouts.WriteTotalTimeoutMultiplier = 210
            b1 = SetCommTimeouts(hCom, objCommTimeouts)
            If b1 = 0 Then
                MsgBox("配置串口(超时)失败！", , "信息提示")
                Return False
            End If


            Dim NumberOfBytesWritten As Integer
            Dim NumberOfBytesRead As Integer


            NumberOfBytesWritten = 0

            ' Success is judged by the byte count written, not by the return value in b1.
            b1 = WriteFile(hCom, r, r.Length(), NumberOfBytesWritten, CType(Nothing, OVERLAPPED))

            If NumberOfBytesWritten = 0 Then
                MsgBox("向支付密码器提交信息失败！" & vbCrLf & "请确认支付密码器处于联机状态。", , "信息提示")
                Return False
            End If

            Dim rBuffer As Byte()
            rBuffer = New Byte(511) {}
            '/读取数据
            Dim o As Integer
            ' One read call collects the whole reply. It returns when 512 bytes arrive or when the
            ' 210 ms gap rule ends it, so the device must send its reply without pauses longer
            ' than that.
            o = ReadFile(hCom, rBuffer, 512, NumberOfBytesRead, CType(Nothing, OVERLAPPED))
            If NumberOfBytesRead = 0 Then
                MsgBox("联机计算失败！" & vbCrLf & "请确认支付密码器处于联机状态。", , "信息提示")
                Return False
            End If


            '/分析数据报文
            Dim sBuffer As Byte()
            sBuffer = New Byte(511) {}
            ' rBuffer(0) is the frame's start byte, so byte k of the reply is decoded from the hex
            ' characters at 2k+1 and 2k+2. The first four bytes are sequence, command and the two
            ' length bytes.
            For i = 0 To 4 - 1 '包括接收数据报文头和.
                sBuffer(i) = CByte("&H" & Chr(rBuffer(i * 2 + 1)) & Chr(rBuffer(i * 2 + 2)))

            Next

            Dim rLen As Integer '数据域长度
            ' Big-endian data length. Example: header bytes 0 and 11 give rLen 11.
            rLen = CShort(sBuffer(2)) * 256 + CShort(sBuffer(3))


            ' Decodes the data field and its two checksum bytes, rLen + 2 bytes after the header.
            For i = 4 To rLen + 6 - 1 '包括接收数据校验和  OK

                sBuffer(i) = CByte("&H" & Chr(rBuffer(i * 2 + 1)) & Chr(rBuffer(i * 2 + 2)))
            Next


            a = 0
            b = 0

            ' Same running-sum checksum as the request, over header and data (rLen + 4 bytes). It
            ' is compared with the two bytes that follow.
            For i = 0 To rLen + 4 - 1
                a = (sBuffer(i) + a) Mod 65536
                b = (b + a) Mod 65536
            Next

            If (b \ 256) = sBuffer(rLen + 4) And (b Mod 256) = sBuffer(rLen + 5) Then
                '暂存密码的数据域.
                Dim vntPass As String
                vntPass = ""
                ' The data field is turned back into lowercase hex text, two characters per byte,
                ' so it matches the keys in getHaijiyeErrMsg.
                For i = 4 To rLen + 4 - 1
                    vntPass = vntPass & ((sBuffer(i) \ 16).ToString("x")) ''16转换
                    vntPass = vntPass & ((sBuffer(i) Mod 16).ToString("x")) ''16转换

                Next

                ' A one-byte data field is an error code. Example: byte 0x26 gives "26", which is
                ' looked up as an unknown-account error.
                If vntPass.Length = 2 Then
                    MsgBox("错误代码：" & vntPass & vbCrLf & _
                    "错误信息：" & getHaijiyeErrMsg(vntPass), MsgBoxStyle.OkOnly, "信息提示")
                    Return False
                End If

                ' A valid answer is 11 bytes (22 characters) starting with 00. The last 8 bytes,
                ' as 16 hex characters, are the password.
                If vntPass.Substring(0, 2) = "00" And vntPass.Length = 22 Then '保证数据返回的正确性
                    password = vntPass.Substring(vntPass.Length - 16, 16)
                    Return True
                Else
                    MsgBox("联机计算返回值出错。", MsgBoxStyle.OkOnly, "信息提示")
                    Return False
                End If
            Else
                MsgBox("接收的数据校验码错误！", , "信息提示")
                Return False
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "86004")
            Return False
        Finally
            ' The handle is closed only when it is positive. If an exception happens before
            ' CreateFile, hCom is still zero and nothing is closed.
            If hCom.ToInt32 > 0 Then CloseHandle(hCom)
        End Try

    End Function

    ''' <summary>
    ''' Maps the lowercase two-character hex code from haijiyeCalc to a message. The Collection is
    ''' keyed by that code; a code not in the table returns a generic unknown-error message.
    ''' </summary>
    Private Function getHaijiyeErrMsg(ByVal errCode As String) As String

        Dim errCollection As New Collection

        With errCollection

            .Add("芯片校验码错误", "01")
            .Add("芯片请求类型错误", "02")
            .Add("芯片请求数据错误", "03")
            .Add("芯片银行主密钥错误", "04")
            .Add("芯片增发签名错误", "05")
            .Add("芯片其他错误(芯片可能已损坏)", "06")
            .Add("数据包接收不完整", "10")
            .Add("数据包校验和错误", "11")
            .Add("支付密码器内存读错误", "12")
            .Add("支付密码器内存写错误", "13")
            .Add("支付密码器内存擦除错误", "14")
            .Add("读支付密码器序列号错", "20")
            .Add("读芯片序列号错", "21")
            .Add("支付密码器帐号已满", "22")
            .Add("支付密码器帐号已存在", "23")
            .Add("支付密码器未生成密钥对", "24")

            .Add("帐号不一致", "25")
            .Add("账号不存在", "26")
            .Add("随机解锁密码不匹配", "27")
            .Add("金额超出范围[0x29]", "29")
            .Add("非出纳权限[0xa3]", "a3")
            .Add("签发票据类型无效[0xa4]", "a4")
            .Add("签发金额为零[0xa5]", "a5")
            .Add("增加帐号必须在银行联机管理状态下进行[0xa6]", "a6")
            .Add("操作员口令错[0x75]", "75")
            .Add("算法芯片故障[0x76]", "76")
            .Add("操作员口令被锁定[0x79]", "79")
            .Add("会计口令未核对[0x7a]", "7a")
            .Add("签发日期不正确[0x7b]", "7b")
            .Add("此操作员的签发次数已到[0x7c]", "7c")
            .Add("超出最大金额[0x7d]", "7d")
            .Add("操作员错误[0x7e]", "7e")
            .Add("密码器未发行[0x7f]", "7f")
            .Add("密码器未发行[0xb0]", "b0")
            .Add("支付密码器已经发行[0xb1]", "b1")
            .Add("包长度不正确[0xfe]", "fe")
            .Add("不识别的命令码[0xff]", "ff")
        End With

        Dim errStr As Object = Nothing
        ' Contains is checked first because Item with a missing key throws.
        If errCollection.Contains(errCode) Then
            errStr = errCollection.Item(errCode)
        End If
        If errStr Is Nothing Then
            Return "未知错误！"
        Else
            Return errStr
        End If

    End Function

    '计算调用信息顺序码
    Private Shared Function getCalcSEQ() As Byte
        ' Static and Shared, so one counter runs across every call and every form instance.
        ' Example: it returns 1 on the first call, then goes 255, 0, 1 as it wraps.
        Static byteSQL As Byte = 0
        byteSQL = (byteSQL + 1) Mod 256
        Return byteSQL
    End Function

#End Region

End Class
