' Declares user32, gdi32 and wininet entry points with their style, menu and device-capability
' constants, and wraps some of them in helpers. SetControlEnabled reads a control's window style,
' sets or clears the disabled bit, and writes the style back. Where user32 is absent it falls back
' to Control.Enabled; other errors are logged and shown with code "04001". disableX removes the
' last system-menu item of a form and redraws its menu bar, only logging errors.
Imports System.Runtime.InteropServices
''' <summary>
''' 实现与平台无关的windows API的调用
''' </summary>
Module API

    ''' <summary>
    ''' GWL_STYLE is the window-style index for GetWindowLong/SetWindowLong; WS_DISABLED is the
    ''' style bit SetControlEnabled sets or clears.
    ''' </summary>
    Public Const GWL_STYLE As Integer = (-16)
    Public Const WS_DISABLED As Integer = &H8000000    'the window is disable

    <DllImport("user32.dll", EntryPoint:="SetWindowLong")>
    Public Function SetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer, ByVal wndproc As Integer) As Integer
    End Function

    <DllImport("user32.dll", EntryPoint:="GetWindowLong")>
    Public Function GetWindowLong(ByVal hWnd As IntPtr, ByVal nIndex As Integer) As Integer
    End Function

    ''' <summary>
    ''' These four take Integer handles, so callers pass Handle.ToInt32() rather than the IntPtr
    ''' used by the DllImport declarations.
    ''' </summary>
    Private Declare Function GetSystemMenu Lib "User32" (ByVal hwnd As Integer, ByVal bRevert As Long) As Integer
    Private Declare Function RemoveMenu Lib "User32" (ByVal hMenu As Integer, ByVal nPosition As Integer, ByVal wFlags As Integer) As Integer
    Private Declare Function DrawMenuBar Lib "User32" (ByVal hwnd As Integer) As Integer
    Private Declare Function GetMenuItemCount Lib "User32" (ByVal hMenu As Integer) As Integer
    Private Const MF_BYPOSITION = &H400&
    Private Const MF_DISABLED = &H2&


    <DllImport("user32", EntryPoint:="SendMessage")>
    Public Function SendMessage(ByVal hwnd As IntPtr, ByVal wMsg As Integer, ByVal wParam As Integer, ByVal lParam As IntPtr) As Integer
    End Function

    <DllImport("winInet.dll", EntryPoint:="InternetGetConnectedState")>
    Public Function InternetGetConnectedState(ByRef connectionDescription As Long, ByVal reservedValue As Integer) As Boolean
    End Function

    ''' <summary>
    ''' Sent through SendMessage with wParam 0 or 1, this message stops or resumes a window's
    ''' repainting.
    ''' </summary>
    Public Const WM_SETREDRAW As Integer = 11

    <DllImport("user32.dll", EntryPoint:="GetScrollPos")>
    Public Function GetScrollPos(ByVal hwnd As Integer, ByVal nBar As Integer) As Integer
    End Function

    ''' <summary>
    ''' the enabled of the control
    ''' </summary>
    ''' <param name="c">the control to be disabled</param>
    ''' <param name="enabled">enabled or disabled the control</param>
    ''' <remarks></remarks>
    Public Sub SetControlEnabled(ByVal c As Control, ByVal enabled As Boolean)
        Try
            If enabled Then
                ' Masking with Not WS_DISABLED clears only that bit: style &H58000000 becomes
                ' &H50000000. This path changes the native style, not the control's Enabled
                ' property.
                SetWindowLong(c.Handle, GWL_STYLE, Not (WS_DISABLED) And GetWindowLong(c.Handle, GWL_STYLE))
            Else
                SetWindowLong(c.Handle, GWL_STYLE, WS_DISABLED Or GetWindowLong(c.Handle, GWL_STYLE))
            End If
        Catch ex As Exception When TypeOf ex Is EntryPointNotFoundException OrElse TypeOf ex Is DllNotFoundException
            ' No user32 (Mono): the control's own Enabled does the same, a disabled child window
            ' passing the mouse on to its parent.
            c.Enabled = enabled
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            CommonClass.ModCommon.MsgShow(ex, CommonClass.ModCommon.GetErrorCode("04001"))
        End Try
    End Sub

    '设置窗体可用，灰化点击关闭按钮
    Public Sub disableX(ByVal wnd As Form)
        Dim hMenu As Integer
        Dim nMenuItem As Integer
        Try
            hMenu = GetSystemMenu(wnd.Handle.ToInt32(), 0&)
            ' RemoveMenu by position is zero-based, so count - 1 is the last item; with 7 items,
            ' position 6 is removed.
            nMenuItem = GetMenuItemCount(hMenu)
            '这样，你的窗体就没有关闭按钮了，注意，他不是隐藏而是失效了的
            RemoveMenu(hMenu, nMenuItem - 1, MF_BYPOSITION Or MF_DISABLED)
            DrawMenuBar(wnd.Handle.ToInt32())
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try

    End Sub


    <DllImport("gdi32.dll", EntryPoint:="GetDeviceCaps")>
    Public Function GetDeviceCaps(ByVal hdc As IntPtr, ByVal cap As Integer) As Integer
    End Function

    ''' <summary>
    ''' GetDeviceCaps indexes for the printable area's physical offset from the page's left and top
    ''' edges, in device units.
    ''' </summary>
    Public Const PHYSICALOFFSETX As Integer = 112
    Public Const PHYSICALOFFSETY As Integer = 113

End Module
