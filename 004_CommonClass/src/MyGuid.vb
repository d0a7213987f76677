Option Strict On
Public Class MyGuid
    ''' <summary>
    ''' ID is shared by every instance, so the counter keeps advancing across objects; the first
    ''' constructor seeds it with a random 1 to 699.
    ''' </summary>
    Private Shared ID As Integer

    Public Sub New()
        If ID = 0 Then ID = (New Random()).Next(1, 700)
    End Sub

    Public ReadOnly Property NewGuid As String
        Get
            ' Keeps ID within 1 to 17576, so 702 + ID runs from 703 to 18278, which is exactly the
            ' three-letter range of NumStr; for example, ID 1 gives 703, which becomes AAA.
            ID = ID Mod 17576 + 1
            Dim result As String
            Dim t As Date = Now()
            result = Format(t, "yyMMddHHmmss") & Format(t.Millisecond, "000") _
                & "-" & NumStr(702 + ID)
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Writes num in letters where A=1 and Z=26, recursing on the quotient for the leading letters;
    ''' ModC and IntC turn exact multiples into Z with the quotient reduced by one, so 52 gives AZ.
    ''' </summary>
    Private Function NumStr(ByVal num As Long) As String
        Dim tmp As Long
        Dim Str As String
        If num > 0 Then
            tmp = ModC(num, 26)
            Str = UCase(Chr(CInt(tmp + Asc("a") - 1)))
            tmp = CLng(IntC(num, 26))
            If tmp <> 0 Then
                Str = NumStr(tmp) & Str
            End If
        Else
            Return ""
        End If
        Return Str
    End Function

    Private Function ModC(ByVal A As Long, ByVal B As Long) As Long
        Dim m As Long

        A = Int(A)
        B = Int(B)

        m = A Mod B
        If m = 0 Then m = B
        Return m
    End Function

    Private Function IntC(ByVal A As Long, ByVal B As Long) As Double
        Dim m As Double
        Dim r As Double
        m = CDbl(A / B)
        r = CDbl(IIf(Int(m) = m, Int(m - 1), Int(m)))
        Return r
    End Function
End Class
