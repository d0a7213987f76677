Imports System.Drawing.Printing

Namespace VBprinter
    ''' <summary>
    ''' Prints a DataTable as a ruled table under a title, over as many pages as it needs (the
    ''' cashier journals' and reports' list print).
    ''' </summary>
    Public Class DGVprint
        ''' <summary>
        ''' Used both as the print job's document name and as the bold 16-point title centered at
        ''' the top of every page.
        ''' </summary>
        Public Property MainTitle As String = ""
        ''' <summary>True: each column as wide as its widest text; False: all columns equally wide.</summary>
        Public Property AutoFormat As Boolean = True
        ''' <summary>Scales the columns so the table fills the printable width.</summary>
        Public Property ZoomToPaperWidth As Boolean = True
        ''' <summary>Rows grow to show wrapped text in full.</summary>
        Public Property AutoResizeRowHeight As Boolean = True
        ''' <summary>
        ''' Sets the vertical placement of text in every cell, header included: centered when True,
        ''' at the top of the cell when False.
        ''' </summary>
        Public Property IsDGVCellValignmentCenter As Boolean = True
        ''' <summary>Shades the header row.</summary>
        Public Property PrintBackColor As Boolean = False
        Public Property PaperLandscape As Boolean = False

        ''' <summary>
        ''' These fields are shared by Print, BeginPrint, PrintPage and the helpers. _row is the
        ''' index of the next data row to print and carries over between PrintPage calls, and _page
        ''' counts pages.
        ''' </summary>
        Private _dt As DataTable
        Private _subTitle As String = ""
        Private _font As Font
        Private _row As Integer
        Private _page As Integer
        ''' <summary>
        ''' Holds one width per column in page units. The widths are measured once per print run on
        ''' the first page and reused for every later page, so the columns line up.
        ''' </summary>
        Private _w() As Single

        ''' <summary>Prints _table: at once when _PrintDirect, else through the preview dialog.</summary>
        Public Sub Print(ByVal _table As DataTable, Optional ByVal _PrintDirect As Boolean = False, Optional ByVal _SubTitle As String = "", Optional ByVal _BodyFont As Font = Nothing)
            ' A null or column-less table prints nothing. A table with columns but no rows still
            ' prints the title and header on one page.
            If _table Is Nothing OrElse _table.Columns.Count = 0 Then Exit Sub
            _dt = _table
            _subTitle = _SubTitle
            _font = If(_BodyFont, New Font("宋体", 9))
            Using doc As New PrintDocument
                doc.DocumentName = MainTitle
                doc.DefaultPageSettings.Landscape = PaperLandscape
                ' Each print run raises BeginPrint before its first page, whether it is the
                ' preview's rendering or a print started from the preview, so every run starts
                ' again from row 0.
                AddHandler doc.BeginPrint, AddressOf BeginPrint
                AddHandler doc.PrintPage, AddressOf PrintPage
                If _PrintDirect Then
                    doc.Print()
                Else
                    Using dlg As New PrintPreviewDialog
                        dlg.Document = doc
                        CType(dlg, Form).WindowState = FormWindowState.Maximized
                        dlg.ShowDialog()
                    End Using
                End If
            End Using
        End Sub

        Private Sub BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)
            _row = 0
            _page = 0
            ' Clearing the widths makes the first page remeasure them against that run's Graphics
            ' and margins.
            _w = Nothing
        End Sub

        ''' <summary>
        ''' Cell text is empty for DBNull. Decimal, Double and Single get two decimals with group
        ''' separators, so 1234.5 gives 1,234.50 in a culture using commas. Dates become yyyy-MM-dd,
        ''' and anything else goes through ToString.
        ''' </summary>
        Private Function CellText(ByVal r As DataRow, ByVal c As Integer) As String
            If r.IsNull(c) Then Return ""
            Dim v As Object = r(c)
            If TypeOf v Is Decimal OrElse TypeOf v Is Double OrElse TypeOf v Is Single Then Return CDec(v).ToString("N2")
            If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd")
            Return v.ToString
        End Function

        ''' <summary>
        ''' DrawRow right-aligns these columns. Integer counts here, although CellText gives
        ''' integers no number formatting.
        ''' </summary>
        Private Function IsNumberColumn(ByVal c As Integer) As Boolean
            Dim t As Type = _dt.Columns(c).DataType
            Return t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) OrElse t Is GetType(Integer)
        End Function

        ''' <summary>
        ''' With AutoFormat, each width is the wider of the caption and every cell text, plus 6;
        ''' otherwise the margin width is split evenly. ZoomToPaperWidth then scales the widths by
        ''' the margin width over their sum, e.g. measured 100 and 200 become 106 and 206, and a
        ''' 624-wide margin area doubles them to 212 and 412.
        ''' </summary>
        Private Sub SetWidths(ByVal g As Graphics, ByVal _bounds As Rectangle)
            Dim n As Integer = _dt.Columns.Count
            ReDim _w(n - 1)
            For c As Integer = 0 To n - 1
                If AutoFormat Then
                    _w(c) = g.MeasureString(_dt.Columns(c).ColumnName, _font).Width
                    For Each r As DataRow In _dt.Rows
                        _w(c) = Math.Max(_w(c), g.MeasureString(CellText(r, c), _font).Width)
                    Next
                    ' The 6 covers the 2-unit inset DrawRow leaves on each side of the text, with
                    ' 2 to spare.
                    _w(c) += 6
                Else
                    _w(c) = CSng(_bounds.Width / n)
                End If
            Next
            Dim tSum As Single = 0
            For Each x As Single In _w : tSum += x : Next
            If ZoomToPaperWidth AndAlso tSum > 0 Then
                For c As Integer = 0 To n - 1 : _w(c) = _w(c) * _bounds.Width / tSum : Next
            End If
        End Sub

        ''' <summary>
        ''' A row is at least one font line plus 6 high. With AutoResizeRowHeight, each text is
        ''' measured wrapped to its column width minus the 4-unit inset (never below 1), and the
        ''' tallest result plus 6 wins.
        ''' </summary>
        Private Function RowHeight(ByVal g As Graphics, ByVal _texts() As String) As Single
            Dim h As Single = _font.GetHeight(g) + 6
            If AutoResizeRowHeight Then
                For c As Integer = 0 To _texts.Length - 1
                    h = Math.Max(h, g.MeasureString(_texts(c), _font, CInt(Math.Max(_w(c) - 4, 1))).Height + 6)
                Next
            End If
            Return h
        End Function

        Private Sub DrawRow(ByVal g As Graphics, ByVal _texts() As String, ByVal x As Single, ByVal y As Single, ByVal h As Single, ByVal _header As Boolean)
            Using sf As New StringFormat
                sf.LineAlignment = If(IsDGVCellValignmentCenter, StringAlignment.Center, StringAlignment.Near)
                For c As Integer = 0 To _texts.Length - 1
                    Dim rc As New RectangleF(x, y, _w(c), h)
                    If _header AndAlso PrintBackColor Then g.FillRectangle(Brushes.LightGray, rc)
                    g.DrawRectangle(Pens.Black, rc.X, rc.Y, rc.Width, rc.Height)
                    ' Header captions are centered, while body cells are right-aligned in numeric
                    ' columns and left-aligned otherwise.
                    sf.Alignment = If(_header, StringAlignment.Center, If(IsNumberColumn(c), StringAlignment.Far, StringAlignment.Near))
                    g.DrawString(_texts(c), _font, Brushes.Black, New RectangleF(rc.X + 2, rc.Y + 2, rc.Width - 4, rc.Height - 4), sf)
                    x += _w(c)
                Next
            End Using
        End Sub

        ''' <summary>
        ''' Draws one page: the title, the optional subtitle and the header row (repeated on every
        ''' page). Data rows follow from _row until the next one would cross the footer line, and
        ''' the page number comes last.
        ''' </summary>
        Private Sub PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs)
            Dim g As Graphics = e.Graphics
            Dim b As Rectangle = e.MarginBounds
            If _w Is Nothing Then SetWidths(g, b)
            _page += 1
            Dim y As Single = b.Top
            Using tf As New Font(_font.FontFamily, 16, FontStyle.Bold)
                Dim ts As SizeF = g.MeasureString(MainTitle, tf)
                g.DrawString(MainTitle, tf, Brushes.Black, b.Left + (b.Width - ts.Width) / 2, y)
                y += ts.Height + 4
            End Using
            If _subTitle <> "" Then
                g.DrawString(_subTitle, _font, Brushes.Black, b.Left, y)
                y += _font.GetHeight(g) + 4
            End If
            Dim tHead(_dt.Columns.Count - 1) As String
            For c As Integer = 0 To _dt.Columns.Count - 1 : tHead(c) = _dt.Columns(c).ColumnName : Next
            Dim hh As Single = RowHeight(g, tHead)
            DrawRow(g, tHead, b.Left, y, hh, True)
            y += hh
            ' One line plus 4 is kept free above the bottom margin for the page number, which is
            ' drawn just below this line.
            Dim tFoot As Single = b.Bottom - _font.GetHeight(g) - 4
            ' Counts the rows drawn on this page. Without it, a row taller than the whole free
            ' space would never be drawn and pages would be requested without end.
            Dim tDone As Integer = 0
            While _row < _dt.Rows.Count
                Dim tCells(_dt.Columns.Count - 1) As String
                For c As Integer = 0 To _dt.Columns.Count - 1 : tCells(c) = CellText(_dt.Rows(_row), c) : Next
                Dim h As Single = RowHeight(g, tCells)
                ' A row that does not fit goes to the next page, unless it is the page's first.
                If y + h > tFoot AndAlso tDone > 0 Then Exit While
                DrawRow(g, tCells, b.Left, y, h, False)
                y += h
                _row += 1
                tDone += 1
            End While
            g.DrawString("第 " & _page & " 页", _font, Brushes.Black, b.Left + b.Width / 2 - 20, tFoot + 2)
            e.HasMorePages = _row < _dt.Rows.Count
            If Not e.HasMorePages Then
                _row = 0
                _page = 0
            End If
        End Sub
    End Class
End Namespace
