Partial Class UListBox
    Inherits System.Windows.Forms.ListBox

    'Windows 窗体设计器的必需部分
    Private components As System.ComponentModel.IContainer

    '注意: 以下过程是 Windows 窗体设计器的必需部分
    '可以使用 Windows 窗体设计器修改它的。  
    '不要使用代码编辑器修改它。
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        '
        'UListBox
        '
    End Sub

    'UserControl 重写 Dispose，以清理组件列表。
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
