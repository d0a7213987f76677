' Lets the user choose a printer, paper size, orientation, copy count and print offsets for one
' note ID, and saves them to the print settings file (PrintFile). On load, InitControls reads that
' file into a DataSet, adds an OffSet table if it is missing, and finds the Printset rows for the
' note ID; if neither AllPrintSet nor Printset has entries, it seeds the file from the
' S_PrinterSet template table and reads it again. It then fills the controls, lists the installed
' printers and selects the saved one, falling back to the system default. Selecting a printer
' points pd at it and refills the paper list, which the paper handler and btnOK index into. btnOK
' validates the input, then writes the PrintSet, optional AllPrint and OffSet entries and sets
' _OK; Cancel clears _OK.
Imports CommonClass.ModCommon

Public Class PrintSet

    Private pd As Printing.PrintDocument
    ''' <summary>
    ''' Upper bound applied to the copy count when NumUpDoCop loses focus; the lower bound there is
    ''' 1.
    ''' </summary>
    Dim MaxCopies As Integer = 999
    '指定初始打印机和纸张
    Dim gDefaultPrinter As String
    ''' <summary>
    ''' Printer, orientation and paper name read from the note's saved Printset row; m_sPrinterName
    ''' may be replaced by the default printer during printer matching.
    ''' </summary>
    Dim m_sPrinterName As String = String.Empty
    Dim m_nOrient As Integer
    Dim m_sPaperName As String = ""
    Dim _X As Double
    Dim _Y As Double
    Private mNoteID As String = ""
    ''' <summary>
    ''' Starts True, is set True after a complete save in btnOK and False by Cancel.
    ''' </summary>
    Public _OK As Boolean = True
    ''' <summary>
    ''' First holds the note's Printset rows, then is reused for its OffSet rows; btnOK only checks
    ''' that it is not Nothing.
    ''' </summary>
    Dim _pdrs() As DataRow
    Private _width As Double
    Private _height As Double
    ''' <summary>
    ''' True when the paper name chosen in cbxPrinter_SelectedIndexChanged equals A4PaperName.
    ''' </summary>
    Private IsDefaultPaperName As Boolean = False
    Public Sub New(Optional ByVal _NoteID As String = "")
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()
        Me.Icon = GetIcon()
        If _NoteID = "" Then
            mNoteID = NoteID
        End If
        mNoteID = _NoteID
        ' 在 InitializeComponent() 调用之后添加任何初始化。
    End Sub

    Private Sub PrintSet_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Falls back to the shared NoteID; with no note ID at all the controls are left
            ' unfilled.
            If mNoteID = "" Then
                mNoteID = NoteID
            End If
            ckbIsApp.Checked = False
            If mNoteID = "" Then Exit Sub
            InitControls()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "55001", "打印设置加载出错。", "")
        End Try

    End Sub
    Private Sub InitControls()
        Try
            Dim mds As DataSet = CommonClass.ModCommon.getdsIni(PrintFile)
            If mds Is Nothing Then Exit Sub
            ' CreatePrint_OffSet rewrites the file with an empty OffSet table; if it cannot,
            ' loading stops so the later OffSet lookup never meets a missing table.
            If mds.Tables("OffSet") Is Nothing Then
                If CreatePrint_OffSet(mds) = False Then Exit Sub
            End If
            '从指定文件中取值
            Dim dt As DataTable = mds.Tables("AllPrintSet")
            '---------------------------
            _pdrs = mds.Tables("Printset").Select("FNoteID='" & mNoteID & "'")

            Try
                ' Seeding happens only when both the global offset table and the note's own rows
                ' are empty. The comma-joined fields follow the same order btnOK writes: note ID,
                ' printer, X, Y, paper, width, height, copies, orientation.
                If dt.Rows.Count <= 0 And _pdrs.Length <= 0 Then
                    Dim dtPrintSet As DataTable = SelectRecord("Select * From S_PrinterSet Where FNoteID='" & Replace(mNoteID, "'", "''") & "'", ConnType.Template, True).Tables(0)
                    If dtPrintSet IsNot Nothing AndAlso dtPrintSet.Rows.Count > 0 Then
                        WritePrintCofig(mNoteID & "," & Nes(dtPrintSet.Rows(0)("FPrinterName")) & "," & vNes(dtPrintSet.Rows(0)("FAdjustX")) & "," & vNes(dtPrintSet.Rows(0)("FAdjustY")) & "," & Nes(dtPrintSet.Rows(0)("FPaperName")) & "," & vNes(dtPrintSet.Rows(0)("FWidth")) & "," & vNes(dtPrintSet.Rows(0)("FHeight")) & "," & vNes(dtPrintSet.Rows(0)("FCopies")) & "," & vNes(dtPrintSet.Rows(0)("FOrient")), "PrintSet")
                        ' The file is read again so _pdrs holds the row just written; dt still
                        ' belongs to the first read.
                        Dim reloaded As DataSet = CommonClass.ModCommon.getdsIni(PrintFile)
                        If reloaded IsNot Nothing AndAlso reloaded.Tables("Printset") IsNot Nothing Then
                            _pdrs = reloaded.Tables("Printset").Select("FNoteID='" & mNoteID & "'")
                        End If
                    End If
                End If
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
            End Try
            ' A row in AllPrintSet takes precedence: its offsets fill both boxes and ckbIsApp is
            ' checked; only without one are the note's own offsets shown. Stored offsets are
            ' converted with Pixel_MM at 96 and converted back with MM_Pixel at 96 in btnOK.
            If Not dt Is Nothing Then '读取所有打印的偏移量
                If dt.Rows.Count > 0 Then
                    Me.NumTxtBoxH.Text = Pixel_MM(vNes(dt.Rows(0)("FAdjustX")), 96)
                    Me.NumTxtBoxV.Text = Pixel_MM(vNes(dt.Rows(0)("FAdjustY")), 96)
                    Me.ckbIsApp.Checked = True
                ElseIf _pdrs.Length > 0 Then
                    Me.NumTxtBoxH.Text = Pixel_MM(vNes(_pdrs(0)("FAdjustX")), 96)
                    Me.NumTxtBoxV.Text = Pixel_MM(vNes(_pdrs(0)("FAdjustY")), 96)
                    _X = Pixel_MM(vNes(_pdrs(0)("FAdjustX")), 96)
                    _Y = Pixel_MM(vNes(_pdrs(0)("FAdjustY")), 96)
                End If
            End If
            '---------------------------------绑定打印设置
            If _pdrs.Length > 0 Then
                m_sPrinterName = Nes(_pdrs(0)("FPrinterName"))
                m_nOrient = CInt(vNes(_pdrs(0)("FOrient")))
                ' Kept so that cbxPrinter_SelectedIndexChanged can reselect this paper after it
                ' refills the paper list.
                m_sPaperName = Nes(_pdrs(0)("FPaperName"))
                cbxSizeType.SelectedIndex = cbxSizeType.FindString(m_sPaperName)
                NumUpDoCop.Value = vNes(_pdrs(0)("FCopies"))
                _width = Pixel_CM(vNes(_pdrs(0)("FWidth")), 96)
                _height = Pixel_CM(vNes(_pdrs(0)("FHeight")), 96)
            End If
            '针式打印机走纸
            _pdrs = mds.Tables("OffSet").Select("FNoteID='" & mNoteID & "'")
            If Not _pdrs Is Nothing Then
                If _pdrs.Length > 0 Then
                    txtPage.Text = vNes(_pdrs(0)("FPage"))
                    numoffset.Value = vNes(_pdrs(0)("FOffSet"))
                End If
            End If
            cbxPrinter.Items.Clear()
            cbxSizeType.Items.Clear()
            ' pd is created only here; the printer and paper handlers exit while it is Nothing, so
            ' selection events raised earlier in loading do nothing.
            pd = New System.Drawing.Printing.PrintDocument()
            Dim myDev As String, i As Integer, Found As Boolean = False
            ' A new PrintDocument's settings name the system default printer.
            gDefaultPrinter = pd.PrinterSettings.PrinterName
            For Each myDev In System.Drawing.Printing.PrinterSettings.InstalledPrinters
                cbxPrinter.Items.Add(myDev)
            Next
            ' If the saved printer is not installed, a second pass looks for the system default
            ' printer. The loop ends once a match is found, when the default is not found either,
            ' or when no printers are installed.
            Do
                ' Setting SelectedIndex raises cbxPrinter_SelectedIndexChanged, which switches pd
                ' to that printer and refills the paper sizes. Example: saved printer "A" is not
                ' installed and the default is "B"; the first pass finds nothing, m_sPrinterName
                ' becomes "B", and the second pass selects it.
                For i = 0 To cbxPrinter.Items.Count - 1
                    If m_sPrinterName = cbxPrinter.Items(i) Then
                        cbxPrinter.SelectedIndex = i
                        Found = True
                    End If
                Next
                If (Not Found) And cbxPrinter.Items.Count > 0 And m_sPrinterName <> gDefaultPrinter Then
                    m_sPrinterName = gDefaultPrinter
                Else
                    Exit Do
                End If
            Loop
            '输出纸张的方向
            If m_nOrient = 1 Then
                rdbVer.Checked = True
            End If
            If m_nOrient = 2 Then
                rdbHor.Checked = True
            End If

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "55001", "打印设置加载出错。", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns False if the file does not exist or anything throws. Writing with the schema keeps
    ''' the empty OffSet table's columns in the file.
    ''' </summary>
    Private Function CreatePrint_OffSet(ByVal _pds As DataSet) As Boolean
        Try
            If System.IO.File.Exists(PrintFile) = False Then Return False
            Dim dt As New DataTable
            With dt
                .TableName = "OffSet"
                .Columns.Add(New DataColumn("FNoteID", GetType(String)))
                .Columns.Add(New DataColumn("FPage", GetType(String)))
                .Columns.Add(New DataColumn("FOffSet", GetType(String)))
            End With
            _pds.Tables.Add(dt)
            _pds.AcceptChanges()
            _pds.WriteXml(PrintFile, XmlWriteMode.WriteSchema)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function
    Private Sub rdbVer_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbVer.CheckedChanged
        setpicVisible()
    End Sub
    ''' <summary>
    ''' Hides both pictures, then shows only the one matching the checked radio button; both radio
    ''' handlers call it.
    ''' </summary>
    Private Sub setpicVisible()
        pcbVer.Visible = False
        pcbHor.Visible = False
        If rdbHor.Checked Then pcbHor.Visible = True
        If rdbVer.Checked Then pcbVer.Visible = True
    End Sub

    Private Sub rdbHor_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rdbHor.CheckedChanged
        setpicVisible()
    End Sub

