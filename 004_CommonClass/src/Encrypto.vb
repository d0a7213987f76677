Public Class Encrypto
    'The byte arrays required to create the Symmetric Algorithm and Key class'
    Private abytIV() As Byte        'Initialization vector for the algorithm'
    Private abytKey() As Byte       'Key for the algorithm'
    Private abytSalt() As Byte      'Salt the key'
    Private crpSym As System.Security.Cryptography.SymmetricAlgorithm = _
 System.Security.Cryptography.SymmetricAlgorithm.Create("Rijndael")
    '  Create the symmetric algorithm here so the various events can change '
    '  the properties.                                                     '
    Public Sub New()
        ReDimByteArrays() ' Initialises the byte arrays for faster creation later'
    End Sub

    ' Encrypt a file.'

    Public Function EncryptFile(ByVal _mKeys As String, ByVal _sFile As String) As Boolean
        Try
            'Check the file exists'
            If Not System.IO.File.Exists(_sFile) Then
                Return False
            End If
            ' Create an instance of the DES Crypto Service Provider'
            Dim d As New System.Security.Cryptography.DESCryptoServiceProvider

            'Set the secret key'
            d.Key = System.Text.Encoding.ASCII.GetBytes(_mKeys)

            'Set the initialization vector'
            d.IV = System.Text.Encoding.ASCII.GetBytes(_mKeys)

            'Create an IO file stream for reading the file being encrypted'
            Dim fsInFile As New System.IO.FileStream _
                (_sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)

            ' Create an IO file stream for writing the encrypted data to file'
            Dim fsOutFile As New System.IO.FileStream _
                (TempName(_sFile), System.IO.FileMode.Create, System.IO.FileAccess.Write)

            'Create a DES encryptor based on the key and IV'
            Dim desencrypt As System.Security.Cryptography.ICryptoTransform = d.CreateEncryptor

            ' Create a Crypto Stream that encrypts the data as it is '
            '  copied from one file to the next.                    '
            Dim csEncrypted As New System.Security.Cryptography.CryptoStream _
                (fsOutFile, desencrypt, System.Security.Cryptography.CryptoStreamMode.Write)

            'Read the unencrypted data from the input file and write it to the '
            '  output file as encrypted data.                                  '
            Dim abytBuffer(fsInFile.Length - 1) As Byte
            fsInFile.Read(abytBuffer, 0, abytBuffer.Length)
            csEncrypted.Write(abytBuffer, 0, abytBuffer.Length)

            'Close the streams and dispose the Crypto stream object'
            csEncrypted.Close()     'This also closes fsOutfile '
            fsInFile.Close()       'Still have to close this one '
            fsOutFile.Close()
            SwapFiles(False, _sFile)
            Return True
        Catch ex As Exception
            '将错误信息写入到文件中
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    '  Decrypt a file                                               '
    Public Function DecryptFile(ByVal _mKeys As String, ByVal _sFile As String) As Boolean
        Try
            '  Check the file exists                                    '
            If Not System.IO.File.Exists(_sFile) Then
                Return False
            End If

            'Create an instance of the Symmetric Provider'
            Dim d As New System.Security.Cryptography.DESCryptoServiceProvider

            'Set the secret key'
            d.Key = System.Text.Encoding.ASCII.GetBytes(_mKeys)

            'Set the initialization vector'
            d.IV = System.Text.Encoding.ASCII.GetBytes(_mKeys)

            '  Create an IO Stream for reading the file being decrypted and a Crypto    '
            '  handler for decrypting the data as it is read.                           '
            Dim fsInFile As New System.IO.FileStream _
                (_sFile, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim desdencrypt As System.Security.Cryptography.ICryptoTransform = d.CreateDecryptor
            Dim csDecrypted As New System.Security.Cryptography.CryptoStream _
            (fsInFile, desdencrypt, System.Security.Cryptography.CryptoStreamMode.Read)

            'Create an IO file stream for writing the file being decrypted'
            Dim fsOutFile As New System.IO.FileStream _
                (TempName(_sFile), System.IO.FileMode.Create, System.IO.FileAccess.Write)
            Try
                'Copy the bytes from the input file to the output file.  This '
                '  uses the Cryptostream handler to decrypt the data as it is read. '
                csDecrypted.CopyTo(fsOutFile)
                fsOutFile.Flush()
            Catch exCrypt As System.Security.Cryptography.CryptographicException
                Throw
                ' Handle bad password exception...'
            Finally
                'Close the streams whether there is an error or not'
                fsOutFile.Close()
                fsInFile.Close()
            End Try
            SwapFiles(True, _sFile)
            Return True
        Catch ex As Exception
            '将错误信息写入到文件中
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    '  Setup the byte arrays to receive the Key, Salt and Initialization    '
    '  Vector depending on the Symmetric Algorithm selected                 '
    '  In this demo we are using RijndaelManaged because it is the default  '
    '  algorithm and has the largest range of key sizes.  This is overkill  '
    '  for demonstration purposes, so you can change the algorithm to       '
    '  either the DESCryptoServiceProvider, RC2CryptoServiceProvider or     '
    '  TripleDESCryptoServiceProvider and the program will ReDim the Byte   '
    '  arrays to the correct sizes required.                                '
    Private Sub ReDimByteArrays()
        Try
            If crpSym.GetType Is GetType(System.Security.Cryptography.RijndaelManaged) Then
                ReDim abytKey(31)               ' Rijndael has the largest key size  '
                ReDim abytSalt(15)              ' and largest block size by default. '
                ReDim abytIV(15)
            Else                                ' The other algorithms all have 64-bit'
                ReDim abytKey(23)               ' bit keys...                          '
                ReDim abytSalt(11)
                ReDim abytIV(7)
                ' Because we dont know what type of Symmetric algorithm is being'
            End If                            '  used, this can be generalised for all    '
            Return
        Catch ex As Exception
            '将错误信息写入到文件中
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "60003", "", "")
        End Try
    End Sub

    '  If there was an error encrypting that resulted in an error where '
    '  we may have a dangling temp file, we delete it.                  '
    '  If there was no error we move the temp file to the new file.    '
    Private Sub SwapFiles(ByVal UseFileAccessWait As Boolean, ByVal _sFile As String)
        Try
            If UseFileAccessWait Then
                ' The file access must not be 'write only'...'
                WaitForExclusiveAccess(_sFile) ' Do this before we try to copy a file...'
            End If
            System.IO.File.Copy(TempName(_sFile), _sFile, True)

            System.IO.File.Delete(TempName(_sFile))
        Catch ex As Exception
            '将错误信息写入到文件中
            WriteErrorLogs(ex.ToString)
            Throw
        End Try
    End Sub

    Private Function TempName(ByVal _sFile As String) As String
        Return _sFile & ".tmp"
    End Function

    Private Sub WaitForExclusiveAccess(ByVal fullPath As String)
    End Sub


End Class
