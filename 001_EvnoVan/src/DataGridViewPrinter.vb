Imports System.Drawing.Printing
Imports CommonClass.ModCommon

Namespace DemandPrint
    ''' <summary>
    ''' 按表格的显示样式打印 DataGridView：标题、列头、可见列（按显示顺序）、各页页码，
    ''' 最后一页之后附加自定义文字（DefineString）、记录数（IsShowCount），每页底部附加 BottomInfo。
    ''' 每打印一页调用一次 DrawDataGridView，返回 True 表示还有下一页。
    ''' </summary>
    Public Class DataGridViewPrinter
        ''' <summary>
        ''' The grid is read again on every page, so its rows, styles and fonts are taken as they
        ''' are when each page is drawn.
        ''' </summary>
        Private ReadOnly mGrid As DataGridView
        Private ReadOnly mDoc As PrintDocument
        Private ReadOnly mCenter As Boolean
        Private ReadOnly mWithTitle As Boolean
        Private ReadOnly mTitle As String
        Private ReadOnly mTitleFont As Font
        Private ReadOnly mTitleColor As Color
        Private ReadOnly mWithPaging As Boolean
        ''' <summary>
        ''' mCols and mWidths are parallel lists built by InitColumns on a job's first page, so
        ''' index i in both refers to the same column.
        ''' </summary>
        Private mCols As List(Of DataGridViewColumn)
        Private mWidths As List(Of Single)
        ''' <summary>
        ''' Index of the next grid row to print; it carries over between calls so each page resumes
        ''' where the previous one stopped.
        ''' </summary>
        Private mRow As Integer = 0
        ''' <summary>
        ''' Number of the page just drawn; 0 means the next call starts a new job, which rebuilds
        ''' the columns and resets mRow and mTailDone.
        ''' </summary>
        Private mPage As Integer = 0
        ''' <summary>
        ''' Set once the tail text has been drawn, or when there is none, so that an extra page
        ''' never repeats it.
        ''' </summary>
        Private mTailDone As Boolean = False

        Public Property IsShowCount As Boolean = False
        Public Property DefineString As String = ""
        Public Property BottomInfo As String = ""

        Public Sub New(ByVal aDataGridView As DataGridView, ByVal aPrintDocument As PrintDocument, ByVal CenterOnPage As Boolean, ByVal WithTitle As Boolean, ByVal aTitleText As String, ByVal aTitleFont As Font, ByVal aTitleColor As Color, ByVal WithPaging As Boolean)
            mGrid = aDataGridView
            mDoc = aPrintDocument
            mCenter = CenterOnPage
            mWithTitle = WithTitle
            mTitle = aTitleText
            mTitleFont = aTitleFont
            mTitleColor = aTitleColor
            mWithPaging = WithPaging
        End Sub

        '可打印的行（不含新增行）
        Private Function RowCount() As Integer
            Dim n As Integer = mGrid.Rows.Count
            ' When AllowUserToAddRows is on, the last row is the new-row placeholder and is left
            ' out; the n > 0 check keeps the count from going below zero.
            If mGrid.AllowUserToAddRows AndAlso n > 0 Then n -= 1
            Return n
        End Function

        '取可见列（按显示顺序），列宽超出纸宽时按比例缩小
        Private Sub InitColumns(ByVal pageWidth As Single)
            mCols = New List(Of DataGridViewColumn)
            For Each c As DataGridViewColumn In mGrid.Columns
                If c.Visible Then mCols.Add(c)
            Next
            ' mGrid.Columns enumerates by Index, so sorting by DisplayIndex makes reordered
            ' columns print in their on-screen order.
            mCols.Sort(Function(a, b) a.DisplayIndex.CompareTo(b.DisplayIndex))
            Dim total As Single = 0
            For Each c As DataGridViewColumn In mCols
                total += c.Width
            Next
            Dim k As Single = 1
            ' Only tables wider than the paper shrink: columns totalling 1000 on a 700-wide page
            ' give k = 0.7, so a 200-wide column prints at 140; narrower tables keep their widths.
            If total > pageWidth AndAlso total > 0 Then k = pageWidth / total
            mWidths = New List(Of Single)
            For Each c As DataGridViewColumn In mCols
                mWidths.Add(c.Width * k)
            Next
        End Sub

        ''' <summary>
        ''' Only the horizontal part of the grid alignment is used, and text is always centred
        ''' vertically; LineLimit drops partly visible lines and the ellipsis marks text that was
        ''' cut.
        ''' </summary>
        Private Shared Function CellFormat(ByVal align As DataGridViewContentAlignment) As StringFormat
            Dim sf As New StringFormat(StringFormatFlags.LineLimit)
            sf.Trimming = StringTrimming.EllipsisCharacter
            sf.LineAlignment = StringAlignment.Center
            Select Case align
                Case DataGridViewContentAlignment.TopRight, DataGridViewContentAlignment.MiddleRight, DataGridViewContentAlignment.BottomRight
                    sf.Alignment = StringAlignment.Far
                Case DataGridViewContentAlignment.TopCenter, DataGridViewContentAlignment.MiddleCenter, DataGridViewContentAlignment.BottomCenter
                    sf.Alignment = StringAlignment.Center
                Case Else
                    sf.Alignment = StringAlignment.Near
            End Select
            Return sf
        End Function

        Private Shared Function CellText(ByVal cell As DataGridViewCell) As String
            ' EditedFormattedValue includes a change still being edited; a check box prints a
            ' check mark when it reads "True" in any case, and otherwise prints blank.
            If TypeOf cell Is DataGridViewCheckBoxCell Then
                Return IIf(String.Equals(Convert.ToString(cell.EditedFormattedValue), "True", StringComparison.OrdinalIgnoreCase), "√", "")
            End If
            Return Convert.ToString(cell.FormattedValue)
        End Function

        ''' <summary>打印一页，返回是否还有下一页。</summary>
        Public Function DrawDataGridView(ByVal g As Graphics) As Boolean
            Try
                ' Page size and margins come from the document's default page settings; bottom is
                ' the lowest y that printing may use.
                Dim bounds As Rectangle = mDoc.DefaultPageSettings.Bounds
                Dim m As Margins = mDoc.DefaultPageSettings.Margins
                Dim left As Single = m.Left, top As Single = m.Top
                Dim pageWidth As Single = bounds.Width - m.Left - m.Right
                Dim bottom As Single = bounds.Height - m.Bottom
                ' The first call of a job measures the columns once, so every page of the job uses
                ' the same scaled widths.
                If mPage = 0 Then
                    InitColumns(pageWidth)
                    mRow = 0
                    mTailDone = False
                End If
                mPage += 1
                Dim font As Font = mGrid.DefaultCellStyle.Font
                If font Is Nothing Then font = mGrid.Font
                Dim headFont As Font = mGrid.ColumnHeadersDefaultCellStyle.Font
                If headFont Is Nothing Then headFont = font
                ' lineH is both the minimum height of a data row and the height kept for each
                ' footer line.
                Dim lineH As Single = font.GetHeight(g) + 2
                Dim footH As Single = 0
                ' footH reserves one line for the page number and one for BottomInfo, and rows
                ' stop above it.
                If mWithPaging Then footH += lineH
                If BottomInfo <> "" Then footH += lineH
                Dim tableW As Single = 0
                For Each w As Single In mWidths
                    tableW += w
                Next
                ' Centering shifts the table by half the spare width, e.g. pageWidth 700 and
                ' tableW 500 give left = m.Left + 100.
                If mCenter Then left = m.Left + (pageWidth - tableW) / 2
                Dim y As Single = top

                '标题
                If mWithTitle AndAlso mTitle <> "" Then
                    Dim tf As New StringFormat With {.Alignment = StringAlignment.Center}
                    Dim th As Single = mTitleFont.GetHeight(g)
                    ' The title is centred across the whole printable width, whether or not the
                    ' table is centred, and 8 units of space follow it.
                    g.DrawString(mTitle, mTitleFont, New SolidBrush(mTitleColor), New RectangleF(m.Left, y, pageWidth, th), tf)
                    y += th + 8
                End If

                '列头
                Dim headH As Single = Math.Max(mGrid.ColumnHeadersHeight, headFont.GetHeight(g) + 4)
                Dim x As Single = left
                For i As Integer = 0 To mCols.Count - 1
                    Dim r As New RectangleF(x, y, mWidths(i), headH)
                    g.FillRectangle(Brushes.WhiteSmoke, r)
                    g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                    g.DrawString(mCols(i).HeaderText, headFont, Brushes.Black, r, CellFormat(DataGridViewContentAlignment.MiddleCenter))
                    x += mWidths(i)
                Next
                y += headH
                Dim yStart As Single = y

                '数据行
                Dim rows As Integer = RowCount()
                While mRow < rows
                    Dim gr As DataGridViewRow = mGrid.Rows(mRow)
                    Dim rh As Single = Math.Max(gr.Height, lineH)
                    ' A row that would cross into the footer starts a new page; the y > yStart
                    ' test still prints at least one row per page, so a row taller than the page
                    ' cannot make pages loop forever.
                    If y + rh > bottom - footH AndAlso y > yStart Then Exit While
                    ' Hidden rows take no space but still advance mRow.
                    If gr.Visible Then
                        x = left
                        For i As Integer = 0 To mCols.Count - 1
                            ' mCols is in display order, so the cell is found by the column's grid
                            ' Index, not by i.
                            Dim cell As DataGridViewCell = gr.Cells(mCols(i).Index)
                            Dim st As DataGridViewCellStyle = cell.InheritedStyle
                            Dim r As New RectangleF(x, y, mWidths(i), rh)
                            g.DrawRectangle(Pens.Black, r.X, r.Y, r.Width, r.Height)
                            ' Each cell's inherited style gives its font, falling back to the grid
                            ' font, and its alignment; the text box is inset 2 units on both sides
                            ' so text clears the border lines.
                            g.DrawString(CellText(cell), If(st.Font, font), Brushes.Black, RectangleF.Inflate(r, -2, 0), CellFormat(st.Alignment))
                            x += mWidths(i)
                        Next
                        y += rh
                    End If
                    mRow += 1
                End While

                '表尾：记录数、自定义文字（放不下时另起一页）
                Dim more As Boolean = mRow < rows
                If Not more AndAlso Not mTailDone Then
                    Dim tail As String = ""
                    ' The count is RowCount, which includes rows hidden in the grid.
                    If IsShowCount Then tail = "共 " & rows & " 条记录"
                    ' When both texts are present they are joined with four spaces.
                    If DefineString <> "" Then tail = IIf(tail = "", "", tail & "    ") & DefineString
                    If tail <> "" Then
                        Dim sz As SizeF = g.MeasureString(tail, font, CInt(pageWidth))
                        ' If the tail does not fit under the last row, another page is asked for;
                        ' that page has column headers and the tail but no rows, and since y
                        ' equals yStart there the tail is drawn even if it overflows.
                        If y + 4 + sz.Height > bottom - footH AndAlso y > yStart Then
                            more = True
                        Else
                            g.DrawString(tail, font, Brushes.Black, New RectangleF(m.Left, y + 4, pageWidth, sz.Height + 2))
                            mTailDone = True
                        End If
                    Else
                        mTailDone = True
                    End If
                End If

                '页脚
                Dim fy As Single = bottom - footH
                If BottomInfo <> "" Then
                    g.DrawString(BottomInfo, font, Brushes.Black, m.Left, fy)
                    fy += lineH
                End If
                If mWithPaging Then
                    Dim pf As New StringFormat With {.Alignment = StringAlignment.Center}
                    g.DrawString("第 " & mPage & " 页", font, Brushes.Black, New RectangleF(m.Left, fy, pageWidth, lineH), pf)
                End If

                '打印完毕后复位，以便同一文档再次打印（如预览后打印）
                If Not more Then mPage = 0
                Return more
            Catch ex As Exception
                ' Any error ends the job (False) and resets the page count, so the next print
                ' starts from the first page.
                WriteErrorLogs(ex.ToString)
                mPage = 0
                Return False
            End Try
        End Function
    End Class
End Namespace
