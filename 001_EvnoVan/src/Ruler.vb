''' <summary>
''' 设计面旁的厘米标尺(96 DPI)：StartValue 是设计面滚动后露出的第一个像素，MarkValue 标出鼠标位置。
''' </summary>
Partial Public Class Ruler

    ''' <summary>
    ''' Each setter calls Invalidate, so the ruler repaints after any change to orientation, start
    ''' or mark.
    ''' </summary>
    Private _Orientation As NControls.Orientation = NControls.Orientation.Horizontal
    Private _StartValue As Integer
    Private _MarkValue As Integer = -1

    Public Property Orientation() As NControls.Orientation
        Get
            Return _Orientation
        End Get
        Set(ByVal value As NControls.Orientation)
            _Orientation = value
            Invalidate()
        End Set
    End Property

    Public Property StartValue() As Integer
        Get
            Return _StartValue
        End Get
        Set(ByVal value As Integer)
            _StartValue = value
            Invalidate()
        End Set
    End Property

    ''' <summary>鼠标所在的设计面坐标(像素)，-1 为不标。</summary>
    Public Property MarkValue() As Integer
        Get
            Return _MarkValue
        End Get
        Set(ByVal value As Integer)
            _MarkValue = value
            Invalidate()
        End Set
    End Property

    Protected Overrides Sub OnPaint(ByVal e As System.Windows.Forms.PaintEventArgs)
        MyBase.OnPaint(e)
        Try
            Dim g As Graphics = e.Graphics
            Dim horz As Boolean = (_Orientation = NControls.Orientation.Horizontal)
            ' length is the axis along which the ticks are spaced. depth is the ruler's thickness,
            ' and tick lengths are taken from it.
            Dim length As Integer = IIf(horz, Width, Height)
            Dim depth As Integer = IIf(horz, Height, Width)
            g.Clear(Color.White)
            ' 96 pixels per inch divided by 25.4 mm per inch, about 3.78 pixels per millimetre.
            Dim pxPerMM As Double = 96 / 25.4
            Using f As New Font("Arial", 7)
                ' The loop starts at the last whole millimetre at or before StartValue. For
                ' StartValue 100, mm 26 falls at pixel 98, which is -2 on the ruler and is
                ' skipped. mm 27 falls at pixel 102 and is drawn at 2.
                Dim mm As Integer = CInt(Math.Floor(_StartValue / pxPerMM))
                Do
                    Dim pos As Integer = CInt(mm * pxPerMM) - _StartValue
                    If pos > length Then Exit Do
                    If pos >= 0 Then
                        ' Every 10 mm gets half the depth, every 5 mm a third, and the rest a
                        ' fifth. With depth 20 these are 10, 6 and 4 pixels. The label shows
                        ' mm\10, so mm 30 is labelled 3.
                        Dim tick As Integer = IIf(mm Mod 10 = 0, depth \ 2, IIf(mm Mod 5 = 0, depth \ 3, depth \ 5))
                        If horz Then
                            g.DrawLine(Pens.Black, pos, depth - tick, pos, depth)
                            If mm Mod 10 = 0 Then g.DrawString(CStr(mm \ 10), f, Brushes.Black, pos + 1, 0)
                        Else
                            g.DrawLine(Pens.Black, depth - tick, pos, depth, pos)
                            If mm Mod 10 = 0 Then g.DrawString(CStr(mm \ 10), f, Brushes.Black, 0, pos + 1)
                        End If
                    End If
                    mm += 1
                Loop
            End Using
            If _MarkValue >= 0 Then
                ' The mark is shifted by StartValue like the ticks, so a MarkValue scrolled out of
                ' view is drawn outside the control.
                Dim m As Integer = _MarkValue - _StartValue
                If horz Then g.DrawLine(Pens.Red, m, 0, m, depth) Else g.DrawLine(Pens.Red, 0, m, depth, m)
            End If
            g.DrawRectangle(Pens.Gray, 0, 0, Width - 1, Height - 1)
        Catch ex As Exception
            ' Paint errors are only logged, so a failed paint leaves the ruler partly drawn but
            ' raises nothing.
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

End Class
