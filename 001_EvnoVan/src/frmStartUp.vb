Imports CommonClass
Public Class frmStartUp
    Inherits System.Windows.Forms.Form
    Private strFunctions As String() '存放所选择的主功能简称
    ''' <summary>
    ''' Display names for cbxFunction, kept in the same order as strFunctions so that one index
    ''' picks both the name shown and the code saved.
    ''' </summary>
    Private strNames As String()

    Public Sub New()
        MyBase.New()

        '该调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        '在 InitializeComponent() 调用之后添加任何初始化
        Me.Icon = CommonClass.ModCommon.GetIcon()
    End Sub

#Region " 窗体加载 "
    ''' <summary>
    ''' Fills the function list, then reads each start-up key from the "ini" section into the
    ''' controls. An empty value selects the default option; a filled one is split on ';' into a
    ''' code part and a display part.
    ''' </summary>
    Private Sub frmStartUp_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim tmpstr As String
        Dim I As Integer
        Try
            ' The three codes must stay in the same order as the three names on the next line,
            ' because btnOk_Click maps the combo's SelectedIndex back into this array.
            Me.strFunctions = Split("NotePrint:NoteManager:BaseData", ":")
            Me.strNames = Split("票据打印:票据管理:基础资料", ":")
            For I = 0 To Me.strNames.Length - 1
                Me.cbxFunction.Items.Add(Me.strNames(I))
            Next
            ' btnOk_Click sets the same Section before writing, so both methods work on one group
            ' of keys.
            CommonClass.ModCommon.Section = "ini"
            '得到启动功能项
            tmpstr = CommonClass.ModCommon.ReadIni("StartFunction")
            Dim tmpStartFunction() As String
            If tmpstr = "" Then
                Me.btnDefaultFunction.Checked = True
            Else
                ' Checking btnFunction runs btnFunction_CheckedChanged, which enables the combo
                ' and selects index 0 before the saved name is applied. For example,
                ' "NoteManager;票据管理" makes the combo show 票据管理. A value without ';' throws on
                ' index 1 and is reported as 80001.
                Me.btnFunction.Checked = True
                tmpStartFunction = tmpstr.Split(";"c)
                Me.cbxFunction.Text = tmpStartFunction(1)
            End If

            tmpstr = CommonClass.ModCommon.ReadIni("StartType")
            Dim tmpStartType() As String

            If tmpstr = "" Then
                Me.btnDefaultType.Checked = True
            Else
                ' Checking first matters: btnType_CheckedChanged clears labType.Text only when it
                ' is unchecked, so the label is filled after the handler has run.
                Me.btnType.Checked = True
                tmpStartType = tmpstr.Split(";"c)
                ' Tag holds the GUID returned by frmSelectBill and Text its name. btnOk_Click
                ' writes them back as "Tag;Text".
                Me.labType.Tag = tmpStartType(0)
                Me.labType.Text = tmpStartType(1)
            End If

            tmpstr = CommonClass.ModCommon.ReadIni("StartDoc")
            Dim tmpStartDoc() As String

            If tmpstr = "" Then
                Me.ckbDoc.Checked = False
            Else
                ' The checkbox is set before the label for the same reason as btnType:
                ' ckbDoc_CheckedChanged would otherwise leave the label cleared.
                Me.ckbDoc.Checked = True
                tmpStartDoc = tmpstr.Split(";"c)
                Me.labDoc.Tag = tmpStartDoc(0)
                Me.labDoc.Text = tmpStartDoc(1)
            End If

            tmpstr = CommonClass.ModCommon.ReadIni("AutoUpdate")
            ' Only the exact string "False" turns the option off, so an empty or missing value
            ' leaves auto update on.
            If tmpstr = "False" Then
                Me.rbnNoAutoUpdate.Checked = True
            Else
                Me.rbnAutoUpdate.Checked = True
            End If
            tmpstr = CommonClass.ModCommon.ReadIni("DBBackup")
            If tmpstr = "False" Then
                Me.rbnNoTips.Checked = True
            Else
                Me.rbnTips.Checked = True
            End If
            tmpstr = CommonClass.ModCommon.ReadIni("DBBackupPath")
            ' The DBBackupPath value is edited in txtAutoUpdatePath.
            Me.txtAutoUpdatePath.Text = tmpstr
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "80001")
        End Try
    End Sub
#End Region
#Region " 默认和确定按钮事件 "
    ''' <summary>
    ''' Resets the controls only. Nothing is stored until btnOk_Click runs, and the backup path
    ''' falls back to MainPath.
    ''' </summary>
    Private Sub btnDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDefault.Click
        Me.btnDefaultFunction.Checked = True
        Me.btnDefaultType.Checked = True
        Me.rbnAutoUpdate.Checked = True
        Me.rbnTips.Checked = True
        Me.ckbDoc.Checked = False
        Me.txtAutoUpdatePath.Text = CommonClass.ModCommon.MainPath
    End Sub

    ''' <summary>
    ''' Writes every key in order and closes the form. If a check fails, the form stays open, but
    ''' keys written before that check, such as StartFunction, are already saved.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        Try
            CommonClass.ModCommon.Section = "ini"
            If Me.btnDefaultFunction.Checked Then
                CommonClass.ModCommon.WriteIni("StartFunction", "")
            Else
                ' SelectedIndex is valid here because checking btnFunction sets it to 0. For
                ' example, index 2 stores "BaseData;基础资料".
                CommonClass.ModCommon.WriteIni("StartFunction", strFunctions(cbxFunction.SelectedIndex) & ";" & cbxFunction.SelectedItem)
            End If

            If Me.btnDefaultType.Checked Then
                CommonClass.ModCommon.WriteIni("StartType", "")
            Else
                ' A chosen type is required whenever the specific-type option is selected.
                If Trim(Me.labType.Text) = "" Then
                    MessageBox.Show("请指定一个展开类型！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                CommonClass.ModCommon.WriteIni("StartType", labType.Tag & ";" & labType.Text)
            End If
            If ckbDoc.Checked Then
                If Trim(Me.labDoc.Text) = "" Then
                    MessageBox.Show("启动文档不能为空！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                CommonClass.ModCommon.WriteIni("StartDoc", labDoc.Tag & ";" & labDoc.Text)
            Else
                CommonClass.ModCommon.WriteIni("StartDoc", "")
            End If
            If Me.rbnAutoUpdate.Checked Then
                CommonClass.ModCommon.WriteIni("AutoUpdate", "True")
            Else
                CommonClass.ModCommon.WriteIni("AutoUpdate", "False")
            End If
            If Me.rbnTips.Checked Then
                CommonClass.ModCommon.WriteIni("DBBackup", "True")
            Else
                CommonClass.ModCommon.WriteIni("DBBackup", "False")
            End If
            ' The path is saved trimmed, with no check that the folder exists.
            CommonClass.ModCommon.WriteIni("DBBackupPath", Me.txtAutoUpdatePath.Text.Trim)
            Me.Close()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "80002")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
#End Region
#Region " 选择展开类型及启动文档 "
    Private Sub btnSelectType_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectType.Click
        Try
            ' An empty ResultGuid means nothing was picked, so the earlier choice is kept.
            Dim frmS As New frmSelectBill(False, "", False, "")
            frmS.ShowDialog()
            If frmS.ResultGuid <> "" Then
                Me.labType.Tag = frmS.ResultGuid
                Me.labType.Text = frmS.ResultName
            End If
            ' ShowDialog does not dispose the form when it closes, so it is disposed here.
            frmS.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "80003")
        End Try
    End Sub

    Private Sub btnSelectDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelectDoc.Click
        Try
            ' Unlike btnSelectType_Click, this sets Text before Tag, but the label gets the same
            ' GUID and name pair.
            Dim frmS As New frmSelectBill(True, "选择随系统同时启动的票据文件：", False, "")
            frmS.ShowDialog()
            If frmS.ResultGuid <> "" Then
                Me.labDoc.Text = frmS.ResultName
                Me.labDoc.Tag = frmS.ResultGuid
            End If
            frmS.Dispose()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, "80004")
        End Try
    End Sub
