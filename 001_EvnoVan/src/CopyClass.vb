Imports System.IO
Imports System.Threading
Imports CommonClass.ModCommon
''' <summary>
''' Worker for the template backup and restore screens: CopyFiles copies every file and sub folder
''' of FromPath into ToPath, GetCountData counts them. Each runs on its own thread and reports to
''' the owning form's CopyThreadMessage / CountThreadMessage on the form's thread; the last report
''' carries the message "END".
''' </summary>
Public Class CopyClass
    Public Enum eType
        eBackUp
        eRestore
    End Enum

    Private mOwner As Form
    Public FromPath As String = ""
    Public ToPath As String = ""
    ''' <summary>
    ''' Set by the caller when the copy starts.
    ''' </summary>
    Public StartDateTime As Date = Date.Now
    Private mCopied As Long
    Private mFiles As Long
    Private mFolders As Long

    Public Sub New(ByVal owner As Form)
        mOwner = owner
    End Sub

    Public Sub CopyFiles()
        Try
            mCopied = 0
            CopyFolder(New DirectoryInfo(FromPath), ToPath)
            Report("CopyThreadMessage", Thread.CurrentThread.Name, mCopied, "END")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub CopyFolder(ByVal src As DirectoryInfo, ByVal dest As String)
        If Not Directory.Exists(dest) Then Directory.CreateDirectory(dest)
        For Each f As FileInfo In src.GetFiles()
            f.CopyTo(Path.Combine(dest, f.Name), True)
            mCopied += 1
            Report("CopyThreadMessage", Thread.CurrentThread.Name, mCopied, f.Name)
        Next
        For Each d As DirectoryInfo In src.GetDirectories()
            CopyFolder(d, Path.Combine(dest, d.Name))
        Next
    End Sub

    Public Sub GetCountData()
        Try
            mFiles = 0 : mFolders = 0
            CountFolder(New DirectoryInfo(FromPath))
            Report("CountThreadMessage", Thread.CurrentThread.Name, mFiles, mFiles, mFolders, "END")
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub CountFolder(ByVal src As DirectoryInfo)
        mFiles += src.GetFiles().Length
        For Each d As DirectoryInfo In src.GetDirectories()
            mFolders += 1
            Report("CountThreadMessage", Thread.CurrentThread.Name, mFiles, 0L, mFolders, "")
            CountFolder(d)
        Next
    End Sub

    ''' <summary>
    ''' Calls the owner's handler on the owner's thread; a closed owner stops the reports.
    ''' </summary>
    Private Sub Report(ByVal method As String, ByVal ParamArray args() As Object)
        If mOwner Is Nothing OrElse mOwner.IsDisposed Then Exit Sub
        mOwner.Invoke(New MethodInvoker(Sub() CallByName(mOwner, method, CallType.Method, args)))
    End Sub
End Class
