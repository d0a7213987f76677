' Part of the Jet stand-in (see OleDbConnection.vb): a connection with "Extended Properties=
' Excel 8.0" (or ACE's "Excel 12.0 Xml") works on a real .xls (.xlsx) workbook through NPOI, as
' Jet's Excel driver does: a sheet is a table whose first row holds the column names.
'   CREATE TABLE [name] ([col] type, ...)       adds the sheet with its header row
'   INSERT INTO [name] ([col], ...) VALUES (...) adds a row below the last one
'   SELECT * FROM [name$] (or [name])           reads the sheet; a column whose cells are all
'                                               numbers comes back as Double, else as text
' The file is written after each statement, or at Commit inside a transaction; Rollback reloads it.
Imports System.Text.RegularExpressions
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.XSSF.UserModel

Friend Class JetExcel

    Private ReadOnly _file As String
    Private _book As IWorkbook
    Private _inTransaction As Boolean

    Private Shared ReadOnly CreateRx As New Regex("^\s*CREATE\s+TABLE\s+(\[[^\]]+\]|\S+)\s*\((.*)\)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly InsertRx As New Regex("^\s*INSERT\s+INTO\s+(\[[^\]]+\]|\S+)\s*\((.*?)\)\s*VALUES\s*\((.*)\)\s*;?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
    Private Shared ReadOnly SelectRx As New Regex("^\s*SELECT\s+\*\s+FROM\s+(\[[^\]]+\]|\S+)\s*;?\s*$", RegexOptions.IgnoreCase)

    Sub New(ByVal file As String)
        _file = file
        Load()
    End Sub

    Private Sub Load()
        If IO.File.Exists(_file) Then
            Using fs As New IO.FileStream(_file, IO.FileMode.Open, IO.FileAccess.Read)
                _book = WorkbookFactory.Create(fs)
            End Using
        ElseIf _file.EndsWith(".xlsx", StringComparison.OrdinalIgnoreCase) Then
            _book = New XSSFWorkbook()
        Else
            _book = New HSSFWorkbook()
        End If
    End Sub

    Private Sub Save()
        If _inTransaction Then Return
        Using fs As New IO.FileStream(_file, IO.FileMode.Create, IO.FileAccess.Write)
            _book.Write(fs)
        End Using
    End Sub

    Sub BeginTransaction()
        _inTransaction = True
    End Sub

    Sub Commit()
        _inTransaction = False
        Save()
    End Sub

    Sub Rollback()
        _inTransaction = False
        Load()
    End Sub

    Function Execute(ByVal sql As String) As Integer
        Dim m As Match = CreateRx.Match(sql)
        If m.Success Then
            Dim name As String = TableName(m.Groups(1).Value)
            If _book.GetSheet(name) IsNot Nothing Then Throw New InvalidOperationException("Table '" & name & "' already exists.")
            Dim header As IRow = _book.CreateSheet(name).CreateRow(0)
            Dim cols As List(Of String) = SplitList(m.Groups(2).Value)
            For c As Integer = 0 To cols.Count - 1
                header.CreateCell(c).SetCellValue(ColumnName(Regex.Replace(cols(c).Trim(), "\s+\w+(\(\d+\))?$", "")))
            Next
            Save()
            Return 0
        End If
        m = InsertRx.Match(sql)
        If m.Success Then
            Dim sheet As ISheet = GetSheet(m.Groups(1).Value)
            Dim names As List(Of String) = SplitList(m.Groups(2).Value)
            Dim values As List(Of String) = SplitList(m.Groups(3).Value)
            If names.Count <> values.Count Then Throw New InvalidOperationException("Number of query values and destination fields are not the same.")
            Dim header As IRow = sheet.GetRow(0)
            Dim row As IRow = sheet.CreateRow(sheet.LastRowNum + 1)
            For k As Integer = 0 To names.Count - 1
                Dim col As Integer = ColumnIndex(header, ColumnName(names(k)))
                Dim v As String = values(k).Trim()
                If v.StartsWith("'") Then
                    row.CreateCell(col).SetCellValue(v.Substring(1, v.Length - 2).Replace("''", "'"))
                ElseIf Not v.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then
                    ' Only quoted text, NULL and invariant-culture numbers are read; a Jet #date#
                    ' literal or an expression makes Double.Parse throw FormatException.
                    row.CreateCell(col).SetCellValue(Double.Parse(v, Globalization.CultureInfo.InvariantCulture))
                End If
            Next
            Save()
            Return 1
        End If
        Throw New InvalidOperationException("Syntax error in the statement for the Excel table: " & sql)
    End Function

    Function Query(ByVal sql As String) As DataTable
        Dim m As Match = SelectRx.Match(sql)
        ' Only SELECT * over one sheet is accepted; a column list, WHERE or ORDER BY is rejected
        ' here, though Jet runs them.
        If Not m.Success Then Throw New InvalidOperationException("Syntax error in the query for the Excel table: " & sql)
        Dim sheet As ISheet = GetSheet(m.Groups(1).Value)
        Dim dt As New DataTable(sheet.SheetName)
        Dim header As IRow = sheet.GetRow(0)
        If header Is Nothing Then Return dt
        Dim n As Integer = header.LastCellNum
        Dim numeric(n - 1) As Boolean
        ' Every data row is scanned to type a column, whereas Jet samples only the first rows and
        ' takes the majority type.
        For c As Integer = 0 To n - 1
            numeric(c) = True
            For r As Integer = 1 To sheet.LastRowNum
                Dim cell As ICell = If(sheet.GetRow(r) Is Nothing, Nothing, sheet.GetRow(r).GetCell(c))
                ' A date cell is numeric to NPOI, so a date column comes back as Double serial
                ' numbers, where Jet returns dates.
                If cell IsNot Nothing AndAlso cell.CellType <> CellType.Blank AndAlso cell.CellType <> CellType.Numeric Then numeric(c) = False
            Next
            Dim title As String = If(header.GetCell(c) Is Nothing, "", header.GetCell(c).ToString())
            dt.Columns.Add(If(title = "", "F" & (c + 1), title), If(numeric(c), GetType(Double), GetType(String)))
        Next
        For r As Integer = 1 To sheet.LastRowNum
            Dim row As IRow = sheet.GetRow(r)
            If row Is Nothing Then Continue For
            Dim dr As DataRow = dt.NewRow()
            Dim any As Boolean = False
            For c As Integer = 0 To n - 1
                Dim cell As ICell = row.GetCell(c)
                If cell Is Nothing OrElse cell.CellType = CellType.Blank Then Continue For
                dr(c) = If(numeric(c), CObj(cell.NumericCellValue), CObj(If(cell.CellType = CellType.String, cell.StringCellValue, cell.ToString())))
                any = True
            Next
            If any Then dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    Function SheetNames() As List(Of String)
        Dim names As New List(Of String)
        For i As Integer = 0 To _book.NumberOfSheets - 1
            names.Add(_book.GetSheetName(i))
        Next
        Return names
    End Function

    Private Function GetSheet(ByVal name As String) As ISheet
        Dim s As ISheet = _book.GetSheet(TableName(name))
        If s Is Nothing Then Throw New InvalidOperationException("The Microsoft Jet database engine could not find the object '" & TableName(name) & "'.")
        Return s
    End Function

    Private Shared Function TableName(ByVal s As String) As String
        Return ColumnName(s).TrimEnd("$"c)
    End Function

    Private Shared Function ColumnName(ByVal s As String) As String
        Return s.Trim().TrimStart("["c).TrimEnd("]"c)
    End Function

    Private Shared Function ColumnIndex(ByVal header As IRow, ByVal name As String) As Integer
        For c As Integer = 0 To header.LastCellNum - 1
            If header.GetCell(c) IsNot Nothing AndAlso String.Equals(header.GetCell(c).ToString(), name, StringComparison.OrdinalIgnoreCase) Then Return c
        Next
        Throw New InvalidOperationException("The INSERT INTO statement contains the unknown field name '" & name & "'.")
    End Function

    ''' <summary>Splits "a, 'b,c', [d]" at the commas outside quotes and brackets.</summary>
    Private Shared Function SplitList(ByVal s As String) As List(Of String)
        Dim parts As New List(Of String)
        Dim start As Integer = 0, inQuote As Boolean = False, inBracket As Boolean = False
        For i As Integer = 0 To s.Length - 1
            Select Case s(i)
                Case "'"c
                    If Not inBracket Then inQuote = Not inQuote
                Case "["c
                    If Not inQuote Then inBracket = True
                Case "]"c
                    If Not inQuote Then inBracket = False
                Case ","c
                    If Not inQuote AndAlso Not inBracket Then
                        parts.Add(s.Substring(start, i - start))
                        start = i + 1
                    End If
            End Select
        Next
        parts.Add(s.Substring(start))
        Return parts
    End Function
End Class
