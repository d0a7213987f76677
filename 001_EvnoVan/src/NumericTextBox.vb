''' <summary>
''' Restricts a TextBox to numeric entry and reformats its text once validation completes.
''' OnKeyPress filters keystrokes according to Digits and IsNegative. OnValidated then rewrites the
''' text with exactly Digits decimal places, or resets it to "0" when the text cannot be converted.
''' TextAlign and BorderStyle keep their own backing values, which default to right alignment and a
''' single border, and copy them onto the base TextBox.
''' </summary>
Public Class NumericTextBox

    Inherits TextBox
    ''' <summary>
    ''' Number of decimal places. Zero blocks typing "." and makes OnValidated format as a whole
    ''' number.
    ''' </summary>
    Private mDigits As Integer = 0
    Private mIsNegative As Boolean = False
    Private mTextAlign As HorizontalAlignment = HorizontalAlignment.Right
    Private mTextBorderStyle As BorderStyle = BorderStyle.FixedSingle

    Public Property Digits() As Integer
        Get
            Return mDigits
        End Get
        Set(ByVal Value As Integer)
            mDigits = Value
        End Set
    End Property

    Public Property IsNegative() As Boolean
        Get
            Return mIsNegative
        End Get
        Set(ByVal Value As Boolean)
            mIsNegative = Value
        End Set
    End Property

    Public Overloads Property TextAlign() As HorizontalAlignment
        Get
            ' Reading the property also pushes the stored value to the base control, so the Right
            ' default reaches the base once the property is first read or written.
            MyBase.TextAlign = mTextAlign
            Return mTextAlign
        End Get
        Set(ByVal Value As HorizontalAlignment)
            mTextAlign = Value
            MyBase.TextAlign = mTextAlign
        End Set
    End Property

    Public Overloads Property BorderStyle() As BorderStyle
        Get
            MyBase.BorderStyle = mTextBorderStyle
            Return mTextBorderStyle
        End Get
        Set(ByVal Value As BorderStyle)
            mTextBorderStyle = Value
            MyBase.BorderStyle = mTextBorderStyle
        End Set
    End Property

    Protected Overrides Sub OnKeyPress(ByVal e As System.Windows.Forms.KeyPressEventArgs)
        ' Base handling runs first so KeyPress subscribers see the key before the filtering below.
        MyBase.OnKeyPress(e)
        If Not Me.IsNegative Then
            ' Chr(8) is Backspace and Chr(13) is Enter; both are let through so editing and
            ' confirming still work.
            If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = Chr(8) Or e.KeyChar = Chr(13)) Then
                e.Handled = True
                Exit Sub
            End If
        Else
            If Not (Char.IsDigit(e.KeyChar) Or e.KeyChar = "." Or e.KeyChar = "-" Or e.KeyChar = Chr(8) Or e.KeyChar = Chr(13)) Then
                e.Handled = True
                Exit Sub
            End If
        End If

        ' Clears any Handled flag set by KeyPress subscribers, so only the checks below decide for
        ' accepted characters.
        e.Handled = False

        If e.KeyChar = "." Then
            If mDigits = 0 Then
                e.Handled = True
            Else
                ' Only one "." is accepted, checked against the whole current text.
                e.Handled = IIf(InStr(Me.Text, ".") > 0, True, False)
            End If
        End If

        If e.KeyChar = "-" Then
            If Not mIsNegative Then
                e.Handled = True
            Else
                e.Handled = IIf(InStr(Me.Text, "-") > 0, True, False)
            End If
        End If

    End Sub

    Protected Overrides Sub OnValidated(ByVal e As System.EventArgs)
        MyBase.OnValidated(e)
        Dim lvValue As Single
        Dim lvValueString As String

        On Error GoTo cErr
        ' Implicit conversion to Single; empty or non-numeric text jumps to cErr.
        lvValue = Me.Text

        If mDigits > 0 Then
            lvValueString = Space(mDigits)
            lvValueString = lvValueString.Replace(" ", "0")
            ' For example, Digits = 2 builds "00", so "3.14159" is formatted with "#0.00" and
            ' becomes "3.14".
            Me.Text = Format(lvValue, "#0." & lvValueString)
        Else
            Me.Text = Format(lvValue, "#0")
        End If
        Exit Sub

cErr:

        Me.Focus()

        ' The reset value is plain "0", not padded to Digits places.
        Me.Text = "0"

    End Sub

    Protected Overrides Sub OnGotFocus(ByVal e As System.EventArgs)
        MyBase.OnGotFocus(e)
        ' Selecting everything on focus lets new typing replace the old value.
        Me.SelectAll()
    End Sub


End Class
