' Part of the Jet stand-in (see OleDbConnection.vb): the Access SQL the program sends, made into
' SQLite SQL with Jet's meaning, and the Jet functions it calls (registered with SQLite).
'   TOP n -> LIMIT n (at the end of its own SELECT); #date# -> 'yyyy-MM-dd[ HH:mm:ss]';
'   True/False -> -1/0; IsNull(x) -> JetIsNull(x); @@IDENTITY -> last_insert_rowid() (per connection); & -> ||;
'   "text" -> 'text'; Year()/Month() compared with a quoted number -> compared with the number;
'   LIKE '..[x]..' (ModCommon.EscapeLikeValue) -> LIKE '..\x..' ESCAPE '\';
'   a quoted VB date text ('2024/1/5 9:30:00', '01/05/2024') -> the ISO text the data holds;
'   a time alone ('12:00:00 AM') is that time on Jet's day zero, 1899-12-30.
' Functions: IsNull(x), iif(c,a,b) (Jet: text that is not a number counts as true, Null as
' false, and all three arguments are evaluated), Year, Month, UCase, Format(v, fmt).
' Results name a column that two tables of a join give as Jet does: "alias.column".
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Module JetSql

    Private ReadOnly DateShape As New Regex("^(\d{4}[-/]\d{1,2}[-/]\d{1,2}|\d{1,2}/\d{1,2}/\d{4})( +\d{1,2}:\d{1,2}(:\d{1,2}(\.\d+)?)?( *[AP]M)?)?$", RegexOptions.IgnoreCase)
    Private ReadOnly TimeShape As New Regex("^\d{1,2}:\d{1,2}:\d{1,2}( *[AP]M)?$", RegexOptions.IgnoreCase)
    Private ReadOnly QuotedYearMonth As New Regex("\b(year|month)(\s*\([^()]*\)\s*(?:<>|<=|>=|=|<|>)\s*)'(\d+)'", RegexOptions.IgnoreCase)
    Private ReadOnly DateFormats() As String = {"yyyy-M-d", "yyyy-M-d H:m", "yyyy-M-d H:m:s", "yyyy/M/d", "yyyy/M/d H:m", "yyyy/M/d H:m:s", "M/d/yyyy", "M/d/yyyy H:m:s", "M/d/yyyy h:m:s tt", "M/d/yyyy H:m"}

    Private _registered As Boolean

    Sub RegisterFunctions()
        If _registered Then Return
        _registered = True
        For Each t As Type In {GetType(JetIsNull), GetType(JetIif), GetType(JetYear), GetType(JetMonth), GetType(JetUCase), GetType(JetFormat)}
            SqliteFunction.RegisterFunction(t)
        Next
    End Sub

    ''' <summary>The text as a date when it is written as one (ISO, VB's Date text of this culture, US order, or a time alone).</summary>
    Function ParseDate(ByVal s As String, ByRef d As Date) As Boolean
        s = s.Trim()
        If TimeShape.IsMatch(s) AndAlso Date.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, d) Then
            d = New Date(1899, 12, 30).Add(d.TimeOfDay)
            Return True
        End If
        If Not DateShape.IsMatch(s) Then Return False
        Return Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) _
            OrElse Date.TryParseExact(s, DateFormats, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d)
    End Function

    ''' <summary>The form dates are kept in: 'yyyy-MM-dd' for a whole day, else with the time.</summary>
    Function IsoDate(ByVal d As Date) As String
        If d.TimeOfDay = TimeSpan.Zero Then Return d.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
        Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A parameter value as Jet would store it: dates as ISO text, Yes/No as -1/0.</summary>
    Function ParamValue(ByVal v As Object) As Object
        If v Is Nothing Then Return DBNull.Value
        If TypeOf v Is Date Then Return IsoDate(CDate(v))
        If TypeOf v Is Boolean Then Return If(CBool(v), -1, 0)
        Return v
    End Function

    Function Translate(ByVal sql As String) As String
        Dim o As New StringBuilder(sql.Length + 16)
        Dim limits As New Dictionary(Of Integer, String)  ' paren depth -> pending "LIMIT n"
        Dim depth As Integer = 0
        Dim prevWord As String = "", lastWord As String = ""
        Dim i As Integer = 0
        While i < sql.Length
            Dim ch As Char = sql(i)
            If ch = "'"c OrElse ch = """"c Then
                Dim j As Integer = i + 1
                Dim sb As New StringBuilder()
                While j < sql.Length
                    If sql(j) = ch Then
                        If j + 1 < sql.Length AndAlso sql(j + 1) = ch Then
                            sb.Append(ch) : j += 2 : Continue While
                        End If
                        Exit While
                    End If
                    sb.Append(sql(j)) : j += 1
                End While
                Dim s As String = sb.ToString()
                Dim d As Date
                If lastWord = "LIKE" AndAlso s.Contains("[") Then
                    o.Append(Quote(LikePattern(s))).Append(" ESCAPE '\'")
                ElseIf ParseDate(s, d) Then
                    o.Append(Quote(IsoDate(d)))
                Else
                    o.Append(Quote(s))
                End If
                i = j + 1
                lastWord = ""
                Continue While
            End If
            If ch = "#"c Then
                Dim j As Integer = sql.IndexOf("#"c, i + 1)
                Dim d As Date
                If j > i AndAlso j - i < 32 AndAlso ParseDate(sql.Substring(i + 1, j - i - 1), d) Then
                    o.Append(Quote(IsoDate(d)))
                    i = j + 1
                    Continue While
                End If
            End If
            If ch = "["c Then
                Dim j As Integer = sql.IndexOf("]"c, i)
                If j < 0 Then j = sql.Length - 1
                o.Append(sql, i, j - i + 1)
                i = j + 1
                lastWord = ""
                Continue While
            End If
            If Char.IsLetter(ch) OrElse ch = "_"c OrElse (ch = "@"c AndAlso sql.Substring(i).StartsWith("@@IDENTITY", StringComparison.OrdinalIgnoreCase)) Then
                Dim j As Integer = i + 1
                While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "@"c)
                    j += 1
                End While
                Dim w As String = sql.Substring(i, j - i)
                Dim u As String = w.ToUpperInvariant()
                Dim m As Match = Regex.Match(sql.Substring(j), "^\s+(\d+)\b")
                If u = "TOP" AndAlso (lastWord = "SELECT" OrElse lastWord = "DISTINCT") AndAlso m.Success Then
                    limits(depth) = " LIMIT " & m.Groups(1).Value
                    j += m.Length
                ElseIf u = "TRUE" AndAlso prevWord <> "." Then
                    o.Append("-1")
                ElseIf u = "FALSE" AndAlso prevWord <> "." Then
                    o.Append("0")
                ElseIf u = "ISNULL" AndAlso Regex.IsMatch(sql.Substring(j), "^\s*\(") Then
                    o.Append("JetIsNull")  ' ISNULL is an operator word in SQLite
                ElseIf u = "@@IDENTITY" Then
                    o.Append("last_insert_rowid()")
                Else
                    o.Append(w)
                End If
                lastWord = u
                prevWord = u
                i = j
                Continue While
            End If
            Select Case ch
                Case "("c
                    depth += 1
                Case ")"c
                    If limits.ContainsKey(depth) Then
                        o.Append(limits(depth))
                        limits.Remove(depth)
                    End If
                    depth -= 1
                Case "&"c
                    o.Append("||")
                    i += 1
                    lastWord = ""
                    Continue While
            End Select
            If Not Char.IsWhiteSpace(ch) Then lastWord = ""
            prevWord = ch.ToString()
            o.Append(ch)
            i += 1
        End While
        Dim r As String = o.ToString().TrimEnd()
        If limits.ContainsKey(0) Then
            Dim semi As Boolean = r.EndsWith(";")
            If semi Then r = r.Substring(0, r.Length - 1)
            r &= limits(0) & If(semi, ";", "")
        End If
        Return QuotedYearMonth.Replace(r, "$1$2$3")
    End Function

    ''' <summary>
    ''' The rows of a query with Jet's column names: a name that more than one table of the query
    ''' gives (SELECT * over a join) becomes "alias.column", e.g. a.FID and c.FID.
    ''' </summary>
    Function ResultTable(ByVal r As SqliteDataReader, ByVal sql As String) As DataTable
        Dim t As New DataTable()
        Dim names(r.FieldCount - 1) As String
        For i As Integer = 0 To names.Length - 1
            names(i) = r.GetName(i)
        Next
        Dim given() As String = CType(names.Clone(), String())
        Dim schema As DataTable = Nothing
        For i As Integer = 0 To names.Length - 1
            Dim n As String = given(i)
            If Array.FindAll(given, Function(x) String.Equals(x, n, StringComparison.OrdinalIgnoreCase)).Length > 1 Then
                If schema Is Nothing Then schema = r.GetSchemaTable()
                Dim tbl As String = If(TypeOf schema.Rows(i)("BaseTableName") Is String, CStr(schema.Rows(i)("BaseTableName")), "")
                If tbl <> "" Then names(i) = TableAlias(sql, tbl) & "." & n
            End If
        Next
        For i As Integer = 0 To names.Length - 1
            Dim n As String = names(i), k As Integer = 0
            While t.Columns.Contains(n)
                k += 1 : n = names(i) & k
            End While
            t.Columns.Add(n, r.GetFieldType(i))
        Next
        Dim values(names.Length - 1) As Object
        While r.Read()
            r.GetValues(values)
            t.Rows.Add(values)
        End While
        Return t
    End Function

    ''' <summary>The alias a query gives a table ("S_CNAcct a" gives a), else the table's name.</summary>
    Private Function TableAlias(ByVal sql As String, ByVal table As String) As String
        Dim m As Match = Regex.Match(sql, "\b" & Regex.Escape(table) & "\]?\s+(?:AS\s+)?(?!(?:ON|LEFT|RIGHT|INNER|OUTER|CROSS|JOIN|WHERE|ORDER|GROUP|HAVING|UNION|LIMIT)\b)([A-Za-z_]\w*)", RegexOptions.IgnoreCase)
        Return If(m.Success, m.Groups(1).Value, table)
    End Function

    Private Function Quote(ByVal s As String) As String
        Return "'" & s.Replace("'", "''") & "'"
    End Function

    ''' <summary>Jet's [x] (one literal character) as SQLite's escape form.</summary>
    Private Function LikePattern(ByVal s As String) As String
        Dim sb As New StringBuilder()
        Dim i As Integer = 0
        While i < s.Length
            If s(i) = "["c AndAlso i + 2 < s.Length AndAlso s(i + 2) = "]"c Then
                Dim c As Char = s(i + 1)
                If c = "%"c OrElse c = "_"c OrElse c = "\"c Then sb.Append("\"c)
                sb.Append(c)
                i += 3
            Else
                If s(i) = "\"c Then sb.Append("\"c)
                sb.Append(s(i))
                i += 1
            End If
        End While
        Return sb.ToString()
    End Function

    ''' <summary>Jet's truth of a value: Null is false, numbers and number text by value, other text true.</summary>
    Function Truth(ByVal v As Object) As Boolean
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
        If TypeOf v Is String Then
            Dim s As String = CStr(v).Trim()
            Dim n As Double
            If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return n <> 0
            If s.Equals("False", StringComparison.OrdinalIgnoreCase) OrElse s = "" Then Return False
            Return True
        End If
        If TypeOf v Is Byte() Then Return True
        Return Convert.ToDouble(v) <> 0
    End Function

    Function ToDate(ByVal v As Object, ByRef d As Date) As Boolean
        If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
        If TypeOf v Is Date Then d = CDate(v) : Return True
        Return ParseDate(CStr(v), d)
    End Function
End Module

<SqliteFunction(Name:="JetIsNull", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetIsNull
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(args(0) Is Nothing OrElse TypeOf args(0) Is DBNull, -1, 0)
    End Function
End Class

<SqliteFunction(Name:="iif", Arguments:=3, FuncType:=FunctionType.Scalar)>
Friend Class JetIif
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Return If(JetSql.Truth(args(0)), args(1), args(2))
    End Function
End Class

<SqliteFunction(Name:="Year", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetYear
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d As Date
        If JetSql.ToDate(args(0), d) Then Return CLng(d.Year)
        Return Nothing
    End Function
End Class

<SqliteFunction(Name:="Month", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetMonth
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        Dim d As Date
        If JetSql.ToDate(args(0), d) Then Return CLng(d.Month)
        Return Nothing
    End Function
End Class

<SqliteFunction(Name:="UCase", Arguments:=1, FuncType:=FunctionType.Scalar)>
Friend Class JetUCase
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return Nothing
        Return CStr(args(0)).ToUpperInvariant()
    End Function
End Class

<SqliteFunction(Name:="Format", Arguments:=2, FuncType:=FunctionType.Scalar)>
Friend Class JetFormat
    Inherits SqliteFunction
    Public Overrides Function Invoke(ByVal args() As Object) As Object
        If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return Nothing
        Dim d As Date
        If JetSql.ToDate(args(0), d) Then Return d.ToString(CStr(args(1)), CultureInfo.InvariantCulture)
        If TypeOf args(0) Is String Then Return CStr(args(0))
        Return Convert.ToDouble(args(0)).ToString(CStr(args(1)), CultureInfo.InvariantCulture)
    End Function
End Class
