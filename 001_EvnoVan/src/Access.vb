Imports System.Data.OleDb
Imports System.Runtime.InteropServices.Marshal
Imports CommonClass

Public Class Access

    ''' <summary>
    ''' Compacts the Jet file into a temporary copy and replaces the original with it. Any exception
    ''' is logged and gives False.
    ''' </summary>
    Function CompactDatabase(ByVal strFile As String) As Boolean
        Try
            Dim ControlItem As String() = IO.Path.GetFileName(strFile).Split(".")
            If ControlItem.Length = 0 Then
                Return False
            End If
            ' The part after the first dot of the file name picks the connection set. "db" means
            ' the main connections; anything else means the temp ones. For example, "notes.db"
            ' gives "db".
            If ControlItem(1) = "db" Then
                ' Jet needs exclusive access to compact, so this file's connections are closed
                ' before compacting.
                ModCommon.CloseDataConnections()
            Else
                ModCommon.CloseTempConnections()
            End If
            ' {0} is filled once with the source path and once with the destination path.
            Dim connString As Object = "Provider=Microsoft.Jet.OLEDB.4.0;Data Source={0};" _
               & "Jet OLEDB:System Database=" + dbSysTFile + ";User ID=administrator;Password=YOUR_PASSWORD;"
            Dim newFileName As String = _
             IO.Path.GetTempFileName.Replace(".tmp", ".mdb")
            Dim args() As Object = _
            {String.Format(connString, strFile), String.Format(connString, newFileName)}
            ' JRO is late-bound through its ProgID, so the project needs no interop reference.
            ' CommonClass's GetTypeFromProgID finds the stand-in (stubs/JRO): Mono has no COM.
            Dim obj As Object = _
            Activator.CreateInstance(GetTypeFromProgID("JRO.JetEngine"))
            obj.GetType. _
        InvokeMember("CompactDatabase", Reflection.BindingFlags.InvokeMethod, Nothing, obj, args)
            ' File.Move throws if the target exists, so the original is deleted before the
            ' compacted copy is moved in.
            IO.File.Delete(strFile)
            IO.File.Move(newFileName, strFile)
            If IsComObject(obj) Then ReleaseComObject(obj)
            obj = Nothing
            If ControlItem(1) = "db" Then
                OpenConnections(strFile, ModCommon.ConnType.DATA)
                ' For the main file, the schema version check decides the result.
                If CheckDBVer(strFile) Then
                    Return True
                Else
                    Return False
                End If
            Else
                OpenConnections(strFile, ModCommon.ConnType.Template)
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

End Class
