' Hosts a designer workspace (DocumentSpace1) for one template file and gives it a named main menu
' and keyboard shortcuts. Menu items are created in a keyed MenuItemArray, then nested by key.
' Clicks come back through one handler that either calls the matching DocumentSpace1 toolbar
' handler or raises MainMenuClick for the host. Load opens a Template connection for FFilePath
' before the workspace loads its controls. Close and new-design events from DocumentSpace1 drive
' saving, title changes, disposal and the optional return to printing.
Imports CommonClass.ModCommon
Imports System.Windows.Forms
Imports Microsoft.VisualBasic

Public Class FrmDesign
    ''' <summary>
    ''' Raised with the menu key name for items this form does not act on itself, such as "About" or
    ''' "HelpDoc", so the host decides what they do.
    ''' </summary>
    Public Event MainMenuClick(ByVal MenuName As String)
    ''' <summary>
    ''' When equal to 1, closing the designer calls Fun._Main.NotePrint with FFilePath and FName.
    ''' </summary>
    Public BackEditUI As Integer
    ''' <summary>
    ''' Read by Load to open the template connection, and replaced by NewDesign when the workspace
    ''' creates a new file.
    ''' </summary>
    Public FFilePath As String
    Public FName As String

    ''' <summary>
    ''' Declared WithEvents so a click on any item in the array reaches MenuItemA_D_Click; the keys
    ''' passed to Add are the names matched there.
    ''' </summary>
    Private WithEvents MenuItemA_D As CommonClass.MenuItemArray

    Private Sub LoadMenuItems()
        Try

            ' Clearing first keeps a repeat call from adding a second set of top-level menus.
            MainMenu1.MenuItems.Clear()
            '1.File Menu(文件菜单)
            MenuItemA_D = New CommonClass.MenuItemArray
            With MenuItemA_D
                .Add("File", "文件(&F)")
                .Add("New", "新建(&N)")
                CType(.Item("New"), MenuItem).Shortcut = Shortcut.CtrlN
                .Add("Open", "打开(&O)")
                CType(.Item("Open"), MenuItem).Shortcut = Shortcut.CtrlO
                .Add("Save", "保存(&S)")
                CType(.Item("Save"), MenuItem).Shortcut = Shortcut.CtrlS
                .Add("SaveAs", "另存为(&A)")
                CType(.Item("SaveAs"), MenuItem).Shortcut = Shortcut.CtrlShiftS
                .Add("Exit", "退出(&X)")
                CType(.Item("Exit"), MenuItem).Shortcut = Shortcut.CtrlX
            End With

            ' An item must be added to the array before it can be fetched by key and nested; "-"
            ' entries are plain separators that are not in the array.
            With CType(MenuItemA_D("File"), Menu).MenuItems
                .Add(CType(MenuItemA_D("New"), MenuItem))
                .Add(CType(MenuItemA_D("Open"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D("Save"), MenuItem))
                .Add(CType(MenuItemA_D("SaveAs"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D("Exit"), MenuItem))
            End With

            '2.Design
            With MenuItemA_D
                .Add("Design", "设计(&D)")
                .Add("Align", "对齐(&A)")
                .Add("AlignTop", "顶端对齐(&T)")
                .Add("AlignBottom", "底部对齐(&B)")
                .Add("AlignLeft", "左对齐(&L)")
                .Add("AlignRight", "右对齐(&R)")
            End With
            With CType(MenuItemA_D("Align"), Menu).MenuItems
                .Add(CType(MenuItemA_D("AlignTop"), MenuItem))
                .Add(CType(MenuItemA_D("AlignBottom"), MenuItem))
                .Add(CType(MenuItemA_D("AlignLeft"), MenuItem))
                .Add(CType(MenuItemA_D("AlignRight"), MenuItem))
            End With

            With MenuItemA_D
                .Add("Same", "相同尺寸(&M)")
                .Add("SameWidth", "宽度相同(&W)")
                .Add("SameHeight", "高度相同(&H)")
                .Add("SameAll", "大小相同(&A)")
            End With
            With CType(MenuItemA_D("Same"), Menu).MenuItems
                .Add(CType(MenuItemA_D("SameWidth"), MenuItem))
                .Add(CType(MenuItemA_D("SameHeight"), MenuItem))
                .Add(CType(MenuItemA_D("SameAll"), MenuItem))
            End With

            With MenuItemA_D
                .Add("VerAlign", "水平无间距(&V)")
                .Add("HovAlign", "垂直无间距(&H)")
                .Add("Lock", "锁定(&L)")
            End With


            With CType(MenuItemA_D("Design"), Menu).MenuItems
                .Add(CType(MenuItemA_D("Align"), MenuItem))
                .Add(CType(MenuItemA_D("Same"), MenuItem))
                .Add("-")
                .Add(CType(MenuItemA_D("VerAlign"), MenuItem))
                .Add(CType(MenuItemA_D("HovAlign"), MenuItem))
                .Add(CType(MenuItemA_D("Lock"), MenuItem))
            End With


            '3.Windows:Menu
            With MenuItemA_D
                .Add("Windows", "窗体(&W)")
                ' With MdiList set, WinForms appends the open MDI child windows to this menu.
                CType(.Item("Windows"), MenuItem).MdiList = True
                .Add("WindowCascade", "层叠")
                .Add("WindowTileHor", "横向平铺")
                .Add("WindowTileVer", "纵向平铺")
                .Add("WindowArrange", "排列图标")
                .Add("WindowCloseAll", "全部关闭")
            End With

            With CType(MenuItemA_D("Windows"), Menu).MenuItems
                .Add(CType(MenuItemA_D("WindowCascade"), MenuItem))
                .Add(CType(MenuItemA_D("WindowTileHor"), MenuItem))
                .Add(CType(MenuItemA_D("WindowTileVer"), MenuItem))
                .Add(CType(MenuItemA_D("WindowArrange"), MenuItem))
                .Add(CType(MenuItemA_D("WindowCloseAll"), MenuItem))
            End With

            '4.Help:Menu
            With MenuItemA_D
                .Add("Help", "帮助(&H)")
                .Add("AutoUpdate", "软件更新")
                .Add("HelpDoc", "使用手册")
                CType(.Item("HelpDoc"), MenuItem).Shortcut = Shortcut.F1
                .Add("About", "关于(&A)")
            End With
            With CType(MenuItemA_D("Help"), Menu).MenuItems
                .Add(CType(MenuItemA_D("AutoUpdate"), MenuItem))
                .Add(CType(MenuItemA_D("HelpDoc"), MenuItem))
                .Add(CType(MenuItemA_D("About"), MenuItem))
            End With

            ' Only File, Design and Help are placed on the menu bar.
            With MainMenu1.MenuItems
                .Add(CType(MenuItemA_D("File"), MenuItem))
                .Add(CType(MenuItemA_D("Design"), MenuItem))
                .Add(CType(MenuItemA_D("Help"), MenuItem))
            End With

        Catch ex As Exception
            ' Any failure while building is logged in full and shown to the user under code
            ' "01001"; the menu may then be partly built.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "01001", "加载菜单栏出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Works because Load sets KeyPreview, so the form sees keys before the focused designer does;
    ''' On Error Resume Next hides any error a handler throws.
    ''' </summary>
    Private Sub FrmDesign_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        On Error Resume Next
        With Me.DocumentSpace1

            Select Case e.KeyCode

                Case Keys.S And e.Control = True : .tsSave_Click(sender, e) '保存
                Case Keys.N And e.Control = True : .tsNew_Click(sender, e) '新建
                Case Keys.O And e.Control = True : .tsOpen_Click(sender, e) '打开
                Case Keys.S And e.Alt = True : .tsSaveAs_Click(sender, e) '另存为

            End Select
        End With
    End Sub

    Private Sub FrmDesign_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' The wait cursor is reset on both the success path and the error path.
            Cursor = Cursors.WaitCursor
            CloseTempConnections()
            ' The template connection is opened before LoadControls is called, after any temporary
            ' connections are closed.
            OpenConnections(FFilePath, ConnType.Template)

            With Me.DocumentSpace1
                .LoadControls()
                Me.KeyPreview = True
                ' Selecting and focusing the designer directs typing and shortcuts to the design
                ' surface as soon as the form appears.
                .designer1.Select()
                .designer1.Focus()
                .FilePath = FFilePath
            End With

            ' Each load writes one NoteDesign log entry: Success here, or Failure in the Catch
            ' block.
            Save_Logs(LogMsgType.NoteDesign, eStatusType.Success)
            Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "01002", "", "")
            Save_Logs(LogMsgType.NoteDesign, eStatusType.Failure)
            Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub MenuItemA_D_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuItemA_D.Click
        Try
            Dim M As CommonClass.RichMenuItem
            ' The Name of the clicked item is the key it was given in LoadMenuItems. For example,
            ' choosing "Save" or pressing Ctrl+S calls tsSave_Click. Names with no case, such as
            ' the container items "File" or "Align", do nothing.
            M = CType(sender, CommonClass.RichMenuItem)

            With Me.DocumentSpace1
                Select Case M.Name
                    Case "New" : .tsNew_Click(sender, e)
                    Case "Open" : .tsOpen_Click(sender, e)
                    Case "Save" : .tsSave_Click(sender, e)
                    Case "SaveAs" : .tsSaveAs_Click(sender, e)
                    Case "Exit" : .tsExit_Click(sender, e)
                    Case "AlignTop" : .tsTopAlign_Click(sender, e)
                    Case "AlignBottom" : .tsBottomAlign_Click(sender, e)
                    Case "AlignLeft" : .tsLeftAlign_Click(sender, e)
                    Case "AlignRight" : .tsRightAlign_Click(sender, e)
                    Case "SameWidth" : .tsWidth_Click(sender, e)
                    Case "SameHeight" : .tsHeight_Click(sender, e)
                    ' "SameAll" goes to tsCenter_Click, not to a handler named after width or
                    ' height.
                    Case "SameAll" : .tsCenter_Click(sender, e)
                    Case "HovAlign" : .tsHovLign_Click(sender, e)
                    Case "VerAlign" : .tsVerLign_Click(sender, e)
                    Case "Lock" : .tsLock_Click(sender, e)
                    ' Window-layout, help and update commands are not handled here; the host
                    ' receives the key name through MainMenuClick.
                    Case "Windows", "WindowCascade", "WindowTileHor", "WindowTileVer", "WindowArrange", "WindowArrange", "WindowCloseAll", "About", "HelpDoc", "AutoUpdate", "SoftReg"
                        RaiseEvent MainMenuClick(M.Name)
                End Select
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "01003", "菜单栏出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' DocumentSpace1 raises AlignEnabled, and this handler passes the flag on so the menu matches
    ''' its own align buttons.
    ''' </summary>
    Private Sub AlignEnabled(ByVal e As Boolean) Handles DocumentSpace1.AlignEnabled
        MenutsAlignEnabled(e)
    End Sub

    Private Sub MenutsAlignEnabled(ByVal bool As Boolean)
        ' The event can fire before LoadMenuItems has created the array, so nothing is changed in
        ' that case.
        If MenuItemA_D Is Nothing Then Exit Sub

        CType(MenuItemA_D("AlignTop"), MenuItem).Enabled = bool
        CType(MenuItemA_D("AlignBottom"), MenuItem).Enabled = bool
        CType(MenuItemA_D("AlignLeft"), MenuItem).Enabled = bool
        CType(MenuItemA_D("AlignRight"), MenuItem).Enabled = bool

        CType(MenuItemA_D("SameWidth"), MenuItem).Enabled = bool
        CType(MenuItemA_D("SameHeight"), MenuItem).Enabled = bool
        CType(MenuItemA_D("SameAll"), MenuItem).Enabled = bool
        ' Lock is not in this list, so it stays enabled whatever flag arrives.
        CType(MenuItemA_D("HovAlign"), MenuItem).Enabled = bool
        CType(MenuItemA_D("VerAlign"), MenuItem).Enabled = bool

    End Sub

    Public Sub New()
        InitializeComponent()
        ' Errors after InitializeComponent are ignored, so a missing icon does not stop the form
        ' from being constructed.
        On Error Resume Next
        Me.Icon = GetIcon()
        ' Publishes this form's designer through the shared gDesigner, and marks a design as open
        ' until DocumentSpace1_CloseDesign clears the flag.
        gDesigner = DocumentSpace1.designer1
        Fun._DesignChangeFlag = True
    End Sub

    Private Sub DocumentSpace1_CloseDesign() Handles DocumentSpace1.CloseDesign
        On Error Resume Next
        ' Without unsaved changes the form closes with no prompt. With changes, "Yes" saves and
        ' "No" discards.
        If Me.DocumentSpace1.designer1.ChangeFlage = True Then
            If MessageBox.Show("是否保存本次的修改？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                ' A failed save returns at once and leaves the form open with its edits, so the
                ' design flag reset and the print reopen below are skipped.
                If DocumentSpace1.SaveNotes() = False Then Exit Sub
            Else
                ' Discarding resets rows for the current note whose FIsDel is -1 back to 0. Quotes
                ' in the ID are doubled for the SQL literal, so an ID A'1 is sent as 'A''1'.
                ExecuteQuerys("Update S_PartProperty Set FIsDel=0 Where FNoteID='" & Replace(Fun.NoteID, "'", "''") & "' And FIsDel=-1", ConnType.Template, True)
            End If
        End If
        Me.Close()
        ' The flag is cleared only after Close, and the print view is reopened only when the form
        ' was opened with BackEditUI = 1.
        Fun._DesignChangeFlag = False
        If BackEditUI = 1 Then
            If Not Fun._Main Is Nothing Then
                Fun._Main.NotePrint(FFilePath, FName)
            End If
        End If
        ' The form is disposed and collected explicitly, and FormClosed repeats this; On Error
        ' Resume Next keeps the second call from raising.
        Me.Dispose()
        GC.Collect()
    End Sub

    Private Sub DocumentSpace1_NewDesign(ByVal _FilePath As String, ByVal _Name As String, ByVal _ds As DataSet) Handles DocumentSpace1.NewDesign
        Try

            ' Path and name are stored before the main-UI check, so the title and FFilePath update
            ' even when Fun.MainUI is Nothing.
            Me.FFilePath = _FilePath
            Me.FName = _Name
            Me.Text = "票据设计 - " & _Name
            If Fun.MainUI Is Nothing Then Exit Sub
            ' The note list is reloaded from the dataset the workspace passed in, then LoadNotes
            ' is called with a fixed argument. Errors here are only logged and no message is
            ' shown.
            Fun.MainUI.NoteSelect.ReLoad(_ds)
            Fun.MainUI.NoteSelect.LoadNotes("HXYZEYMLNHANbfebfbff0a0a0f41AADa")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub DocumentSpace1_OpenDesign(ByVal _Name As String) Handles DocumentSpace1.OpenDesign
        ' Opening a file only renames the window; FFilePath and FName keep their earlier values.
        Me.Text = "票据设计 - " & _Name
    End Sub

    Private Sub FrmDesign_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        ' When maximized, both rulers are scrolled back to 0 so they line up with the top-left of
        ' the design surface.
        If Me.WindowState = FormWindowState.Maximized Then
            Me.DocumentSpace1.ruler1.StartValue = 0
            Me.DocumentSpace1.ruler2.StartValue = 0
        End If
    End Sub

    Private Sub FrmDesign_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        ' Disposes the form after it closes, even when Close was not started by
        ' DocumentSpace1_CloseDesign.
        Me.Dispose()
        GC.Collect()
    End Sub
End Class