#End Region
#Region " 开始时功能项事件"
    ''' <summary>
    ''' Turning this off sets SelectedIndex to -1 to clear the selection. The saved value then comes
    ''' only from btnDefaultFunction in btnOk_Click.
    ''' </summary>
    Private Sub btnFunction_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFunction.CheckedChanged
        Me.cbxFunction.Enabled = Me.btnFunction.Checked
        If Me.cbxFunction.Enabled Then
            Me.cbxFunction.SelectedIndex = 0
        Else
            Me.cbxFunction.SelectedIndex = -1
        End If
    End Sub
    Private Sub btnType_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnType.CheckedChanged
        If Me.btnType.Checked Then
            Me.labType.BackColor = SystemColors.Window
        Else
            Me.labType.BackColor = SystemColors.Control
            Me.labType.Text = ""
        End If
        Me.btnSelectType.Enabled = Me.btnType.Checked
    End Sub

    Private Sub ckbDoc_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbDoc.CheckedChanged
        If Me.ckbDoc.Checked Then
            Me.labDoc.BackColor = SystemColors.Window
        Else
            Me.labDoc.BackColor = SystemColors.Control
            ' Clearing the label also means that checking the box again requires a new selection
            ' before btnOk_Click will accept it.
            Me.labDoc.Text = ""
        End If
        Me.btnSelectDoc.Enabled = Me.ckbDoc.Checked
    End Sub
#End Region

    Private Sub btnChooseUpdatePath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChooseUpdatePath.Click
        Dim FolderDialog As New System.Windows.Forms.FolderBrowserDialog
        ' If the dialog is cancelled, the existing path is left as it was.
        If FolderDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            Me.txtAutoUpdatePath.Text = FolderDialog.SelectedPath
        End If
    End Sub

End Class
