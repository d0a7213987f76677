' Computes a payment password for the voucher being edited, and opens print preview.
' PayPasswordValue reads the dpt table to learn which template control GID holds the account, bill
' type, date, amount and number. It pulls those values from the matching controls in drawDesigner,
' checks them when a password device is selected, and passes them to frmPayPassword for the
' selected device. Printing and preview use two separate print documents, and both render through
' CreatePrintPage.
Imports System.Text.RegularExpressions
Imports System.io
Imports CommonClass
Imports EvnoVan.NControls.Control
Imports EvnoVan.NControls.KSS
Imports EvnoVan.NControls.Designer
Imports System.Drawing.Printing
Imports System.Drawing.Text

Partial Public Class FrmEdit
    Inherits System.Windows.Forms.Form

    '支付密码器
#Region "支付密码器"

    ''' <summary>
    ''' Returns "-1" when the caller should stop. That happens when there is no mapping, a value
    ''' fails a check, or the device calculation fails. Returns "" after an unexpected exception.
    ''' Otherwise returns the trimmed password, which stays empty unless account, number, amount and
    ''' bill type were all found.
    ''' </summary>
    Private Function PayPasswordValue() As String
        Try
            Dim AcctCode As String = ""
            Dim dateCode As String = ""
            Dim CuyCode As String = ""
            Dim BillNoCode As String = ""
            Dim billTypeCode As String = ""
            Dim PayPasswordCode As String = ""
            Dim AcctValue As String = ""
            Dim BillNoVaue As String = ""
            Dim CuyVaue As String = ""
            Dim payPassValue As String = ""
            Dim datevalue As Date
            If dpt Is Nothing Then
                MessageBox.Show("当前模板没有设置支付密码的编码要素，请在模板设计中设置。 ", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return "-1"
            Else
                ' Column 0 of each dpt row names the element and column 1 holds the control GID. A
                ' later row for the same element overwrites an earlier one.
                For i As Integer = 0 To dpt.Rows.Count - 1
                    Select Case Fun.Nes(dpt.Rows(i)(0))
                        Case "Acct"
                            AcctCode = Fun.Nes(dpt.Rows(i)(1))
                        Case "BillType"
                            billTypeCode = Fun.Nes(dpt.Rows(i)(1))
                        Case "Date"
                            dateCode = Fun.Nes(dpt.Rows(i)(1))
                        Case "Money"
                            CuyCode = Fun.Nes(dpt.Rows(i)(1))
                        Case "Number"
                            BillNoCode = Fun.Nes(dpt.Rows(i)(1))
                        Case "PayPassword"
                            PayPasswordCode = Fun.Nes(dpt.Rows(i)(1))
                    End Select
                Next
            End If

            ' A control counts only when its GID equals a mapped code. The account or number can
            ' come from a drop-down or an edit control, and the amount from a currency or split
            ' control. When several items match, the last one wins.
            For i As Integer = 0 To drawDesigner.Items.Count - 1
                Dim con As Control = drawDesigner.Items(i).selectControls
                Select Case drawDesigner.Items(i).Name
                    Case "Date"
                        Dim c As Dates = CType(con, Dates)
                        If c.GID = dateCode Then
                            Dim mystr As String = c.year & "-" & c.month & "-" & c.day
                            ' A date control left at all zero parts falls back to today's year,
                            ' month and day.
                            If mystr = "0-0-0" Then
                                mystr = Date.Now.Year & "-" & Date.Now.Month & "-" & Date.Now.Day
                            End If
                            datevalue = Date.Parse(mystr)
                        End If
                    Case "DropDown"
                        Dim c As myDropDown = CType(con, myDropDown)
                        If c.GID = AcctCode Then
                            AcctValue = c.lblHideShow.Text
                        ElseIf c.GID = BillNoCode Then
                            BillNoVaue = c.lblHideShow.Text
                        End If
                    Case "Edit"
                        Dim c As mEdits = CType(con, mEdits)
                        If c.GID = AcctCode Then
                            AcctValue = c.lblmyHideLabel.Text
                        ElseIf c.GID = BillNoCode Then
                            BillNoVaue = c.lblmyHideLabel.Text
                        End If
                    Case "Currency"
                        Dim c As AcctCuy = CType(con, AcctCuy)
                        If c.GID = CuyCode Then
                            CuyVaue = c.gIntVal
                        End If
                    Case "Split"
                        Dim c As AcctSplit = CType(con, AcctSplit)
                        If c.GID = CuyCode Then
                            CuyVaue = c.gIntVal
                        End If
                End Select

            Next
            ' Stores the selected device name in cobMachineName, and the steps below branch on it.
            cobMachineName = getMachineName()
            ' The date is not required here. If no date control matched, datevalue keeps its
            ' default value.
            If AcctValue <> "" And BillNoVaue <> "" And CuyVaue <> "" And billTypeCode <> "" Then
                Dim frm As New frmPayPassword
                ' Checks run only when a device is in use. With the no-device option the values
                ' pass unchecked, Case Else accepts them, and frm.PayPassword is returned.
                If cobMachineName <> "不使用密码器" Then
                    Try
                        ' Line breaks become spaces and then all spaces are removed, so "6222
                        ' 0001" plus a line break becomes "62220001". An exception here is only
                        ' logged, and processing continues.
                        AcctValue = Regex.Replace(AcctValue, "[\r\n]", " ")
                        '去除空格回车符
                        AcctValue = Replace(AcctValue.Trim(), " ", "")
                        Dim theRegex As New Regex("^[0-9]*$")
                        If Not theRegex.IsMatch(AcctValue) Then
                            MessageBox.Show("签发人账号填写错误，请输入数字。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return "-1"
                        End If
                    Catch ex As Exception
                        CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                    End Try
                    Try
                        ' The number gets the same clean-up and digits-only check as the account.
                        BillNoVaue = Regex.Replace(BillNoVaue, "[\r\n]", " ")
                        '去除空格回车符
                        BillNoVaue = Replace(BillNoVaue.Trim(), " ", "")
                        Dim theRegex As New Regex("^[0-9]*$")
                        If Not theRegex.IsMatch(BillNoVaue) Then
                            MessageBox.Show("凭证号码填写错误，请输入数字。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            Return "-1"
                        End If
                    Catch ex As Exception
                        CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                    End Try
                    Try
                        ' Only tests that the amount converts to a decimal. Text such as "12a"
                        ' throws, and the method returns "-1".
                        CuyVaue = Convert.ToDecimal(CuyVaue)
                    Catch ex As Exception
                        CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
                        MessageBox.Show("金额填写错误，请输入数字。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        Return "-1"
                    End Try
                End If
                frm.Acct = AcctValue
                frm.TheDate = datevalue
                ' The stored bill type is shifted up by one, so "0" becomes 1. A non-numeric code
                ' throws, and the outer handler returns "".
                frm.BillType = CInt(billTypeCode) + 1
                frm.Number = BillNoVaue
                frm.Money = CuyVaue
                Dim Is_Sure As Boolean = False
                ' Each device method receives frm.PayPassword and returns whether it succeeded. On
                ' success the password is read back from frm.PayPassword.
                Select Case cobMachineName
                    Case "兆日支付密码器"
                        Is_Sure = frm.SinoCalcFunc(frm.PayPassword)
                    Case "海基业支付密码器"
                        Is_Sure = frm.haijiyeCalc(frm.PayPassword)
                    Case "信都支付密码器"
                        Is_Sure = frm.XinDuCalcFunc(frm.PayPassword)
                    Case Else
                        Is_Sure = True
                End Select
                If Is_Sure Then
                    payPassValue = frm.PayPassword
                Else
                    Return "-1"
                End If
            End If
            Return payPassValue.Trim()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            ' Reports the failure under code 45012.
            MsgShow(ex, "45012", "", "")
            Return ""
        End Try
    End Function
#End Region

    ''' <summary>
    ''' Preview opens only if both the printer check and the amount-limit check pass, and otherwise
    ''' it exits silently. Focus moves to btnHide first. The modal preview is disposed and released
    ''' once it closes, and the cursor is reset on both the normal and the error path.
    ''' </summary>
    Private Sub tsPreview_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            If Fun.CheckPrinter() = False Then Exit Sub
            If CheckCuyLimit() = False Then Exit Sub '判断金额是否超过最大限额
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            btnHide.Select()
            frmView = New FrmPreView(InfoID, Fun.NoteID, Me, Nothing)
            With frmView
                .PrintDoc = Me.mPrintDoc
                .PreViewDoc = Me.mPreViewDoc
                .ShowDialog(Me)
                .Dispose()
            End With
            frmView = Nothing
            Me.Cursor = System.Windows.Forms.Cursors.Default
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Me.Cursor = System.Windows.Forms.Cursors.Default
            MsgShow(ex, "45003", "打印预览出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Real printing renders with the flag False.
    ''' </summary>
    Private Sub Printdocument_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles mPrintDoc.PrintPage
        CreatePrintPage(ev, False)
    End Sub

    ''' <summary>
    ''' Preview renders through the same routine with the flag True, so the flag is the only
    ''' difference between the two outputs.
    ''' </summary>
    Private Sub PreViewDoc_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs) Handles mPreViewDoc.PrintPage
        CreatePrintPage(ev, True)
    End Sub
End Class
