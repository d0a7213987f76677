' Lets the user edit an image in a modal dialog and rotates images by any angle. ImageEdit shows
' frmEditImage and, on OK, returns the shared rtnImage when it is set, else the input image.
' Rotate normalizes the angle and picks one of four quadrant helpers. Each helper sizes a new
' 24-bit bitmap to the rotated image's bounding box, then translates and rotates the drawing
' origin so the image lands inside it.
Imports System.Drawing.Imaging

Public Module EditImagefun

    ''' <summary>
    ''' Nothing in this module resets this field, so whatever it holds when the dialog returns OK is
    ''' used.
    ''' </summary>
    Friend rtnImage As Image
    Private Const PI As Single = 3.1415927

    Public Function ImageEdit(ByVal img As System.Drawing.Image) As System.Drawing.Image
        Try
            If img Is Nothing Then
                ImageEdit = img
                Exit Function
            End If
            Using grabImage As New frmEditImage(img, Nothing)

            ' Any other result, or OK with rtnImage still Nothing, returns the input unchanged.
            Select Case grabImage.ShowDialog()
                Case DialogResult.OK
                    If rtnImage Is Nothing Then
                        ImageEdit = img
                    Else
                        ImageEdit = rtnImage
                    End If

                Case Else
                    ImageEdit = img
            End Select
            End Using
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            MsgBox(ex.Message, , "信息提示")
            ImageEdit = img
        End Try
    End Function

    Friend Function Rotate(ByVal imgSource As Image, ByVal degree As Single) As Image
        ' Maps the angle into [0, 360): 370 becomes 10, -90 becomes 270, 360 becomes 0.
        degree = degree Mod 360
        If (degree < 0) Then
            degree = 360 + degree
        End If

        If (imgSource Is Nothing) Then
            Return Nothing
        End If

        Dim imgPic As Image = Nothing

        ' A helper exception leaves imgPic Nothing, which is then returned.
        Try
            Select Case degree
                Case Is < 90
                    imgPic = Rotate0_90(imgSource, degree)
                Case Is < 180
                    imgPic = Rotate90_180(imgSource, degree)
                Case Is < 270
                    imgPic = Rotate180_270(imgSource, degree)
                Case Is < 360
                    imgPic = Rotate270_360(imgSource, degree)
                ' Reached only for a NaN angle (an infinite input also gives NaN after Mod); the
                ' source comes back as is.
                Case Else
                    Return imgSource
            End Select
        Catch
        End Try


        Return imgPic
    End Function
    Private Function Rotate0_90(ByVal img As Image, ByVal degree As Single) As Image
        Dim radian As Double = degree / 180 * PI '度转弧度

        ' Bounding box of the rotated rectangle: 100x50 at 30 degrees gives 86.6+25, rounded to
        ' 112 wide, and 50+43.3, rounded to 93 high.
        Dim newW As Integer = CType(img.Width * Math.Cos(radian) + img.Height * Math.Sin(radian), Integer)
        Dim newH As Integer = CType(img.Width * Math.Sin(radian) + img.Height * Math.Cos(radian), Integer)
        Dim imgPic As New Bitmap(newW, newH, Imaging.PixelFormat.Format24bppRgb)

        Dim g As Graphics = Graphics.FromImage(imgPic)


        ' Shifting right by Height*sin brings the rotated corner (0,50), at x=-25 in the example,
        ' back to x=0.
        g.TranslateTransform(CType(img.Height * Math.Sin(radian), Single), 0)
        g.RotateTransform(degree)


        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))

        g.Dispose()
        Return imgPic
    End Function

    Private Function Rotate90_180(ByVal img As Image, ByVal degree As Single) As Image
        ' Subtracting the base angle keeps sin and cos non-negative; width and height swap because
        ' the base turn is a quarter turn.
        Dim radian As Double = (degree - 90) / 180 * PI
        Dim newH As Integer = CType(img.Width * Math.Cos(radian) + img.Height * Math.Sin(radian), Integer)
        Dim newW As Integer = CType(img.Width * Math.Sin(radian) + img.Height * Math.Cos(radian), Integer)
        Dim imgPic As New Bitmap(newW, newH, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(imgPic)

        g.TranslateTransform(CType(newW, Single), CType(img.Height * Math.Sin(radian), Single))

        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))

        g.Dispose()
        Return imgPic
    End Function

    Private Function Rotate180_270(ByVal img As Image, ByVal degree As Single) As Image
        Dim radian As Double = (degree - 180) / 180 * PI
        Dim newW As Integer = CType(img.Width * Math.Cos(radian) + img.Height * Math.Sin(radian), Integer)
        Dim newH As Integer = CType(img.Width * Math.Sin(radian) + img.Height * Math.Cos(radian), Integer)
        Dim imgPic As New Bitmap(newW, newH, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(imgPic)

        g.TranslateTransform(CType(img.Width * Math.Cos(radian), Single), CType(newH, Single))
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))

        g.Dispose()
        Return imgPic
    End Function

    Private Function Rotate270_360(ByVal img As Image, ByVal degree As Single) As Image
        Dim radian As Double = (degree - 270) / 180 * PI
        Dim newH As Integer = CType(img.Width * Math.Cos(radian) + img.Height * Math.Sin(radian), Integer)
        Dim newW As Integer = CType(img.Width * Math.Sin(radian) + img.Height * Math.Cos(radian), Integer)
        Dim imgPic As New Bitmap(newW, newH, Imaging.PixelFormat.Format24bppRgb)
        Dim g As Graphics = Graphics.FromImage(imgPic)

        ' At 270 degrees, radian is 0 and the bitmap is HxW; (x,y) rotates to (y,-x), and shifting
        ' down by W gives (y, W-x), inside it.
        g.TranslateTransform(0, CType(img.Width * Math.Cos(radian), Single))
        g.RotateTransform(degree)
        g.DrawImage(img, New Rectangle(0, 0, img.Width, img.Height))

        g.Dispose()
        Return imgPic
    End Function


End Module
