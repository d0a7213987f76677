' Shows editable text as a QR code image by switching between a text box and a picture box in the
' same spot. Clicking the picture hides it and puts the text box over it for editing. Leaving the
' box, or pressing Enter, trims the text, encodes it with ZXing's MultiFormatWriter and shows the
' bitmap again. An empty text clears the image and leaves a bordered blank box. MonthCalVisible is
' raised both on picture click and on text box focus, so a host form hears of each start of
' editing.
Imports com.google.zxing
Imports com.google.zxing.common
Imports CommonClass
Public Class QRCode
    Public canEdit As Boolean = True
    Private _GID As String = ""
    Private _IsLock As Boolean = False
    Private _Name As String = ""
    Public Event MonthCalVisible As EventHandler
    Private _IsPrint As Boolean = True
    Private _FExpression As String = ""
    Private texts As String = ""

    Public Property GID() As String
        Get
            Return _GID
        End Get
        Set(ByVal value As String)
            _GID = value
        End Set
    End Property

    Public Property FName() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
        End Set
    End Property

    Public Property IsPrint() As Boolean
        Get
            Return _IsPrint
        End Get
        Set(ByVal value As Boolean)
            _IsPrint = value
        End Set
    End Property

    Public Property IsLock() As Boolean
        Get
            Return _IsLock
        End Get
        Set(ByVal value As Boolean)
            _IsLock = value
        End Set
    End Property

    Public Property FExpression() As String
        Get
            Return _FExpression
        End Get
        Set(ByVal value As String)
            _FExpression = value
        End Set
    End Property

    ''' <summary>
    ''' The setter also copies the value into the text box, so text set from outside shows up the
    ''' next time the box is opened.
    ''' </summary>
    Public Property context() As String
        Get
            Return texts
        End Get
        Set(ByVal value As String)
            texts = value
            ShowContext(value)
        End Set
    End Property

    Private Sub ShowContext(ByVal str As String)
        rtbQRText.Text = str
    End Sub

    Private Sub QRCode_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.ImeMode = ImeMode.OnHalf
        ' Limits input to 200 characters, which also bounds how much text goes into one QR code.
        rtbQRText.MaxLength = 200
    End Sub

    Private Sub pbQRCode_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pbQRCode.Click
        RaiseEvent MonthCalVisible(sender, e)
        hideClick()
    End Sub

    ''' <summary>
    ''' Covers the picture box with the text box, hides the picture and focuses the box so the user
    ''' can edit right away.
    ''' </summary>
    Public Sub hideClick()
        rtbQRText.Size = New Size(pbQRCode.Width, pbQRCode.Height)
        rtbQRText.Location = New Point(0, 0)
        rtbQRText.Visible = True
        rtbQRText.Enabled = True
        pbQRCode.Visible = False

        ' When there is text, the selection length is set to its full length so the next keystroke
        ' can replace it.
        If rtbQRText.Text.Length <> 0 Then
            rtbQRText.SelectionLength = rtbQRText.Text.Length
        End If
        rtbQRText.Focus()
    End Sub

    Private Sub rbMyTextBox_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbQRText.GotFocus
        Try
            RaiseEvent MonthCalVisible(sender, e)
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub rbMyTextBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles rtbQRText.Leave
        getQRCodeImage()
    End Sub

    Private Sub rbMyTextBox_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles rtbQRText.KeyDown
        Try
            ' With Control held, this bitwise test is nonzero for any key, so Ctrl key
            ' combinations, Ctrl+Enter included, fall through to the text box.
            If e.Control And Keys.Enter Then Return
            If e.KeyCode = Keys.Enter Then
                ' Suppressing the key keeps Enter from adding a newline before the text is
                ' encoded.
                e.Handled = True
                e.SuppressKeyPress = True
                getQRCodeImage()
            End If
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Public Sub getQRCodeImage()
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Going through the property writes the trimmed text back into the text box, so
            ' leading and trailing spaces are dropped there too.
            context = rtbQRText.Text.Trim()
            If context = "" Then
                pbQRCode.BackgroundImage = Nothing
                pbQRCode.BorderStyle = BorderStyle.FixedSingle
            Else
                Dim writer As New MultiFormatWriter()
                Dim matri As ByteMatrix
                ' The matrix size grows with the text: a 100x100 box holding 10 characters asks
                ' for 110x110, and the Stretch layout set below scales it back to fit.
                matri = writer.encode(context, BarcodeFormat.QR_CODE, pbQRCode.Width + context.Length, pbQRCode.Height + context.Length)
                Dim oldImage As Image = pbQRCode.BackgroundImage
                pbQRCode.BackgroundImage = writer.toBitmap(matri)
                ' The old bitmap is disposed only after the new one is in place, so the picture
                ' box never points at a disposed image.
                If oldImage IsNot Nothing Then oldImage.Dispose()
                pbQRCode.BorderStyle = System.Windows.Forms.BorderStyle.None
                pbQRCode.BackColor = System.Drawing.Color.Transparent
            End If
            pbQRCode.BackgroundImageLayout = ImageLayout.Stretch
            rtbQRText.Enabled = False
            rtbQRText.Visible = False
            pbQRCode.Visible = True
            Me.Cursor = Cursors.Default
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            ' On any encoding failure an error bitmap is shown, but the visibility switch is not
            ' done, so the text box stays as it was.
            pbQRCode.BackgroundImage = My.Resources.grerror
        End Try
    End Sub

End Class
