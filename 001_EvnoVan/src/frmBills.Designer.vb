<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmBills
    Inherits System.Windows.Forms.Form

    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Me.btnTypes = New System.Windows.Forms.RadioButton
        Me.btnBills = New System.Windows.Forms.RadioButton
        Me.btnIcon = New System.Windows.Forms.RadioButton
        Me.tvNote = New System.Windows.Forms.TreeView
        Me.btnAdd = New System.Windows.Forms.Button
        Me.btnRename = New System.Windows.Forms.Button
        Me.btnDelete = New System.Windows.Forms.Button
        Me.btnUp = New System.Windows.Forms.Button
        Me.btnDown = New System.Windows.Forms.Button
        Me.btnMove = New System.Windows.Forms.Button
        Me.btnClose = New System.Windows.Forms.Button
        Me.lvIcon = New System.Windows.Forms.ListView
        Me.imgIcons = New System.Windows.Forms.ImageList(Me.components)
        Me.SuspendLayout()
        Dim tabs() As System.Windows.Forms.RadioButton = {Me.btnTypes, Me.btnBills, Me.btnIcon}
        Dim caps() As String = {"票据类型", "票据模板", "票据图标"}
        For i As Integer = 0 To 2
            tabs(i).Appearance = System.Windows.Forms.Appearance.Button
            tabs(i).TextAlign = System.Drawing.ContentAlignment.MiddleCenter
            tabs(i).Location = New System.Drawing.Point(8 + i * 96, 8)
            tabs(i).Size = New System.Drawing.Size(92, 26)
            tabs(i).Text = caps(i)
            Me.Controls.Add(tabs(i))
        Next
        Me.btnTypes.Name = "btnTypes"
        Me.btnBills.Name = "btnBills"
        Me.btnIcon.Name = "btnIcon"
        Me.tvNote.HideSelection = False
        Me.tvNote.Location = New System.Drawing.Point(8, 42)
        Me.tvNote.Name = "tvNote"
        Me.tvNote.Size = New System.Drawing.Size(300, 360)
        Dim btns() As System.Windows.Forms.Button = {Me.btnAdd, Me.btnRename, Me.btnDelete, Me.btnUp, Me.btnDown, Me.btnMove}
        Dim btnCaps() As String = {"新增类型(&A)", "重命名(&R)", "删除类型(&D)", "上移(&U)", "下移(&N)", "移至类型(&M)"}
        For i As Integer = 0 To 5
            btns(i).Location = New System.Drawing.Point(318, 42 + i * 32)
            btns(i).Size = New System.Drawing.Size(100, 26)
            btns(i).Text = btnCaps(i)
            Me.Controls.Add(btns(i))
        Next
        Me.btnAdd.Name = "btnAdd"
        Me.btnRename.Name = "btnRename"
        Me.btnDelete.Name = "btnDelete"
        Me.btnUp.Name = "btnUp"
        Me.btnDown.Name = "btnDown"
        Me.btnMove.Name = "btnMove"
        Me.imgIcons.ImageSize = New System.Drawing.Size(32, 32)
        Me.imgIcons.ColorDepth = System.Windows.Forms.ColorDepth.Depth32Bit
        Me.lvIcon.LargeImageList = Me.imgIcons
        Me.lvIcon.MultiSelect = False
        Me.lvIcon.HideSelection = False
        Me.lvIcon.Location = New System.Drawing.Point(318, 42)
        Me.lvIcon.Name = "lvIcon"
        Me.lvIcon.Size = New System.Drawing.Size(200, 360)
        Me.btnClose.Location = New System.Drawing.Point(443, 410)
        Me.btnClose.Name = "btnClose"
        Me.btnClose.Size = New System.Drawing.Size(75, 26)
        Me.btnClose.Text = "关闭(&C)"
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.ClientSize = New System.Drawing.Size(528, 444)
        Me.Controls.Add(Me.tvNote)
        Me.Controls.Add(Me.lvIcon)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmBills"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "票据模板管理"
        Me.ResumeLayout(False)
    End Sub
    Friend WithEvents btnTypes As System.Windows.Forms.RadioButton
    Friend WithEvents btnBills As System.Windows.Forms.RadioButton
    Friend WithEvents btnIcon As System.Windows.Forms.RadioButton
    Friend WithEvents tvNote As System.Windows.Forms.TreeView
    Friend WithEvents btnAdd As System.Windows.Forms.Button
    Friend WithEvents btnRename As System.Windows.Forms.Button
    Friend WithEvents btnDelete As System.Windows.Forms.Button
    Friend WithEvents btnUp As System.Windows.Forms.Button
    Friend WithEvents btnDown As System.Windows.Forms.Button
    Friend WithEvents btnMove As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lvIcon As System.Windows.Forms.ListView
    Friend WithEvents imgIcons As System.Windows.Forms.ImageList
End Class
