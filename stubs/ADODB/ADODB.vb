' Stands in for the ADODB interop assembly (Microsoft ActiveX Data Objects 2.x over COM), which
' does not exist here. Only what the program calls: Connection (Open, Close, State,
' ConnectionString, Execute, OpenSchema for the table list) and Recordset (Open, Fields.Count,
' Fields(i).Name/Value, EOF, MoveNext). Jet/ACE file sources (Access, Excel) open through the Jet
' stand-in of CommonClass (stubs/OleDb); a SQL Server, Oracle or ODBC source fails to open as an
' unreachable server does, with ADO's COMException.
Imports System.Data.Common
Imports System.Runtime.InteropServices
Imports CommonClass

Public Enum ObjectStateEnum
    adStateClosed = 0
    adStateOpen = 1
End Enum

Public Enum SchemaEnum
    adSchemaTables = 20
End Enum

Public Class Connection
    Private _cn As OleDbConnection

    Public Property ConnectionString As String = ""

    Public ReadOnly Property State As Integer
        Get
            Return If(_cn Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
        End Get
    End Property

    Public Sub Open(Optional ByVal ConnectionString As String = "", Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
        If _cn IsNot Nothing Then Throw New COMException("Operation is not allowed when the object is open.", &H800A0E79)
        If ConnectionString <> "" Then Me.ConnectionString = ConnectionString
        Dim b As New DbConnectionStringBuilder()
        b.ConnectionString = Me.ConnectionString
        Dim provider As String = If(b.ContainsKey("Provider"), CStr(b("Provider")), "").ToLower()
        If provider.StartsWith("microsoft.jet.oledb") OrElse provider.StartsWith("microsoft.ace.oledb") Then
            Dim cn As New OleDbConnection(Me.ConnectionString)
            Try
                cn.Open()
            Catch ex As Exception
                Throw New COMException(ex.Message, &H80004005)
            End Try
            _cn = cn
        ElseIf provider = "" AndAlso Not b.ContainsKey("Driver") AndAlso Not b.ContainsKey("DSN") Then
            Throw New COMException("[Microsoft][ODBC Driver Manager] Data source name not found and no default driver specified", &H80004005)
        ElseIf provider.Contains("ora") Then
            Throw New COMException("ORA-12541: TNS:no listener", &H80004005)
        Else
            Throw New COMException("[DBNETLIB][ConnectionOpen (Connect()).]SQL Server does not exist or access denied.", &H80004005)
        End If
    End Sub

    Public Sub Close()
        If _cn Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
        _cn.Close()
        _cn = Nothing
    End Sub

    ''' <summary>
    ''' A statement that returns no rows gives an open, empty Recordset here, so EOF is True; ADO
    ''' returns a closed one, whose EOF raises an error.
    ''' </summary>
    Public Function Execute(ByVal CommandText As String) As Recordset
        Dim rs As New Recordset()
        rs.Open(CommandText, Me)
        Return rs
    End Function

    ''' <summary>adSchemaTables: TABLE_NAME and TABLE_TYPE ("TABLE"/"VIEW") of each table.</summary>
    Public Function OpenSchema(ByVal Schema As SchemaEnum) As Recordset
        ' The Schema argument is ignored and the table list always comes back, whereas ADO returns
        ' the rowset the enum names.
        Return New Recordset(Opened().GetSchema("Tables"))
    End Function

    Friend Function Opened() As OleDbConnection
        If _cn Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
        Return _cn
    End Function
End Class

Public Class Recordset
    Private _t As DataTable
    Private _pos As Integer

    Public Sub New()
    End Sub

    Friend Sub New(ByVal t As DataTable)
        _t = t
    End Sub

    ''' <summary>
    ''' CursorType, LockType and Options are ignored, and ActiveConnection must be a Connection; ADO
    ''' also accepts a connection string there, which here ends in a COMException.
    ''' </summary>
    Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, Optional ByVal CursorType As Integer = -1, Optional ByVal LockType As Integer = -1, Optional ByVal Options As Integer = -1)
        Dim ds As New DataSet()
        Try
            Call New OleDbDataAdapter(New OleDbCommand(CStr(Source), CType(ActiveConnection, Connection).Opened())).Fill(ds)
        Catch ex As COMException
            Throw
        Catch ex As Exception
            Throw New COMException(ex.Message, &H80004005)
        End Try
        _t = If(ds.Tables.Count > 0, ds.Tables(0), New DataTable())
        _pos = 0
    End Sub

    Public ReadOnly Property Fields As Fields
        Get
            Return New Fields(Me)
        End Get
    End Property

    Public ReadOnly Property EOF As Boolean
        Get
            Return _pos >= Table.Rows.Count
        End Get
    End Property

    Public Sub MoveNext()
        If EOF Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted.", &H800A0BCD)
        _pos += 1
    End Sub

    Friend ReadOnly Property Table As DataTable
        Get
            If _t Is Nothing Then Throw New COMException("Operation is not allowed when the object is closed.", &H800A0E78)
            Return _t
        End Get
    End Property

    Friend ReadOnly Property Position As Integer
        Get
            Return _pos
        End Get
    End Property
End Class

Public Class Fields
    Private ReadOnly _rs As Recordset

    Friend Sub New(ByVal rs As Recordset)
        _rs = rs
    End Sub

    Public ReadOnly Property Count As Integer
        Get
            Return _rs.Table.Columns.Count
        End Get
    End Property

    ''' <summary>A field by its position or its name.</summary>
    Default Public ReadOnly Property Item(ByVal Index As Object) As Field
        Get
            ' An ordinal out of range throws IndexOutOfRangeException from DataColumnCollection,
            ' not ADO's COMException; only a missing name reaches the check below.
            Dim c As DataColumn = If(TypeOf Index Is String, _rs.Table.Columns(CStr(Index)), _rs.Table.Columns(CInt(Index)))
            If c Is Nothing Then Throw New COMException("Item cannot be found in the collection corresponding to the requested name or ordinal.", &H800A0CC1)
            Return New Field(_rs, c)
        End Get
    End Property
End Class

Public Class Field
    Private ReadOnly _rs As Recordset
    Private ReadOnly _c As DataColumn

    Friend Sub New(ByVal rs As Recordset, ByVal c As DataColumn)
        _rs = rs
        _c = c
    End Sub

    Public ReadOnly Property Name As String
        Get
            Return _c.ColumnName
        End Get
    End Property

    Public ReadOnly Property Value As Object
        Get
            If _rs.EOF Then Throw New COMException("Either BOF or EOF is True, or the current record has been deleted.", &H800A0BCD)
            Return _rs.Table.Rows(_rs.Position)(_c)
        End Get
    End Property
End Class
