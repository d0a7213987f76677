' Lets the user rotate an image, crop one edge off it, undo, reset and export a copy, then hands
' the result back when the form closes. The constructor keeps a copy of the incoming image in
' InitImage for Reset and for a cancelled close, while TempImage is refreshed before each rotate
' or cut as a one-step undo. Cropping runs in a fixed order: pick a direction radio button, move
' over the picture to place a one-pixel guide line, click the line to lock it and show the overlay
' of the part to be removed, then double-click to cut. On close, EditImagefun.rtnImage receives
' the edited image if OK was pressed, otherwise the original, and the optional DocumentSpace's
' designer background is set to it.
Imports System.Drawing.Drawing2D

Friend Class frmEditImage
    Inherits System.Windows.Forms.Form

    Public Sub New(ByVal img As System.Drawing.Image, Optional ByVal _frmDesign As NControls.DocumentSpace = Nothing)
        MyBase.New()

        'Windows 窗体设计器需要该调用。
        InitializeComponent()
        ' Any failure from here on is skipped and the next line still runs, so the form can open
        ' with a missing icon or picture.
        On Error Resume Next
        Me.Icon = CommonClass.ModCommon.GetIcon()

        ' The picture box works on its own copy, so the caller's image is never disposed by the
        ' edits below.
        Me.pcb.Image = New Bitmap(img)
        Me.pcb.Size = Me.pcb.Image.Size()
        Call ShowMsg()
        ' A second copy, kept apart from the displayed one, which Reset and a cancelled close fall
        ' back to.
        Me.InitImage = New Bitmap(Me.pcb.Image())
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.labDirection.BackColor = Color.Transparent
        fDesign = _frmDesign
    End Sub

    ''' <summary>
    ''' Current crop edge; None means mouse moves and clicks on the picture do nothing.
    ''' </summary>
    Dim CutDirection As CutDirections = CutDirections.None
    ''' <summary>
    ''' True once the guide line has been clicked; it freezes the line so later mouse moves no
    ''' longer shift it.
    ''' </summary>
    Dim blnSelect As Boolean = False
    Dim InitImage As Bitmap
    ''' <summary>
    ''' One-step undo snapshot, taken before every rotate or cut and restored by Cancel.
    ''' </summary>
    Dim TempImage As Bitmap
    ''' <summary>
    ''' Set only by OK; decides whether closing returns the edited image or the original.
    ''' </summary>
    Private Saved As Boolean = False
    Dim fDesign As NControls.DocumentSpace

    ''' <summary>
    ''' Hit-test code for the title bar, checked in WndProc.
    ''' </summary>
    Private Const HTCAPTION As Integer = 2

