' Stands in for bin\HaoZipC.exe, the command-line archive tool that ModCommon.winRar runs as
'   HaoZipC x "archive" -o"folder" -y
' x extracts every entry of a rar or zip archive (told apart by its content, not its name) into
' the folder with the paths it holds; -y overwrites files already there. Exit code 0 when all is
' extracted, 2 on a bad command line or a failed extraction.
Imports SharpCompress.Archives
Imports SharpCompress.Common

Module HaoZipC

    Function Main(ByVal args() As String) As Integer
        ' Started by a Windows path (bin\HaoZipC.exe), Mono looks for SharpCompress in the wrong
        ' folder: it is loaded from the folder this program is in.
        AddHandler AppDomain.CurrentDomain.AssemblyResolve, AddressOf FromOwnFolder
        Return Extract(args)
    End Function

    Private Function FromOwnFolder(ByVal sender As Object, ByVal e As ResolveEventArgs) As Reflection.Assembly
        ' Mono gives a Windows path as the program's location joined to the working folder
        ' ("/cwd/\root\bin\HaoZipC.exe"): the Windows part names the folder.
        Dim loc As String = Reflection.Assembly.GetExecutingAssembly().Location
        If loc.Contains("/\") Then loc = loc.Substring(loc.LastIndexOf("/\") + 1)
        Dim f As String = Path.Combine(Path.GetDirectoryName(LocalPath(loc)), New Reflection.AssemblyName(e.Name).Name & ".dll")
        Return If(File.Exists(f), Reflection.Assembly.LoadFrom(f), Nothing)
    End Function

    Private Function Extract(ByVal args() As String) As Integer
        Dim src As String = "", dest As String = "", overwrite As Boolean = False
        If args.Length < 2 OrElse args(0).ToLower <> "x" Then
            Console.Error.WriteLine("用法: HaoZipC x ""压缩文件"" -o""解压目录"" [-y]")
            Return 2
        End If
        For Each a As String In args.Skip(1)
            If a.StartsWith("-o") Then
                dest = a.Substring(2)
            ElseIf a = "-y" Then
                overwrite = True
            ElseIf src = "" Then
                src = a
            End If
        Next
        If dest = "" Then dest = Environment.CurrentDirectory
        Try
            src = LocalPath(src)
            dest = LocalPath(dest)
            Directory.CreateDirectory(dest)
            Using archive As IArchive = ArchiveFactory.Open(src)
                For Each entry As IArchiveEntry In archive.Entries.Where(Function(x) Not x.IsDirectory)
                    entry.WriteToDirectory(dest, New ExtractionOptions With {.ExtractFullPath = True, .Overwrite = overwrite})
                Next
            End Using
            Return 0
        Catch ex As Exception
            Console.Error.WriteLine(ex.Message)
            Return 2
        End Try
    End Function

    ' The callers write Windows paths ("\" separators); on another system they name the same place
    ' with its own separator.
    Private Function LocalPath(ByVal p As String) As String
        Return Path.GetFullPath(p.Replace("\"c, Path.DirectorySeparatorChar))
    End Function

End Module
