' Builds a settings panel of twelve image buttons arranged in four rows of three, and sends each
' button's ConfigSelect event to the matching dialog. Load takes each icon from the embedded
' "EvnoVan.images" resources, positions the buttons, and then adds them to Controls. Most handlers
' pass an eSType value to CallFrm, which creates and shows a modal form. Template export, template
' enabling and software update take their own paths. Export picks templates and then a folder,
' finds each file through S_NoteLink, compacts it and copies it out.
Imports System.Resources
Imports CommonClass
Imports LibConn
Public Class SystemConfig

#Region ""
    ''' <summary>
    ''' Each button is built with its caption and declared WithEvents so the Handles clauses below
    ''' can subscribe to its ConfigSelect event.
    ''' </summary>
    Private WithEvents BillType As New SetSystemConfig("票据类型管理")
    Private WithEvents Bills As New SetSystemConfig("票据模板管理")
    Private WithEvents BillIcon As New SetSystemConfig("票据图标管理")
    Private WithEvents StartUp As New SetSystemConfig("启动状态设置")
    Private WithEvents UpdatePwd As New SetSystemConfig("修改密码")
    Private WithEvents User As New SetSystemConfig("用户管理")
    Private WithEvents DataBack As New SetSystemConfig("模板备份")
    Private WithEvents NoteState As New SetSystemConfig("模板启用")
    Private WithEvents NoteOut As New SetSystemConfig("模板引出")
    Private WithEvents SetPayPassword As New SetSystemConfig("密码器设置")
    Private WithEvents DownNewNote As New SetSystemConfig("模板下载")
    Private WithEvents AutoUpdate As New SetSystemConfig("软件更新")
