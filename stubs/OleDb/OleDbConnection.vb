' Stands in for System.Data.OleDb.OleDbConnection and OleDbTransaction with the Jet 4.0 / ACE
' providers, which Mono does not implement (its OleDb classes throw NotImplementedException).
' A Jet data file (DATA.db, ini.db, *.EvnoVan, a user's *.DB) is a SQLite file here, opened through
' Mono.Data.Sqlite; "Extended Properties=Excel 8.0" opens a real .xls workbook (JetExcel.vb).
' The workgroup file, user and password parts of the connection string are accepted and ignored.
' No Namespace statement: the type binds in the root namespace of the project that compiles it,
' ahead of the file-level "Imports System.Data.OleDb".
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbConnection
    Inherits DbConnection

    Private _cs As String = ""
    Private _source As String = ""
    Friend Db As SqliteConnection
    Friend Excel As JetExcel

    Shared Sub New()
        JetSql.RegisterFunctions()
    End Sub

    Public Sub New()
    End Sub

    Public Sub New(ByVal connectionString As String)
        _cs = connectionString
    End Sub

    Public Overrides Property ConnectionString As String
        Get
            Return _cs
        End Get
        Set(ByVal value As String)
            If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The ConnectionString property can only be set on a closed connection.")
            _cs = If(value, "")
        End Set
    End Property

    Public Overrides ReadOnly Property State As ConnectionState
        Get
            Return If(Db Is Nothing AndAlso Excel Is Nothing, ConnectionState.Closed, ConnectionState.Open)
        End Get
    End Property

    Public Overrides ReadOnly Property DataSource As String
        Get
            Return _source
        End Get
    End Property

    Public Overrides ReadOnly Property Database As String
        Get
            Return ""
        End Get
    End Property

    Public Overrides ReadOnly Property ServerVersion As String
        Get
            ' This is a fixed text, where the real connection reports the version of the provider
            ' in use.
            Return "04.00.0000"
        End Get
    End Property

    Public Overrides Sub ChangeDatabase(ByVal databaseName As String)
        Throw New NotSupportedException("Jet has no databases to change to.")
    End Sub

    Public Overrides Sub Open()
        If State <> ConnectionState.Closed Then Throw New InvalidOperationException("The connection is already open.")
        Dim b As New DbConnectionStringBuilder()
        b.ConnectionString = _cs
        Dim provider As String = Part(b, "Provider").ToLower()
        If Not (provider.StartsWith("microsoft.jet.oledb") OrElse provider.StartsWith("microsoft.ace.oledb")) Then
            Throw New InvalidOperationException("The '" & Part(b, "Provider") & "' provider is not registered on the local machine.")
        End If
        _source = Part(b, "Data Source")
        Dim file As String = LocalPath(_source)
        If Part(b, "Extended Properties").ToLower().Contains("excel") Then
            Excel = New JetExcel(file)
            Return
        End If
        If _source = "" OrElse Not IO.File.Exists(file) Then Throw New IO.FileNotFoundException("Could not find file '" & _source & "'.", _source)
        Dim c As New SqliteConnection("Data Source=" & file & ";Version=3;FailIfMissing=True")
        c.Open()
        Db = c
    End Sub

    Public Overrides Sub Close()
        If Db IsNot Nothing Then
            Db.Dispose()
            Db = Nothing
        End If
        Excel = Nothing
    End Sub

    Public Shadows Function BeginTransaction() As OleDbTransaction
        Return BeginTransaction(IsolationLevel.ReadCommitted)
    End Function

    ''' <summary>
    ''' The level is only recorded and returned by IsolationLevel. The SQLite transaction begins at
    ''' its own default, whereas the real provider requests the given level.
    ''' </summary>
    Public Shadows Function BeginTransaction(ByVal level As IsolationLevel) As OleDbTransaction
        If State <> ConnectionState.Open Then Throw New InvalidOperationException("BeginTransaction requires an open connection.")
        Return New OleDbTransaction(Me, level)
    End Function

    Protected Overrides Function BeginDbTransaction(ByVal isolationLevel As IsolationLevel) As DbTransaction
        Return BeginTransaction(isolationLevel)
    End Function

    Public Shadows Function CreateCommand() As OleDbCommand
        Return New OleDbCommand("", Me)
    End Function

    Protected Overrides Function CreateDbCommand() As DbCommand
        Return CreateCommand()
    End Function

    ''' <summary>"Tables": TABLE_NAME and TABLE_TYPE (TABLE or VIEW) of each table; a workbook's sheets as "Name$".</summary>
    Public Overrides Function GetSchema(ByVal collectionName As String) As DataTable
        ' Only the "Tables" collection exists here, and it has two columns. The real provider
        ' offers more collections, and its Tables result also has TABLE_CATALOG, TABLE_SCHEMA,
        ' DESCRIPTION and other columns.
        If Not String.Equals(collectionName, "Tables", StringComparison.OrdinalIgnoreCase) Then Throw New ArgumentException("The requested collection (" & collectionName & ") is not defined.")
        If State <> ConnectionState.Open Then Throw New InvalidOperationException("Invalid operation. The connection is closed.")
        Dim t As New DataTable("Tables")
        t.Columns.Add("TABLE_NAME", GetType(String))
        t.Columns.Add("TABLE_TYPE", GetType(String))
        If Excel IsNot Nothing Then
            For Each name As String In Excel.SheetNames()
                t.Rows.Add(name & "$", "TABLE")
            Next
        Else
            Using c As New SqliteCommand("SELECT name, upper(type) FROM sqlite_master WHERE type IN ('table', 'view') AND name NOT LIKE 'sqlite%' ORDER BY name", Db)
                Using r As SqliteDataReader = c.ExecuteReader()
                    While r.Read()
                        t.Rows.Add(r.GetString(0), r.GetString(1))
                    End While
                End Using
            End Using
        End If
        Return t
    End Function

    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Disposing only closes: ModCommon gives a disposed connection a new string and opens it.
        If disposing Then Close()
        MyBase.Dispose(disposing)
    End Sub

    Private Shared Function Part(ByVal b As DbConnectionStringBuilder, ByVal key As String) As String
        Dim v As Object = Nothing
        If b.TryGetValue(key, v) AndAlso v IsNot Nothing Then Return CStr(v).Trim()
        Return ""
    End Function

    ''' <summary>A path written the Windows way (ini\DATA.db) as the file system here names it.</summary>
    Friend Shared Function LocalPath(ByVal p As String) As String
        If IO.Path.DirectorySeparatorChar = "/"c Then p = p.Replace("\"c, "/"c)
        Return p
    End Function
End Class

Public Class OleDbTransaction
    Inherits DbTransaction

    Private _cn As OleDbConnection
    Private _level As IsolationLevel
    Private _tr As SqliteTransaction

    Friend Sub New(ByVal cn As OleDbConnection, ByVal level As IsolationLevel)
        _cn = cn
        _level = level
        If cn.Db IsNot Nothing Then
            _tr = cn.Db.BeginTransaction()
        Else
            cn.Excel.BeginTransaction()
        End If
    End Sub

    Public Shadows ReadOnly Property Connection As OleDbConnection
        Get
            Return _cn
        End Get
    End Property

    Protected Overrides ReadOnly Property DbConnection As DbConnection
        Get
            Return _cn
        End Get
    End Property

    Public Overrides ReadOnly Property IsolationLevel As IsolationLevel
        Get
            Return _level
        End Get
    End Property

    Public Overrides Sub Commit()
        If _tr IsNot Nothing Then _tr.Commit() Else _cn.Excel.Commit()
        _cn = Nothing
    End Sub

    Public Overrides Sub Rollback()
        If _tr IsNot Nothing Then _tr.Rollback() Else _cn.Excel.Rollback()
        _cn = Nothing
    End Sub
End Class
