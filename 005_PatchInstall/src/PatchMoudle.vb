''' <summary>
''' The patch folder: PatchInstall.exe runs from it, beside Version.txt, ReadMe.txt and Update\.
''' </summary>
Module PatchMoudle

    Public Function AppPath() As String
        Return My.Application.Info.DirectoryPath & "\"
    End Function

End Module
