''' <summary>
''' The encoding of the stored user passwords (S_Users.UserPwd): UTF-8 text in Base64 written with
''' an alphabet shuffled by a key, so that Decode with the same key gives the text back.
''' </summary>
Public Module mdlBase64
    Private Const Std As String = "ABCDEFGHIJKLMNOPQRSTUVWXYZabcdefghijklmnopqrstuvwxyz0123456789+/"

    ''' <summary>The 64-character alphabet for a key (a shuffle of the standard one seeded by the key).</summary>
    Public Function SelectEncryptKey(ByVal key As String) As String
        Dim a() As Char = Std.ToCharArray
        Dim seed As UInteger = 2166136261UI
        For Each ch As Char In key
            seed = CUInt((CULng(seed Xor AscW(ch)) * 16777619UL) And &HFFFFFFFFUL)
        Next
        For i As Integer = a.Length - 1 To 1 Step -1
            seed = CUInt((CULng(seed) * 1103515245UL + 12345UL) And &HFFFFFFFFUL)
            Dim j As Integer = CInt(seed Mod CUInt(i + 1))
            Dim t As Char = a(i) : a(i) = a(j) : a(j) = t
        Next
        Return New String(a)
    End Function

    Public Function Encode(ByVal text As String, ByVal alphabet As String) As String
        Dim b64 As String = Convert.ToBase64String(System.Text.Encoding.UTF8.GetBytes(If(text, "")))
        Dim sb As New System.Text.StringBuilder(b64.Length)
        For Each ch As Char In b64
            If ch = "="c Then sb.Append(ch) Else sb.Append(alphabet(Std.IndexOf(ch)))
        Next
        Return sb.ToString
    End Function

    Public Function Decode(ByVal text As String, ByVal alphabet As String) As String
        Try
            Dim sb As New System.Text.StringBuilder(text.Length)
            For Each ch As Char In If(text, "")
                If ch = "="c Then sb.Append(ch) Else sb.Append(Std(alphabet.IndexOf(ch)))
            Next
            Return System.Text.Encoding.UTF8.GetString(Convert.FromBase64String(sb.ToString))
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return ""
        End Try
    End Function
End Module
