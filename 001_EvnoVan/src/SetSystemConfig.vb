''' <summary>
''' A settings tile: an image above its caption. Clicking either part raises ConfigSelect; the
''' panels that hold the tiles (SystemConfig, BaseData, mCashier, OnLineApps) place them by Width
''' and Height.
''' </summary>
Public Class SetSystemConfig : Inherits UserControl
    Public Event ConfigSelect()
    Private WithEvents picImg As New PictureBox
    Private WithEvents labName As New Label
    ''' <summary>
    ''' The caption colour used normally. mOnColor replaces it while the pointer is over the image
    ''' or the caption.
    ''' </summary>
    Private mDefaultColor As Color = Color.FromArgb(0, 78, 152)
    Private mOnColor As Color = Color.OrangeRed

    Public Sub New(ByVal strName As String)
        MyBase.New()
        ' The tile is 150x116: the image covers 0 to 90 and the caption 92 to 114. Clicks in the
        ' 2-pixel gaps land on the UserControl itself and raise no ConfigSelect.
        Me.Size = New Size(150, 116)
        ' This style must be on before BackColor is set to Transparent, because WinForms rejects a
        ' transparent back colour otherwise.
        Me.SetStyle(ControlStyles.SupportsTransparentBackColor, True)
        Me.BackColor = Color.Transparent
        With picImg
            ' CenterImage does not scale the picture, so an image larger than 150x90 is clipped.
            .SizeMode = PictureBoxSizeMode.CenterImage
            .Location = New Point(0, 0)
            .Size = New Size(150, 90)
        End With
        With labName
            .Text = strName
            .AutoSize = False
            .TextAlign = ContentAlignment.MiddleCenter
            .ForeColor = mDefaultColor
            .Location = New Point(0, 92)
            .Size = New Size(150, 22)
        End With
        Me.Controls.Add(picImg)
        Me.Controls.Add(labName)
    End Sub

    Public Property Image() As Image
        Get
            Return picImg.Image
        End Get
        Set(ByVal value As Image)
            picImg.Image = value
        End Set
    End Property

    Private Sub Tile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles picImg.Click, labName.Click
        RaiseEvent ConfigSelect()
    End Sub

    Private Sub Tile_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles picImg.MouseEnter, labName.MouseEnter
        ' The hover state follows the two child controls, not the tile. The cursor set on the tile
        ' also shows over the children, because neither sets its own.
        Me.Cursor = Cursors.Hand
        labName.ForeColor = mOnColor
    End Sub

    Private Sub Tile_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles picImg.MouseLeave, labName.MouseLeave
        Me.Cursor = Cursors.Default
        labName.ForeColor = mDefaultColor
    End Sub
End Class
