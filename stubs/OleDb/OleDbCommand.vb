' Stands in for System.Data.OleDb.OleDbCommand, OleDbParameterCollection/OleDbParameter and
' OleDbDataAdapter (Mono does not implement them). The Access SQL a command carries is translated
' for SQLite (JetSql.vb) or run against the workbook of an Excel connection (JetExcel.vb);
' "?" parameters are bound by position, as OLE DB does, whatever their names.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Public Class OleDbCommand
    Inherits DbCommand

    Private _cn As OleDbConnection
    Private _tr As OleDbTransaction
    Private _text As String = ""
    Private _type As CommandType = CommandType.Text
    Private _timeout As Integer = 30
    Private ReadOnly _params As New OleDbParameterCollection()

    Public Sub New()
    End Sub

    Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
        _text = cmdText
        _cn = connection
    End Sub

    Public Overrides Property CommandText As String
        Get
            Return _text
        End Get
        Set(ByVal value As String)
            _text = If(value, "")
        End Set
    End Property

    ''' <summary>
    ''' CommandType is only stored. Every Execute method runs the text as SQL, so StoredProcedure
    ''' and TableDirect get no handling of their own here, unlike the real class.
    ''' </summary>
    Public Overrides Property CommandType As CommandType
        Get
            Return _type
        End Get
        Set(ByVal value As CommandType)
            _type = value
        End Set
    End Property

    Public Overrides Property CommandTimeout As Integer
        Get
            Return _timeout
        End Get
        Set(ByVal value As Integer)
            _timeout = value
        End Set
    End Property

    Public Shadows Property Connection As OleDbConnection
        Get
            Return _cn
        End Get
        Set(ByVal value As OleDbConnection)
            _cn = value
        End Set
    End Property

    Protected Overrides Property DbConnection As DbConnection
        Get
            Return _cn
        End Get
        Set(ByVal value As DbConnection)
            _cn = CType(value, OleDbConnection)
        End Set
    End Property

    Public Shadows Property Transaction As OleDbTransaction
        Get
            Return _tr
        End Get
        Set(ByVal value As OleDbTransaction)
            _tr = value
        End Set
    End Property

    Protected Overrides Property DbTransaction As DbTransaction
        Get
            Return _tr
        End Get
        Set(ByVal value As DbTransaction)
            _tr = CType(value, OleDbTransaction)
        End Set
    End Property

    Public Shadows ReadOnly Property Parameters As OleDbParameterCollection
        Get
            Return _params
        End Get
    End Property

    Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
        Get
            Return _params
        End Get
    End Property

    ''' <summary>
    ''' These start as False and None, where the real OleDbCommand starts with DesignTimeVisible
    ''' True and UpdatedRowSource Both.
    ''' </summary>
    Public Overrides Property DesignTimeVisible As Boolean
    Public Overrides Property UpdatedRowSource As UpdateRowSource

    ''' <summary>
    ''' Cancel and Prepare do nothing in this stub, while the real class passes them on to the
    ''' provider.
    ''' </summary>
    Public Overrides Sub Cancel()
    End Sub

    Public Overrides Sub Prepare()
    End Sub

    Protected Overrides Function CreateDbParameter() As DbParameter
        Return New OleDbParameter()
    End Function

    Public Overrides Function ExecuteNonQuery() As Integer
        Dim cn As OleDbConnection = OpenConnection()
        If cn.Excel IsNot Nothing Then Return cn.Excel.Execute(_text)
        Using c As SqliteCommand = SqliteCmd(cn, JetSql.Translate(_text))
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Public Overrides Function ExecuteScalar() As Object
        Using r As DbDataReader = ExecuteDbDataReader(CommandBehavior.Default)
            If r.Read() AndAlso r.FieldCount > 0 Then Return r.GetValue(0)
        End Using
        Return Nothing
    End Function

    ''' <summary>
    ''' The behavior argument is ignored, so CloseConnection leaves the connection open, unlike the
    ''' real class. All rows are read into a DataTable before the reader is returned. The
    ''' Transaction property is never checked or used.
    ''' </summary>
    Protected Overrides Function ExecuteDbDataReader(ByVal behavior As CommandBehavior) As DbDataReader
        Dim cn As OleDbConnection = OpenConnection()
        If cn.Excel IsNot Nothing Then Return cn.Excel.Query(_text).CreateDataReader()
        Dim sql As String = JetSql.Translate(_text)
        Using c As SqliteCommand = SqliteCmd(cn, sql), r As SqliteDataReader = c.ExecuteReader()
            Return JetSql.ResultTable(r, sql).CreateDataReader()
        End Using
    End Function

    Private Function OpenConnection() As OleDbConnection
        If _cn Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery: Connection property has not been initialized.")
        If _cn.State <> ConnectionState.Open Then Throw New InvalidOperationException("ExecuteNonQuery requires an open and available Connection. The connection's current state is closed.")
        Return _cn
    End Function

    ''' <summary>
    ''' Only each parameter's Value is passed, in list order. Direction, DbType and Size are
    ''' ignored, so output parameters get no value back, as they would from the real provider.
    ''' </summary>
    Private Function SqliteCmd(ByVal cn As OleDbConnection, ByVal sql As String) As SqliteCommand
        Dim c As New SqliteCommand(sql, cn.Db)
        c.CommandTimeout = _timeout
        For Each p As OleDbParameter In _params
            c.Parameters.Add(New SqliteParameter() With {.Value = JetSql.ParamValue(p.Value)})
        Next
        Return c
    End Function
End Class

Public Class OleDbParameter
    Inherits DbParameter

    Public Sub New()
    End Sub

    ''' <summary>
    ''' DbType stays Object whatever the value, where the real constructor infers the type from the
    ''' value.
    ''' </summary>
    Public Sub New(ByVal name As String, ByVal value As Object)
        ParameterName = name
        Me.Value = value
    End Sub

    Public Overrides Property DbType As DbType = DbType.Object
    Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
    Public Overrides Property IsNullable As Boolean = True
    Public Overrides Property ParameterName As String = ""
    Public Overrides Property Size As Integer
    Public Overrides Property SourceColumn As String = ""
    Public Overrides Property SourceColumnNullMapping As Boolean
    Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
    Public Overrides Property Value As Object

    Public Overrides Sub ResetDbType()
        DbType = DbType.Object
    End Sub
End Class

Public Class OleDbParameterCollection
    Inherits DbParameterCollection

    Private ReadOnly _list As New List(Of OleDbParameter)

    Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
        Dim p As New OleDbParameter(parameterName, value)
        _list.Add(p)
        Return p
    End Function

    Public Overrides ReadOnly Property Count As Integer
        Get
            Return _list.Count
        End Get
    End Property

    Public Overrides ReadOnly Property SyncRoot As Object
        Get
            Return _list
        End Get
    End Property

    Public Overrides Function Add(ByVal value As Object) As Integer
        _list.Add(CType(value, OleDbParameter))
        Return _list.Count - 1
    End Function

    Public Overrides Sub AddRange(ByVal values As Array)
        For Each v As Object In values
            Add(v)
        Next
    End Sub

    Public Overrides Sub Clear()
        _list.Clear()
    End Sub

    Public Overrides Function Contains(ByVal value As Object) As Boolean
        Return _list.Contains(TryCast(value, OleDbParameter))
    End Function

    Public Overrides Function Contains(ByVal value As String) As Boolean
        Return IndexOf(value) >= 0
    End Function

    Public Overrides Sub CopyTo(ByVal array As Array, ByVal index As Integer)
        CType(_list, ICollection).CopyTo(array, index)
    End Sub

    Public Overrides Function GetEnumerator() As IEnumerator
        Return _list.GetEnumerator()
    End Function

    Public Overrides Function IndexOf(ByVal value As Object) As Integer
        Return _list.IndexOf(TryCast(value, OleDbParameter))
    End Function

    Public Overrides Function IndexOf(ByVal parameterName As String) As Integer
        Return _list.FindIndex(Function(p) String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    Public Overrides Sub Insert(ByVal index As Integer, ByVal value As Object)
        _list.Insert(index, CType(value, OleDbParameter))
    End Sub

    Public Overrides Sub Remove(ByVal value As Object)
        _list.Remove(TryCast(value, OleDbParameter))
    End Sub

    Public Overrides Sub RemoveAt(ByVal index As Integer)
        _list.RemoveAt(index)
    End Sub

    Public Overrides Sub RemoveAt(ByVal parameterName As String)
        RemoveAt(IndexOf(parameterName))
    End Sub

    Protected Overrides Function GetParameter(ByVal index As Integer) As DbParameter
        Return _list(index)
    End Function

    Protected Overrides Function GetParameter(ByVal parameterName As String) As DbParameter
        Return _list(IndexOf(parameterName))
    End Function

    Protected Overrides Sub SetParameter(ByVal index As Integer, ByVal value As DbParameter)
        _list(index) = CType(value, OleDbParameter)
    End Sub

    Protected Overrides Sub SetParameter(ByVal parameterName As String, ByVal value As DbParameter)
        _list(IndexOf(parameterName)) = CType(value, OleDbParameter)
    End Sub
End Class

''' <summary>Fill(DataSet) from the select command; a closed connection is opened and closed again.</summary>
Public Class OleDbDataAdapter
    Inherits DbDataAdapter

    Public Sub New(ByVal selectCommand As OleDbCommand)
        Me.SelectCommand = selectCommand
    End Sub
End Class
