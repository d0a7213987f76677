Imports System.IO

''' <summary>
''' The install folder and the archive tool for the updater, which runs from the install's bin\.
''' </summary>
Module UpdateMoudle

    ''' <summary>
    ''' The install root: the folder above bin\, ending in "\".
    ''' </summary>
    Public Function AppPath() As String
        Dim _path As String = Directory.GetParent(My.Application.Info.DirectoryPath).FullName
        If Strings.Right(_path, 1) <> "\" AndAlso Strings.Right(_path, 1) <> "/" Then _path &= "\"
        Return _path
    End Function

    ''' <summary>
    ''' Extracts an archive through bin\HaoZipC.exe (CommonClass.ModCommon.winRar under this
    ''' install's root).
    ''' </summary>
    Public Function winRar(ByVal _sourcefilePath As String, ByVal ExtractToPath As String) As Boolean
        ModCommon.MainPath = Replace(AppPath(), "/", "\")
        Return ModCommon.winRar(_sourcefilePath, ExtractToPath)
    End Function

End Module