#Region "编辑底图函数"
    Private Sub btnRotate_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRotate.Click
        Try
            ' An empty angle does nothing; text that is not a number makes CType throw, which is
            ' logged and reported under code 69001.
            If Trim(Me.txtDegree.Text) = "" Then Exit Sub
            Dim f As Single = CType(Me.txtDegree.Text, Single)
            With Me.pcb
                If Not TempImage Is Nothing Then TempImage.Dispose()
                TempImage = New Bitmap(.Image())
                .Image() = EditImagefun.Rotate(.Image(), f)
                ' The picture box is resized to the rotated image, because the crop code measures
                ' with the box size, not the image size.
                .Size = .Image().Size()
                Call ShowMsg()
            End With
            Me.txtDegree.Text = ""
        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
            CommonClass.ModCommon.MsgShow(myEx, "69001", "", "")
        End Try
    End Sub
    Dim blnX As Boolean
    Dim blnY As Boolean
    Private Sub pcb_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pcb.MouseMove
        Try
            ' No guide line is drawn until a direction is chosen, and none is redrawn once a line
            ' is locked.
            If Me.CutDirection = CutDirections.None Or Me.blnSelect = True Then Exit Sub
            Dim CurrentMouseLocation As New Point
            ' The screen cursor position is converted into picture-box coordinates, so the guide
            ' line lines up with image pixels.
            CurrentMouseLocation = Me.pcb.PointToClient(Control.MousePosition())
            Dim intX, intY As Integer
            With Me.labSelect
                Select Case Me.CutDirection
                    Case CutDirections.Bottom
                        ' Top and bottom cuts draw a full-width horizontal line at the cursor's Y;
                        ' left and right cuts draw a full-height vertical line at its X.
                        .Size = New Size(pcb.Width, 1)
                        .Location = New Point(0, CurrentMouseLocation.Y)
                        Me.labDirection.Text = "下方(" & Me.pcb.Width.ToString & "," & CurrentMouseLocation.Y.ToString & ")"
                    Case CutDirections.Left
                        .Size = New Size(1, pcb.Height)
                        .Location = New Point(CurrentMouseLocation.X, 0)
                        Me.labDirection.Text = "左边(" & CurrentMouseLocation.X.ToString & "," & pcb.Height.ToString & ")"
                    Case CutDirections.Right
                        .Size = New Size(1, pcb.Height)
                        .Location = New Point(CurrentMouseLocation.X, 0)
                        Me.labDirection.Text = "右边(" & CurrentMouseLocation.X.ToString & "," & pcb.Height.ToString & ")"
                    Case CutDirections.Top
                        .Size = New Size(pcb.Width, 1)
                        .Location = New Point(0, CurrentMouseLocation.Y)
                        Me.labDirection.Text = "上方(" & Me.pcb.Width.ToString & "," & CurrentMouseLocation.Y.ToString & ")"
                End Select

            End With

            ' The coordinate label sits 8 pixels right and below the cursor but is pulled back
            ' inside the picture near an edge, e.g. box width 400, label width 120, cursor X 300:
            ' 300+120 reaches 400, so X becomes 280.
            With Me.labDirection
                If CurrentMouseLocation.X + .Width >= pcb.Width Then
                    intX = pcb.Width - .Width
                Else
                    intX = CurrentMouseLocation.X + 8
                End If

                If CurrentMouseLocation.Y + .Height >= pcb.Height Then
                    intY = pcb.Height - .Height
                Else
                    intY = CurrentMouseLocation.Y + 8
                End If
            End With

            Me.labSelect.Visible = True
            Me.labDirection.Location = New Point(intX, intY)
            Me.labDirection.Visible = True
        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
            CommonClass.ModCommon.MsgShow(myEx, "69002", "", "")
        End Try
    End Sub

    Private Sub labSelect_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles labSelect.Click
        On Error Resume Next
        ' Clicking the line locks it and covers the strip that will be removed, which is the side
        ' named by the direction.
        If Me.CutDirection = CutDirections.None Or Me.blnSelect = True Then Exit Sub
        ' Example for Top with the line at Y 50 in a 400×300 box: the overlay covers (0,0) to
        ' 400×50.
        Select Case Me.CutDirection
            Case CutDirections.Bottom
                With Me.lblShowCutImage
                    .Width = pcb.Width
                    .Height = pcb.Height - Me.labSelect.Location.Y
                    .Location = New Point(0, Me.labSelect.Location.Y)
                End With
            Case CutDirections.Left
                With Me.lblShowCutImage
                    .Width = Me.labSelect.Location.X
                    .Height = pcb.Height
                    .Location = New Point(0, 0)
                End With
            Case CutDirections.Right
                With Me.lblShowCutImage
                    .Width = pcb.Width - Me.labSelect.Location.X
                    .Height = pcb.Height
                    .Location = New Point(Me.labSelect.Location.X, 0)
                End With
            Case CutDirections.Top
                With Me.lblShowCutImage
                    .Width = pcb.Width
                    .Height = Me.labSelect.Location.Y
                    .Location = New Point(0, 0)
                End With
        End Select
        ' Locking stops pcb_MouseMove from moving the line and allows the double-click that cuts.
        Me.blnSelect = True
        Me.lblShowCutImage.Visible = True
    End Sub

    Private Sub pcb_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pcb.DoubleClick
        On Error Resume Next
        ' A double-click only cuts after a line has been locked.
        If Me.blnSelect = False Then Exit Sub
        Cut_Image()
        ' Checking NoCut triggers NoCut_CheckedChanged, which sets the direction to None and hides
        ' the guide, label and overlay.
        Me.NoCut.Checked = True
    End Sub

    Private Sub btnInit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnInit.Click
        On Error Resume Next
        ' After Reset there is nothing to undo, so Cancel does nothing until the next rotate or
        ' cut.
        If Not TempImage Is Nothing Then TempImage.Dispose()
        TempImage = Nothing
        ' The displayed copy is disposed and replaced with a new copy, so InitImage stays intact
        ' for later resets.
        Me.pcb.Image.Dispose()
        Me.pcb.Image = New Bitmap(InitImage)
        Me.pcb.Size = Me.pcb.Image.Size()

        Call ShowMsg()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        On Error Resume Next
        ' Restores the last snapshot as a new copy; the snapshot is kept, so pressing Cancel again
        ' gives the same picture.
        If TempImage Is Nothing Then Exit Sub

        Me.pcb.Image.Dispose()
        Me.pcb.Image = New Bitmap(TempImage)
        Me.pcb.Size = Me.pcb.Image.Size()
        Call ShowMsg()
    End Sub

    Private Sub btnSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnSave.Click
        Try
            If Me.sfd.ShowDialog() = DialogResult.OK Then

                Using bmpTemp As Bitmap = New Bitmap(Me.pcb.Image)
                ' The format comes from the last four characters, lower-cased, so ".jpeg" or any
                ' other ending gets the unsupported message; a name shorter than four characters
                ' throws and is reported under code 69003.
                Dim strExt As String = Me.sfd.FileName.Substring(Me.sfd.FileName.Length - 4).ToLower
                If strExt = ".jpg" Then
                    bmpTemp.Save(Me.sfd.FileName, System.Drawing.Imaging.ImageFormat.Jpeg)
                ElseIf strExt = ".gif" Then
                    bmpTemp.Save(Me.sfd.FileName, System.Drawing.Imaging.ImageFormat.Gif)
                ElseIf strExt = ".bmp" Then
                    bmpTemp.Save(Me.sfd.FileName, System.Drawing.Imaging.ImageFormat.Bmp)
                ElseIf strExt = ".png" Then
                    bmpTemp.Save(Me.sfd.FileName, System.Drawing.Imaging.ImageFormat.Png)
                Else
                    Windows.Forms.MessageBox.Show("不支持保存的图片格式！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Exit Sub
                End If
                End Using
            End If

        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
            CommonClass.ModCommon.MsgShow(myEx, "69003", "", "")
        End Try
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' Setting DialogResult closes a form shown with ShowDialog; FormClosing then returns the
        ' edited image.
        Saved = True
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
#End Region

#Region "函数定义"
    '切换选择标志
    Private Sub ChangeDirection()
        ' Clears any guide line, coordinate label and overlay and unlocks the selection, so a new
        ' direction starts fresh.
        Me.labSelect.Visible = False
        Me.labDirection.Visible = False
        Me.blnSelect = False
        Me.lblShowCutImage.Visible = False
    End Sub
    Private Sub ShowMsg()
        Try
            If Me.pcb.Image() Is Nothing Then
                Me.Label4.Text = ""
                Exit Sub
            End If
            With Me.pcb.Image
                Dim strMsg As String = "大小(像素):" & .Width.ToString & "×" & .Height.ToString & vbCrLf
                ' Centimetres are worked out at a fixed 96 DPI, not from the resolutions listed on
                ' the next lines.
                strMsg &= "大小(厘米):" & Fun.ImgPixel_CM(.Width, 96) & "×" & Fun.ImgPixel_CM(.Height, 96) & vbCrLf
                strMsg &= "水平分辨率:" & .HorizontalResolution.ToString & "DPI" & vbCrLf
                strMsg &= "垂直分辨率:" & .VerticalResolution.ToString & "DPI"
                Me.Label4.Text = strMsg
            End With

        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
            CommonClass.ModCommon.MsgShow(myEx, "69004", "", "")
        End Try
    End Sub
    ''' <summary>
    ''' Keeps the part of the image on the far side of the locked line, copying it into a new bitmap
    ''' that replaces the displayed one, and returns that bitmap, or Nothing on failure.
    ''' </summary>
    Private Function Cut_Image() As Image
        Try
            If Not TempImage Is Nothing Then TempImage.Dispose()
            ' The snapshot is taken before cutting so Cancel can bring back the uncut picture.
            TempImage = New Bitmap(pcb.Image())
            Dim bmpRtn As Bitmap = Nothing
            Dim srcRect As Rectangle
            ' Sizes come from the picture box, which every image change keeps equal to the image
            ' size. Example, Top with the line at Y 50 in a 400×300 picture: a 400×250 bitmap is
            ' filled from source rectangle (0,50,400,250), dropping the strip the overlay showed.
            Select Case Me.CutDirection
                Case CutDirections.Top
                    bmpRtn = New Bitmap(pcb.Width, pcb.Height - Me.labSelect.Top)
                    srcRect = New Rectangle(0, Me.labSelect.Top, bmpRtn.Width, bmpRtn.Height)
                Case CutDirections.Bottom
                    bmpRtn = New Bitmap(pcb.Width, Me.labSelect.Top)
                    srcRect = New Rectangle(0, 0, bmpRtn.Width, bmpRtn.Height)
                Case CutDirections.Left
                    bmpRtn = New Bitmap(pcb.Width - Me.labSelect.Left, pcb.Height)
                    srcRect = New Rectangle(Me.labSelect.Left, 0, bmpRtn.Width, bmpRtn.Height)
                Case CutDirections.Right
                    bmpRtn = New Bitmap(Me.labSelect.Left, pcb.Height)
                    srcRect = New Rectangle(0, 0, bmpRtn.Width, bmpRtn.Height)
            End Select

            Dim destRect As New Rectangle(0, 0, bmpRtn.Width, bmpRtn.Height) '目标矩形
            Using g As Graphics = Graphics.FromImage(bmpRtn)
                g.DrawImage(TempImage, destRect, srcRect, GraphicsUnit.Pixel)
            End Using
            ' The old displayed image is disposed only after its pixels were copied into TempImage
            ' and the new bitmap.
            pcb.Image().Dispose()
            pcb.Image = bmpRtn
            pcb.Size = pcb.Image.Size
            Call ShowMsg()
            Cut_Image = bmpRtn
        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
            ' Errors, such as a line at the very edge giving a zero-width or zero-height bitmap,
            ' are only logged; the picture is left as it was.
            Return Nothing
        End Try
    End Function

    Private Sub txtDegree_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDegree.LostFocus
        On Error Resume Next
        ' Trims the angle to one decimal place: "12.345" has the dot at 1-based position 3, so the
        ' first 4 characters "12.3" remain; with "12." Substring throws and the text is left as
        ' typed.
        Dim intIndex As Integer = InStr(Me.txtDegree.Text, ".")
        If intIndex = 0 Then Exit Sub
        Me.txtDegree.Text = Me.txtDegree.Text.Substring(0, intIndex + 1)
    End Sub

    Private Sub NoCut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoCut.CheckedChanged
        ' Changing radio buttons raises this event on both the unchecked and the checked button;
        ' only the checked one sets the direction, while both reset the selection.
        If Me.NoCut.Checked Then Me.CutDirection = CutDirections.None
        ChangeDirection()
    End Sub

    Private Sub TopCut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles TopCut.CheckedChanged
        If Me.TopCut.Checked Then Me.CutDirection = CutDirections.Top
        ChangeDirection()
    End Sub

    Private Sub BottomCut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles BottomCut.CheckedChanged
        If Me.BottomCut.Checked Then Me.CutDirection = CutDirections.Bottom
        ChangeDirection()
    End Sub

    Private Sub LeftCut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles LeftCut.CheckedChanged
        If Me.LeftCut.Checked Then Me.CutDirection = CutDirections.Left
        ChangeDirection()
    End Sub

    Private Sub RightCut_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RightCut.CheckedChanged
        If Me.RightCut.Checked Then Me.CutDirection = CutDirections.Right
        ChangeDirection()
    End Sub

    Private Sub txtDegree_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDegree.GotFocus
        Me.txtDegree.SelectAll()
    End Sub

#End Region

    Private Sub frmEditImage_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        On Error Resume Next
        ' OK returns a copy of the current picture; Exit or closing the window returns the
        ' untouched original copy.
        If Me.Saved Then
            EditImagefun.rtnImage = New Bitmap(pcb.Image)
        Else
            EditImagefun.rtnImage = InitImage
        End If
        ' When opened from a design space, its designer background is swapped for the returned
        ' image straight away.
        If Not fDesign Is Nothing Then
            fDesign.designer1.BackgroundImage = EditImagefun.rtnImage
        End If
    End Sub

    Private Sub frmEditImage_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' Semi-transparent fill, so the picture stays visible under the strip marked for
            ' removal.
            Me.lblShowCutImage.BackColor = System.Drawing.Color.FromArgb(150, Color.FloralWhite)
            Me.lblShowCutImage.Text = "裁剪的区域"
        Catch myEx As Exception
            CommonClass.ModCommon.WriteErrorLogs(myEx.ToString())
        End Try
    End Sub

    Protected Overrides Sub WndProc(ByRef m As Message)
        ' Message 163 with HTCAPTION in WParam is dropped here and never passed to the base form
        ' handler; everything else is handled normally.
        If (m.WParam.ToInt32() = HTCAPTION) AndAlso (m.Msg = 163) Then Exit Sub
        MyBase.WndProc(m)
    End Sub

    Private Sub lblShowCutImage_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblShowCutImage.DoubleClick
        On Error Resume Next
        ' The overlay covers part of the picture and takes its double-clicks, so it repeats the
        ' same cut as pcb_DoubleClick.
        If Me.blnSelect = False Then Exit Sub
        Cut_Image()
        Me.NoCut.Checked = True
    End Sub

    Private Sub btnExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnExit.Click
        ' Closing without OK leaves Saved False, so FormClosing returns the original image.
        Me.Close()
    End Sub
End Class