#End Region
    ''' <summary>
    ''' Keys for CallFrm; the export and update buttons have no member because their handlers do not
    ''' go through CallFrm.
    ''' </summary>
    Private Enum eSType
        BillType
        Bills
        BillIcon
        StartUp
        UPwd
        User
        NBack
        NoteState
        PayPwd
        DNewNote
    End Enum
    ''' <summary>
    ''' Both fields are overwritten for every template inside Out_Bill, so afterwards they hold only
    ''' the last template's link table and path.
    ''' </summary>
    Private _lk As DataTable
    Private _mPath As String
    Private Sub SystemConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            Dim cSpace As Integer
            ' Images are looked up by resource name; a missing name gives Nothing and that button
            ' simply shows no image.
            Dim rManager As ResourceManager = New ResourceManager("EvnoVan.images", Me.GetType.Assembly)
            Me.BillType.Image = CType(rManager.GetObject("NoteType"), System.Drawing.Image)
            Me.Bills.Image = CType(rManager.GetObject("Notes"), System.Drawing.Image)
            Me.BillIcon.Image = CType(rManager.GetObject("NoteIcon"), System.Drawing.Image)
            Me.StartUp.Image = CType(rManager.GetObject("StartUp"), System.Drawing.Image)
            Me.UpdatePwd.Image = CType(rManager.GetObject("ModPaw"), System.Drawing.Image)
            Me.User.Image = CType(rManager.GetObject("User"), System.Drawing.Image)
            Me.DataBack.Image = CType(rManager.GetObject("DateBack"), System.Drawing.Image)
            Me.NoteState.Image = CType(rManager.GetObject("DateRest"), System.Drawing.Image)
            Me.NoteOut.Image = CType(rManager.GetObject("OutNote"), System.Drawing.Image)
            Me.SetPayPassword.Image = CType(rManager.GetObject("PayPawSet"), System.Drawing.Image)
            Me.DownNewNote.Image = CType(rManager.GetObject("NoteDownload"), System.Drawing.Image)
            Me.AutoUpdate.Image = CType(rManager.GetObject("SoftUpdate"), System.Drawing.Image)
            rManager.ReleaseAllResources()

            ' Every button is placed using User's size, so all are treated as the same size; e.g.
            ' form width 700 and button width 200 give cSpace (700-600)\4-5 = 20 and columns at x
            ' 20, 240 and 460.
            cSpace = (Me.Width - (Me.User.Width * 3)) \ 4 - 5
            ' First row top; e.g. form height 600 and button height 150 give (600-300)\3-30 = 70.
            Dim MyX As Integer = (Me.Height - (Me.User.Height * 2)) \ 3 - 30
            Me.BillType.Location = New Point(cSpace, MyX)
            Me.Bills.Location = New Point(Me.User.Width + cSpace * 2, MyX)
            Me.BillIcon.Location = New Point(Me.User.Width * 2 + cSpace * 3, MyX)
            ' Second row top; with the example numbers, 70*2+150-55 = 235.
            MyX = MyX * 2 + Me.User.Height - 55
            Me.StartUp.Location = New Point(cSpace, MyX)
            Me.UpdatePwd.Location = New Point(Me.User.Width + cSpace * 2, MyX)
            Me.User.Location = New Point(Me.User.Width * 2 + cSpace * 3, MyX)

            ' Third row top; with the example numbers, CInt(235*1.5+150-75) = CInt(427.5) = 428,
            ' since CInt rounds halves to even.
            MyX = CInt(MyX * 1.5 + Me.User.Height - 75)
            Me.DataBack.Location = New Point(cSpace, MyX)
            Me.NoteState.Location = New Point(Me.User.Width + cSpace * 2, MyX)
            Me.NoteOut.Location = New Point(Me.User.Width * 2 + cSpace * 3, MyX)
            ' Fourth row top sits one button height plus 40 below the third; 428+150+40 = 618 in
            ' the example.
            MyX = MyX + Me.User.Height + 40
            Me.SetPayPassword.Location = New Point(cSpace, MyX)
            Me.DownNewNote.Location = New Point(Me.User.Width + cSpace * 2, MyX)
            Me.AutoUpdate.Location = New Point(Me.User.Width * 2 + cSpace * 3, MyX)

            ' Buttons are added only after their positions are set, so they appear already laid
            ' out.
            With Me.Controls
                .Add(Me.User)
                .Add(Me.BillType)
                .Add(Me.Bills)
                .Add(Me.DataBack)
                .Add(Me.StartUp)
                .Add(Me.BillIcon)
                .Add(Me.UpdatePwd)
                .Add(Me.NoteState)
                .Add(Me.NoteOut)
                .Add(Me.SetPayPassword)
                .Add(Me.DownNewNote)
                .Add(Me.AutoUpdate)
            End With

        Catch ex As Exception
            ' Any failure during Load, such as a resource that is not an Image, is logged and
            ' reported with code 70001; buttons added before the failure stay on the panel.
            Call WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "70001", "", "")
        End Try
    End Sub

    Private Sub User_ConfigSelect() Handles User.ConfigSelect
        CallFrm(eSType.User)
    End Sub

    Private Sub UpdatePwd_ConfigSelect() Handles UpdatePwd.ConfigSelect
        CallFrm(eSType.UPwd)
    End Sub
    Private Sub StartUp_ConfigSelect() Handles StartUp.ConfigSelect
        CallFrm(eSType.StartUp)
    End Sub

    Private Sub BillType_ConfigSelect() Handles BillType.ConfigSelect
        CallFrm(eSType.BillType)
    End Sub
    Private Sub Bills_ConfigSelect() Handles Bills.ConfigSelect
        CallFrm(eSType.Bills)
    End Sub
    Private Sub BillIcon_ConfigSelect() Handles BillIcon.ConfigSelect
        CallFrm(eSType.BillIcon)
    End Sub

    Private Sub DataBackUp_ConfigSelect() Handles DataBack.ConfigSelect
        CallFrm(eSType.NBack)
    End Sub

    ''' <summary>
    ''' NoteState has two handlers, this one and NoteState_ConfigSelect, and both run on one
    ''' selection; CallFrm has no NoteState branch, so only the other handler opens a dialog.
    ''' </summary>
    Private Sub DataRestore_ConfigSelect() Handles NoteState.ConfigSelect
        CallFrm(eSType.NoteState)
    End Sub

    Private Sub SetPayPassword_ConfigSelect() Handles SetPayPassword.ConfigSelect
        CallFrm(eSType.PayPwd)
    End Sub

    Private Sub DownNewNote_ConfigSelect() Handles DownNewNote.ConfigSelect
        CallFrm(eSType.DNewNote)
    End Sub

    ''' <summary>
    ''' Software update starts through CallOnLineApp rather than a settings form.
    ''' </summary>
    Private Sub AutoUpdate_ConfigSelect() Handles AutoUpdate.ConfigSelect
        CallOnLineApp(AppTypes.AUpdate)
    End Sub

    Private Sub NoteOut_ConfigSelect() Handles NoteOut.ConfigSelect
        Try
            Dim mList As ArrayList
            ' The picker is put into export mode with checkable tree nodes; IIf evaluates both
            ' arguments, so NoteList is read even on cancel, but mList stays Nothing unless OK was
            ' pressed.
            Dim frm As frmSelectBill = New frmSelectBill(True, "请选择要引出的模板文件：", False, "")
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.tree.CheckBoxes = True
            frm.IsFOutBills = True
            mList = CType(IIf(frm.ShowDialog = DialogResult.OK, frm.NoteList, Nothing), ArrayList)
            frm.Dispose()
            frm = Nothing
            GC.Collect()
            ' A Nothing list, meaning the picker was cancelled, skips the export entirely.
            If mList IsNot Nothing Then Call Out_Bill(mList)
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "70002", "", "")
        End Try
    End Sub

    Private Sub NoteState_ConfigSelect() Handles NoteState.ConfigSelect
        Try
            ' Opens the same picker in enable mode; no result is read back here after ShowDialog.
            Dim frm As frmSelectBill = New frmSelectBill(True, "请勾选要启用的模板：", False, "")
            frm.StartPosition = FormStartPosition.CenterScreen
            frm.tree.CheckBoxes = True
            frm.IsFNoteState = True
            frm.ShowDialog()
            frm.Dispose()
            frm = Nothing
            GC.Collect()
        Catch ex As Exception
            Call WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "70005", "", "")
        End Try
    End Sub
    Private Sub Out_Bill(ByVal _fileInfo As ArrayList)
        Try
            Dim frm As FolderBrowserDialog = New FolderBrowserDialog
            Dim oldFile As String = ""
            Dim newFile As String = ""
            frm.ShowNewFolderButton = False
            frm.Description = "选择模板文件的存储位置："
            ' Cancelling the folder dialog ends the export before any file is touched.
            If frm.ShowDialog <> DialogResult.OK Then Exit Sub
            oldFile = ""
            newFile = ""
            Me.Cursor = Cursors.WaitCursor
            For i As Integer = 0 To _fileInfo.Count - 1
                Dim NameList() As String
                Dim mdName As String
                Dim _r As DataRow
                ' Each entry is a comma-separated string: the first part, minus its first four
                ' characters, becomes the output file name, and the second part is the FGuid used
                ' to find the link row.
                mdName = CType(_fileInfo(i), String)
                NameList = mdName.Split(","c)
                ' 引出对话框列出全部模板(含停用的)，所以在全部链接里找，不只在启用的里找。
                _lk = CommonClass.ModCommon.SelectRecord("select * from S_NoteLink", CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
                ' Select(...)(0) throws when no row has that FGuid; the outer Catch then reports
                ' error 70003 and the remaining templates are not exported.
                _r = _lk.Select("FGuid=" & Chr(39) & NameList(1) & Chr(39))(0)
                ' IIf(True, ...) always takes the Replace result, turning the stored "MainPath\"
                ' prefix into the folder held in Fun._dbPath.
                _mPath = CType(IIf(True, Replace(CType(_r("FFileName"), String), "MainPath\", Fun._dbPath), ""), String)
                mdName = NameList(0).Remove(0, 4)
                oldFile = frm.SelectedPath & "\" & mdName & ".EvnoVan"
                ' On a name clash, Yes deletes the existing file so the copy takes its place; No
                ' keeps it and writes the template under the name followed by a yyyyMMddHHmmss
                ' timestamp instead.
                If IO.File.Exists(oldFile) = True Then
                    If MessageBox.Show("已经存在相同名称" & Chr(34) & mdName & Chr(34) & "的文件，是否替换？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = DialogResult.Yes Then
                        newFile = oldFile
                        IO.File.Delete(newFile)
                    Else
                        newFile = frm.SelectedPath & "\" & mdName & Now.ToString("yyyyMMddHHmmss") & ".EvnoVan"
                    End If
                Else
                    newFile = oldFile
                End If
                ' Compacting the template before copying is best effort: a failure is only logged
                ' and the copy still goes ahead.
                Try
                    Dim ocess As New Access
                    ocess.CompactDatabase(_mPath)
                Catch ex As Exception
                    WriteErrorLogs(ex.ToString)
                End Try
                ' When the source path already equals the target, the copy is skipped so a file is
                ' not copied onto itself.
                If _mPath = newFile Then
                Else
                    IO.File.Copy(_mPath, newFile, True)
                End If
            Next
            ' The wait cursor is reset here and also in the Catch, so an error does not leave it
            ' set.
            Me.Cursor = Cursors.Default
            GC.Collect()
            MessageBox.Show("模板引出成功！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            ModCommon.MsgShow(ex, "70003", "引出模板出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Builds the modal form for the chosen option, shows it, and then disposes it.
    ''' </summary>
    Private Sub CallFrm(ByVal _type As eSType)
        Try
            Dim frm As Form
            frm = Nothing
            Select Case _type
                ' Three options open the same frmBills and differ only in which toggle button
                ' starts checked.
                Case eSType.BillType
                    frm = New frmBills
                    CType(frm, frmBills).btnTypes.Checked = True
                Case eSType.Bills
                    frm = New frmBills
                    CType(frm, frmBills).btnBills.Checked = True
                Case eSType.BillIcon
                    frm = New frmBills
                    CType(frm, frmBills).btnIcon.Checked = True
                Case eSType.StartUp
                    frm = New frmStartUp
                Case eSType.UPwd
                    frm = New FrmUpdatePwd
                Case eSType.User
                    ' Fun.Managers decides between FrmUserManager and FrmShowUserLimit.
                    If Fun.Managers = True Then
                        frm = New FrmUserManager
                    Else
                        frm = New FrmShowUserLimit
                    End If
                Case eSType.NBack
                    frm = New FrmTempBackRest
                    CType(frm, FrmTempBackRest).mType = CopyClass.eType.eBackup
                Case eSType.PayPwd
                    frm = New frmPayPassword
                Case eSType.DNewNote
                    ' Without an internet connection the sub returns before any form is created.
                    If Fun.ConnectIneternet(True) = False Then Exit Sub
                    frm = New UpdateNewNote
            End Select
            ' A _type with no branch above, such as NoteState, leaves frm as Nothing and nothing
            ' is shown.
            If frm IsNot Nothing Then
                frm.ShowDialog()
                frm.Dispose()
                frm = Nothing
                GC.Collect()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "70004", "", "")
        End Try
    End Sub
End Class
