' A dialog that collects the settings for a new bill template: a name, a width and a height, a
' background given as a colour or a picture file, and an icon from a resource file. On load, each
' resource entry is stored three ways: in a collection keyed by name, in an image list, and as an
' item in a hidden list view. Clicking the icon button shows the list view, and picking an item
' stores its numeric key in aIndex and previews that icon. Clicking the form, moving the mouse
' over it or leaving the list hides the list again. OK checks the inputs in a fixed order and
' stops at the first failure; only when all pass does it set OK, return DialogResult.OK and close.
Imports CommonClass

Public Class frmNewBill
    Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Set True only after every check in btnOK_Click passes; cancel, most failed checks and most
    ''' caught errors set it False.
    ''' </summary>
    Public OK As Boolean
    Dim AllImage As New ImageList
    ''' <summary>
    ''' Keys are "img" plus the resource key, so key 3 is stored as "img3"; picbox lookups must
    ''' build the same string.
    ''' </summary>
    Dim images As New Collection     '所有的按钮图片的集合
    ''' <summary>
    ''' Holds the highest integer resource key read during load and stays 0 if there are none.
    ''' </summary>
    Dim ImageMaxIndex As Integer = 0

    Private Sub frmNewBill_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        lstIcon.Visible = False
    End Sub

    Private Sub frmNewBill_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            labImgWH.Text = ""
            ' Setting index 1 raises SelectedIndexChanged, so the form opens in picture mode;
            ' index 0 is colour mode.
            cmbType.SelectedIndex = 1
            txtColor.BackColor = Color.White

            '初始设置图标控件
            lstIcon.Visible = False
            ' The size is set before any image is added, so every icon is held at 50x50 in the
            ' list.
            AllImage.ImageSize = New System.Drawing.Size(50, 50)
            lstIcon.LargeImageList = AllImage

            Dim path As String = MainPath & "ini\Notesimage.resources"
            ' If the file is missing, loading stops here, leaving the icon list empty and picbox
            ' blank.
            If Not System.IO.File.Exists(path) Then
                MessageBox.Show("图标文件不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Error)
                Exit Sub
            Else
                '保存所有图标
                Dim resReader As New System.Resources.ResourceReader(path)
                Dim entry As System.Collections.IDictionaryEnumerator = resReader.GetEnumerator()
                Dim bItem As ListViewItem

                entry.Reset()
                Do While entry.MoveNext()
                    ' Collection.Add throws on a duplicate key, and the outer Catch then ends the
                    ' load part way through.
                    images.Add(entry.Value, "img" & entry.Key)
                    AllImage.Images.Add(CType(entry.Value, Image))
                    ' Count - 1 is the index of the image just added, which keeps each list item
                    ' tied to its own picture.
                    bItem = New ListViewItem("", AllImage.Images.Count - 1)
                    ' CInt throws if a key is not numeric; the Tag keeps the integer that
                    ' lstIcon_Click turns back into "img" & key.
                    bItem.Tag = CInt(entry.Key)
                    lstIcon.Items.Add(bItem)
                    If CInt(entry.Key) > ImageMaxIndex Then ImageMaxIndex = CInt(entry.Key)
                Loop

                resReader.Close()
                '设置默认的图片
                picbox.Image = images("img1")
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
        End Try
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            If txtNoteName.Text.Trim = "" Then
                MessageBox.Show("请输入票据名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNoteName.Focus()
                OK = False
                Exit Sub
            End If
            ' On this path OK is left unchanged rather than set False.
            If Not CheckLinkIni(txtNoteName.Text.Trim) Then
                MessageBox.Show("存在相同的票据，请重新指定票据名称。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtNoteName.SelectAll()
                txtNoteName.Focus()
                Exit Sub
            End If
            ' A name that fails this check is cleared, and the user must type it again.
            If Not EvnoVan.NControls.IO.InOutPut.CheckSpecialChar(Me.txtNoteName.Text.Trim) Then
                Me.txtNoteName.Text = ""
                Me.txtNoteName.Focus()
                Exit Sub
            End If
            ' Val gives 0 for text that doesn't start with a number, so both "abc" and "0" are
            ' rejected here.
            If txtWidth.Text.Trim = "" Or Val(txtWidth.Text.Trim) = 0 Then
                MessageBox.Show("请输入宽度。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtWidth.Focus()
                OK = False
                Exit Sub
            End If
            If txtHeight.Text.Trim = "" Or Val(txtHeight.Text.Trim) = 0 Then
                MessageBox.Show("请输入高度。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtHeight.Focus()
                OK = False
                Exit Sub
            End If
            ' Int truncates, so 200.9 passes as 200 and 201 fails; text such as "12abc" passes the
            ' Val check but throws here and goes to the Catch.
            If Int(txtWidth.Text.Trim) > 200 Then
                MessageBox.Show("宽度不能超过200，请重新输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtWidth.Focus()
                OK = False
                Exit Sub
            End If
            If Int(txtHeight.Text.Trim) > 200 Then
                MessageBox.Show("高度不能超过200，请重新输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                txtHeight.Focus()
                OK = False
                Exit Sub
            End If
            ' The picture checks run only in picture mode, because cmbType_SelectedIndexChanged
            ' shows txtpic only then.
            If txtpic.Visible = True Then
                If txtpic.Text.Trim = "" Then
                    MessageBox.Show("请选择背景图。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    OK = False
                    Exit Sub
                End If
                If Not System.IO.File.Exists(txtpic.Text.Trim) Then
                    MessageBox.Show("背景图片不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    OK = False
                    Exit Sub
                End If
            End If
            OK = True
            ' The success log is written before the dialog result is set and the form closes.
            Save_Logs(LogMsgType.AddDesign, eStatusType.Success) '日志 
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
            MsgShow(ex, "53003", "新建模板出错。")
            Save_Logs(LogMsgType.AddDesign, eStatusType.Failure) '日志
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        OK = False
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbType.SelectedIndexChanged
        Try
            ' Index 0 shows the colour controls and hides the picture ones; any other index does
            ' the reverse and refreshes the size label.
            If cmbType.SelectedIndex = 0 Then
                labImgWH.Text = ""
                labColor.Visible = True
                txtColor.Visible = True
                btnColor.Visible = True

                labpic.Visible = False
                txtpic.Visible = False
                btnpic.Visible = False
            Else
                labColor.Visible = False
                txtColor.Visible = False
                btnColor.Visible = False

                labpic.Visible = True
                txtpic.Visible = True
                btnpic.Visible = True
                labImgMsg()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
        End Try
    End Sub

    Private Sub btnColor_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnColor.Click
        Try
            If BackColorDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtColor.BackColor = BackColorDialog.Color
            Else
                ' Cancelling the colour dialog resets the colour to white instead of keeping an
                ' earlier choice.
                txtColor.BackColor = Color.White
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
            MsgShow(ex, "53001", "设置背景颜色出错。")
        End Try
    End Sub

    ''' <summary>
    ''' Writes the picture's width and height, converted by ImgPixel_CM at 96, into labImgWH; it
    ''' does nothing if the path doesn't exist.
    ''' </summary>
    Private Sub labImgMsg()
        Try
            If Not System.IO.File.Exists(txtpic.Text.Trim) Then
                Exit Sub
            End If
            ' Using disposes the image at the end, so the file is not kept open after its size is
            ' read.
            Using img As Image = Image.FromFile(txtpic.Text.Trim)
            labImgWH.Text = "图片大小(厘米)：" & Chr(13) & Chr(10)
            With labImgWH
                .Text = .Text & "宽:" & ImgPixel_CM(img.Width, 96) & " 高:" & ImgPixel_CM(img.Height, 96)
            End With
            End Using
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub btnpic_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnpic.Click
        Try
            ' The label is cleared first, so it stays blank if the dialog is cancelled or the file
            ' is rejected.
            labImgWH.Text = ""
            If PicOFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
                Dim objFileInfo As New System.IO.FileInfo(PicOFileDialog.FileName)
                ' 3072000 bytes is 3000 × 1024; a larger file is rejected before txtpic changes.
                If objFileInfo.Length > 3072000 Then
                    MessageBox.Show("文件大小超过3MB，请重新选择文件！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                    Exit Sub
                End If
                txtpic.Text = PicOFileDialog.FileName
                labImgMsg()
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
            MsgShow(ex, "53002", "设置背景图片出错。")
        End Try
    End Sub

    Public Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me.Icon = GetIcon()
    End Sub

    Private Sub btnicon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnicon.Click
        Try
            lstIcon.Visible = True
            lstIcon.BringToFront()
            lstIcon.Focus()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Starts at 1, which matches the "img1" icon shown by default on load.
    ''' </summary>
    Private _aIndex As Integer = 1
    Public Property aIndex() As Integer
        Get
            Return _aIndex
        End Get
        Set(ByVal value As Integer)
            _aIndex = value
        End Set
    End Property

    '设置图标
    Private Sub lstIcon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstIcon.Click
        Try
            lstIcon.Visible = False
            ' SelectedItems(0) throws if the click leaves nothing selected, and the Catch then
            ' reports an error.
            _aIndex = lstIcon.SelectedItems(0).Tag '设置图标
            picbox.Image = images("img" & _aIndex)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            OK = False
            MsgShow(ex, "53004", "选择图标出错。")
        End Try
    End Sub

    Private Sub lstIcon_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles lstIcon.LostFocus
        ' Losing focus, like clicking the form or moving the mouse over it, hides the list, so it
        ' closes without a choice being made.
        lstIcon.Visible = False
    End Sub

    Private Sub frmNewBill_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        lstIcon.Visible = False
    End Sub

    Private Sub txtWidth_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtWidth.MouseClick
        ' Selecting all text on click lets a new value replace the old one when typed.
        txtWidth.SelectAll()
    End Sub

    Private Sub txtHeight_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtHeight.MouseClick
        txtHeight.SelectAll()
    End Sub

End Class