#Region "份数"
    ''' <summary>
    ''' Clamps only when focus leaves the control, to the range 1 to MaxCopies.
    ''' </summary>
    Private Sub NumUpDoCop_LostFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumUpDoCop.LostFocus
        If NumUpDoCop.Value > MaxCopies Then NumUpDoCop.Value = MaxCopies
        If NumUpDoCop.Value < 1 Then NumUpDoCop.Value = 1
    End Sub
#End Region

#Region "指定打印机"
    Private Sub ckbDefaultPrint_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbDefaultPrint.CheckedChanged
        ' While the default printer is used, the list is locked and its text is set to the default
        ' printer's name.
        If ckbDefaultPrint.Checked Then
            cbxPrinter.Enabled = False
            cbxPrinter.Text = gDefaultPrinter
        Else
            cbxPrinter.Enabled = True
        End If
    End Sub

#End Region


    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Try
            '打印机型号
            If cbxPrinter.SelectedIndex = -1 Then
                MessageBox.Show("请选择打印机。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If cbxSizeType.SelectedIndex = -1 Then
                MessageBox.Show("请选择纸张类型。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            '统一偏移量
            If Me.NumTxtBoxH.Text.Trim = "" Then
                MessageBox.Show("请输入水平偏移。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.NumTxtBoxH.Focus()
                Exit Sub
            End If
            If Me.NumTxtBoxV.Text.Trim = "" Then
                MessageBox.Show("请输入垂直偏移。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.NumTxtBoxV.Focus()
                Exit Sub
            End If
            ' Val reads the leading number, and the sign is dropped only for the 500 limit check;
            ' MM_Pixel below converts the original text. Example: "-20" passes and is saved as a
            ' negative offset, while "-600" is rejected.
            Dim _pageX As Double = Val(Me.NumTxtBoxH.Text.Trim)
            If _pageX < 0 Then _pageX = -_pageX
            Dim _pageY As Double = Val(Me.NumTxtBoxV.Text.Trim)
            If _pageY < 0 Then _pageY = -_pageY
            If _pageX > 500 Then
                MessageBox.Show("水平偏移不能超过500，请重新输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.NumTxtBoxH.Focus()
                Exit Sub
            End If
            If _pageY > 500 Then
                MessageBox.Show("垂直偏移不能超过500，请重新输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.NumTxtBoxV.Focus()
                Exit Sub
            End If
            If mNoteID = "" Then Exit Sub
            If _pdrs Is Nothing Then Exit Sub
            Dim offsetX As Double = MM_Pixel(Me.NumTxtBoxH.Text, 96)
            Dim offsetY As Double = MM_Pixel(Me.NumTxtBoxV.Text, 96)
            '-------------------------------------------------
            Dim sPrinterName As String = cbxPrinter.Text.Trim
            Dim sPaperName As String = cbxSizeType.Text.Trim
            Dim nCopies As Integer = Convert.ToInt32(NumUpDoCop.Value)
            '-----------操作类型-----------
            Dim nOrient As Integer 'Align
            If rdbVer.Checked = True Then
                nOrient = 1
            End If
            If rdbHor.Checked = True Then
                nOrient = 2
            End If
            '---------------纸张尺寸----------------
            Dim nWidth As Double, nHeight As Double
            Try
                If Not pd Is Nothing Then
                    ' The paper list is filled in the same order as PaperSizes, so the combo index
                    ' selects the matching PaperSize. Its Width and Height are in hundredths of an
                    ' inch. On error the A4 entry is selected and used instead.
                    nWidth = pd.PrinterSettings.PaperSizes.Item(cbxSizeType.SelectedIndex).Width
                    nHeight = pd.PrinterSettings.PaperSizes.Item(cbxSizeType.SelectedIndex).Height
                End If
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                cbxSizeType.SelectedIndex = cbxSizeType.FindString(A4PaperName)
                nWidth = pd.PrinterSettings.PaperSizes.Item(cbxSizeType.SelectedIndex).Width
                nHeight = pd.PrinterSettings.PaperSizes.Item(cbxSizeType.SelectedIndex).Height
            End Try
            If mNoteID = "" Then mNoteID = NoteID
            Dim _ss As String = mNoteID & "," & sPrinterName & "," & offsetX & "," & offsetY & "," & sPaperName & "," & nWidth & "," & nHeight & "," & nCopies & "," & nOrient

            ' Each write must succeed before the next; a failed write returns without closing the
            ' form or changing _OK.
            If Fun.WritePrintCofig(_ss, "PrintSet") = False Then Exit Sub
            '删除“所有模板”打印配置
            deleteAllPrint()
            '写所有打印配置
            If ckbIsApp.Checked Then
                _ss = CStr(offsetX) & "," & CStr(offsetY)
                If Fun.WritePrintCofig(_ss, "AllPrint") = False Then Exit Sub
            End If

            ' Feed settings are saved only when a page value was entered.
            If txtPage.Text.Trim <> "" Then
                Dim _page As Integer = Val(txtPage.Text.Trim)
                Dim _offset As String = numoffset.Value
                _ss = mNoteID & "," & _page & "," & _offset
                If Fun.WritePrintCofig(_ss, "OffSet") = False Then Exit Sub
            End If

            _OK = True
            Me.Close()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "55002", "保存打印参数出错。", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        _OK = False
        Me.Close()
    End Sub

    ''' <summary>
    ''' Shows the selected paper's size converted by FromInchToCM, with the boxes disabled so the
    ''' size comes only from the driver's list. On error the A4 entry is selected instead.
    ''' </summary>
    Private Sub cbxSizeType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxSizeType.SelectedIndexChanged
        Try
            If pd Is Nothing Then Exit Sub
            NumtxtWidth.Enabled = False
            NumtxtHeight.Enabled = False
            NumtxtWidth.Text = FromInchToCM(pd.PrinterSettings.PaperSizes(cbxSizeType.SelectedIndex).Width)
            NumtxtHeight.Text = FromInchToCM(pd.PrinterSettings.PaperSizes(cbxSizeType.SelectedIndex).Height)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            cbxSizeType.SelectedIndex = cbxSizeType.FindString(A4PaperName)
            NumtxtWidth.Text = FromInchToCM(pd.PrinterSettings.PaperSizes(cbxSizeType.SelectedIndex).Width)
            NumtxtHeight.Text = FromInchToCM(pd.PrinterSettings.PaperSizes(cbxSizeType.SelectedIndex).Height)
        End Try
    End Sub

    Private Sub cbxPrinter_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbxPrinter.SelectedIndexChanged
        Try
            If pd Is Nothing Then Exit Sub
            ' Changing the printer name changes the PaperSizes that pd reports, so the paper list
            ' is rebuilt from them in order.
            pd.PrinterSettings.PrinterName = cbxPrinter.Text
            cbxSizeType.Items.Clear()
            Dim ps As Printing.PaperSize
            For Each ps In pd.PrinterSettings.PaperSizes
                cbxSizeType.Items.Add(ps.PaperName)
            Next
            ' With no saved paper name, the printer's default paper is used; if the name is not
            ' found, the first paper is selected.
            If m_sPaperName = "" Then
                If Not pd Is Nothing Then
                    m_sPaperName = pd.DefaultPageSettings.PaperSize.PaperName
                Else
                    m_sPaperName = A4PaperName
                End If
            End If
            Dim x As Integer = cbxSizeType.FindString(m_sPaperName)
            If x < 0 Then x = 0
            cbxSizeType.SelectedIndex = x
            IsDefaultPaperName = m_sPaperName = A4PaperName
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "55004", "", "")
        End Try
    End Sub

    Private Sub ckbIsApp_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ckbIsApp.CheckedChanged
        Try
            ' Unchecking reads the file again and restores this note's own offsets; checking
            ' leaves the boxes unchanged.
            If ckbIsApp.Checked = False Then
                Dim dt As DataTable = CommonClass.ModCommon.getdsIni(PrintFile).Tables("Printset")
                Dim ts() As DataRow = dt.Select("FNoteID='" & mNoteID & "'")
                If ts.Length > 0 Then
                    Me.NumTxtBoxH.Text = Pixel_MM(vNes(ts(0).Item("FAdjustX")), 96)
                    Me.NumTxtBoxV.Text = Pixel_MM(vNes(ts(0).Item("FAdjustY")), 96)
                End If
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "55005", "", "")
        End Try
    End Sub

    Private Sub txtPage_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPage.TextChanged
        LimitTextBox_Num(txtPage, False)
    End Sub
End Class
