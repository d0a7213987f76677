' Stands in for JRO.JetEngine (Jet and Replication Objects), the COM class Access.vb creates by its
' ProgID to compact a Jet file. Here a Jet file is a SQLite file (stubs/OleDb): CompactDatabase
' writes a compacted copy of the source into the destination with VACUUM INTO. Mono has no COM
' activation (Type.GetTypeFromProgID throws), so GetTypeFromProgID below finds the class of the
' loaded assemblies that carries the ProgId. Compiled into CommonClass.
Imports System.Data.Common
Imports System.Runtime.InteropServices

Namespace JRO
    <ComVisible(True), ProgId("JRO.JetEngine")>
    Public Class JetEngine
        ''' <summary>Both arguments are Jet connection strings; the destination file must not exist yet.</summary>
        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal Destconnection As String)
            Dim b As New DbConnectionStringBuilder()
            b.ConnectionString = Destconnection
            Dim dest As String = OleDbConnection.LocalPath(CStr(b("Data Source")))
            If IO.File.Exists(dest) Then Throw New IO.IOException("Database '" & dest & "' already exists.")
            Using cn As New OleDbConnection(SourceConnection)
                cn.Open()
                Dim cmd As New OleDbCommand("VACUUM INTO ?", cn)
                cmd.Parameters.AddWithValue("@dest", dest)
                cmd.ExecuteNonQuery()
            End Using
        End Sub
    End Class
End Namespace

Public Module ProgIds
    ''' <summary>Type.GetTypeFromProgID for the stand-ins: the loaded class whose ProgId attribute is progID.</summary>
    Public Function GetTypeFromProgID(ByVal progID As String) As Type
        For Each a As Reflection.Assembly In AppDomain.CurrentDomain.GetAssemblies()
            Dim types() As Type
            Try
                types = a.GetExportedTypes()
            Catch ex As Exception
                Continue For  ' dynamic assemblies, or ones whose references are not loadable
            End Try
            For Each t As Type In types
                Dim p As ProgIdAttribute = CType(Attribute.GetCustomAttribute(t, GetType(ProgIdAttribute)), ProgIdAttribute)
                If p IsNot Nothing AndAlso String.Equals(p.Value, progID, StringComparison.OrdinalIgnoreCase) Then Return t
            Next
        Next
        Return Type.GetTypeFromProgID(progID)
    End Function
End Module
