' Gives the cashier journal form its toolbar actions: refreshing and filtering the journal grid,
' printing that grid as a table, and previewing or printing a voucher for one journal row on a
' stored voucher template. The grid prints two ways: tsPreview hands a reformatted copy of
' dgvInfo's table to a DGVprint, while tsPrint runs SetupThePrinting and then iPrintDoc, whose
' pages Printdocument_PrintPage draws through idgvPrinter. Voucher output uses mPrintDoc and
' mPreViewDoc, and document_PrintPage and PreView_PrintPage both draw through CreatePrintPage for
' the row in _mFID on the template in mNoteID. InitNoteID sets mNoteID from the journal type,
' openTempConnect opens the template file linked to that note, and LoadBackgroundImage reads the
' background through that template connection, so they run in that order before CreatePrintPage
' can draw a template.
Imports CommonClass.ModCommon
Imports System.Runtime.InteropServices
Imports Zxing
Imports EvnoVan.NControls.IO
Partial Public Class FrmCNJournal
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Document for the grid printout; SetupThePrinting sets its name, printer, page settings and
    ''' margins each time, and idgvPrinter draws its pages.
    ''' </summary>
    Private iPrintDoc As New Printing.PrintDocument
    Private _acctID As Integer = -1
    ''' <summary>
    ''' Journal row FID whose voucher CreatePrintPage draws; CreateVoucher and PrintVoucher set it
    ''' from the chosen journal ID before any output.
    ''' </summary>
    Private _mFID As Integer = 0
    ''' <summary>
    ''' Voucher template key for this journal type, set by InitNoteID; it selects the template link,
    ''' the page offsets and the parts drawn, and CreatePrintPage draws nothing while it is empty.
    ''' </summary>
    Private mNoteID As String = ""
    ''' <summary>
    ''' The voucher documents that CreateVoucher passes to the preview form; mPrintDoc is also what
    ''' setPrint receives in PrintVoucher.
    ''' </summary>
    Private WithEvents mPrintDoc As New Printing.PrintDocument
    Private WithEvents mPreViewDoc As New Printing.PrintDocument
    Private _mAddInfo As String = ""
    Private _mTitle As String = ""
    Private _IsLoadOff As Boolean = False
    Dim _jourType As Integer = -1 '日记账类型0铜币现金日记账1银行存款日记账
    Dim _fDate As String = ""   '日期
    Dim _tCurrency As Integer = -1  '币别
    Dim blnChangeState As Boolean = False
    Dim _mName As String = ""
    ''' <summary>
    ''' Set by SetupThePrinting; False means the print dialog is shown first.
    ''' </summary>
    Dim IsPrintView As Boolean = False
    ''' <summary>
    ''' Counts PrintVoucher calls made with a journal ID; at 1 or more the page offset logic runs,
    ''' and at 0 _offSet is reset.
    ''' </summary>
    Dim _m As Integer = 0
    ''' <summary>
    ''' Current font size in points while setFont or setFontAutoFit shrinks a font, stepped down 0.1
    ''' at a time.
    ''' </summary>
    Dim _i As Single = 0
    Dim mType As Integer = -1
    Dim mSysAddress As String = ""   '本地服务器
    Dim mDBName As String = ""   '本地数据库
    Dim mLoginName As String = "" '本地登录名
    Dim mLoginPwd As String = ""   '本地密码
    Dim mGroupAddress As String = "" '集团服务器
    Dim mGroupPwd As String = ""   '集团密码

    ''' <summary>
    ''' Reads the IsPost flag of journal row _mFID and returns the negation of bNes applied to it; a
    ''' missing table, no matching row or any error all give False.
    ''' </summary>
    Private Function GetIsPost(ByVal _mFID As Integer) As Boolean
        Try
            Dim _dt As DataTable
            Dim _sql As String = ""
            _dt = Nothing
            _sql = "Select IsPost from S_CNJournal where FID=" & _mFID & ""
            _dt = SelectRecord(_sql, ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Return False
            If _dt.Rows.Count <= 0 Then Return False
            Return Not bNes(CInt(_dt.Rows(0)("IsPost")))
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Same lookup as GetIsPost but on the FIdentify column, with the same False result on no row
    ''' or on error.
    ''' </summary>
    Private Function GetIsIdentify(ByVal _mFID As Integer) As Boolean
        Try
            Dim _dt As DataTable
            Dim _sql As String = ""
            _dt = Nothing
            _sql = "Select FIdentify from S_CNJournal where FID=" & _mFID & ""
            _dt = SelectRecord(_sql, ConnType.DATA, True).Tables(0)
            If _dt Is Nothing Then Return False
            If _dt.Rows.Count <= 0 Then Return False
            Return Not bNes(CInt(_dt.Rows(0)("FIdentify")))
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub tsRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsRefresh.Click
        LoadJourInfo()
    End Sub

    Private Sub tsPreview_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPreview.Click
        Try
            ' Printing is allowed when Managers() passes or, failing that, cnPrint() passes;
            ' otherwise MsgInfo is shown and nothing prints.
            If Not Managers() Then
                If Not cnPrint() Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            Dim _sformatName As String = ""
            If Not CheckPrinter() Then Exit Sub
            ' Type 0 gives the title 现金日记账表; any other type, including -1, gives 银行日记账表.
            If Me.JourType = 0 Then
                _sformatName = "现金"
            Else
                _sformatName = "银行"
            End If
            _mName = _sformatName + "日记账表"
            Dim _printer As New VBprinter.DGVprint
            _printer.MainTitle = _mName
            _printer.AutoFormat = True
            _printer.ZoomToPaperWidth = True
            _printer.AutoResizeRowHeight = True
            _printer.IsDGVCellValignmentCenter = True
            _printer.PrintBackColor = False
            _printer.PaperLandscape = True
            ' Works on a copy so the grid's own table keeps its columns; Remove throws if any of
            ' these columns is missing, and that error is only logged.
            Dim _dt As DataTable = CType(Me.dgvInfo.DataSource, DataTable).Copy()
            _dt.Columns.Remove("FID")
            _dt.Columns.Remove("勾对")
            _dt.Columns.Remove("结账")
            _dt.Columns.Remove("借方金额(本币)")
            _dt.Columns.Remove("贷方金额(本币)")
            _dt.Columns.Remove("余额(本币)")
            ' All print columns are strings so amounts and dates can carry their display
            ' formatting; the column order here must match the value order in Rows.Add below.
            Dim dtPrint As New DataTable
            dtPrint.Columns.Add("日期", GetType(String))
            dtPrint.Columns.Add("出纳编号", GetType(String))
            dtPrint.Columns.Add("对方科目", GetType(String))
            dtPrint.Columns.Add("凭证号", GetType(String))
            dtPrint.Columns.Add("结算方式", GetType(String))
            dtPrint.Columns.Add("结算号", GetType(String))
            dtPrint.Columns.Add("摘要", GetType(String))
            dtPrint.Columns.Add("币别", GetType(String))
            dtPrint.Columns.Add("借方金额(原币)", GetType(String))
            dtPrint.Columns.Add("贷方金额(原币)", GetType(String))
            dtPrint.Columns.Add("方向", GetType(String))
            dtPrint.Columns.Add("余额(原币)", GetType(String))
            dtPrint.Columns.Add("汇率", GetType(String))
            dtPrint.Columns.Add("部门", GetType(String))
            dtPrint.Columns.Add("职员", GetType(String))
            dtPrint.Columns.Add("核算项目", GetType(String))
            dtPrint.Columns.Add("往来单位", GetType(String))
            dtPrint.Columns.Add("过账人", GetType(String))
            dtPrint.Columns.Add("制单人", GetType(String))
            dtPrint.Columns.Add("附件张数", GetType(String))

            Dim dr As DataRow
            For Each dr In _dt.Rows
                Dim strdebit As String = dr("借方金额(原币)").ToString()
                Dim strcredit As String = dr("贷方金额(原币)").ToString()
                Dim strbalance As String = dr("余额(原币)").ToString()
                ' Blank amounts stay blank; others are parsed as Decimal and shown with two
                ' decimals and group separators, e.g. 1234.5 becomes 1,234.50 under a culture
                ' using comma grouping, and non-numeric text makes Convert throw and ends the
                ' preview.
                If Not String.IsNullOrEmpty(strdebit) Then
                    Dim _temp As Decimal = Convert.ToDecimal(strdebit)
                    strdebit = _temp.ToString("N2")
                End If
                If Not String.IsNullOrEmpty(strcredit) Then
                    Dim _temp As Decimal = Convert.ToDecimal(strcredit)
                    strcredit = _temp.ToString("N2")
                End If
                If Not String.IsNullOrEmpty(strbalance) Then
                    Dim _temp As Decimal = Convert.ToDecimal(strbalance)
                    strbalance = _temp.ToString("N2")
                End If
                Dim strDate As String = dr("日期").ToString
                ' Dates lose any time part and print as yyyy-MM-dd.
                If Not String.IsNullOrEmpty(strDate) Then
                    Dim _temp As Date = Convert.ToDateTime(strDate)
                    strDate = _temp.ToString("yyyy-MM-dd")
                End If
                dtPrint.Rows.Add(strDate, dr("出纳编号").ToString(), dr("对方科目").ToString(), dr("凭证号").ToString(), dr("结算方式").ToString(), _
                                 dr("结算号").ToString(), dr("摘要").ToString(), dr("币别").ToString(), strdebit, _
                                 strcredit, dr("方向").ToString(), strbalance, dr("汇率").ToString(), _
                                 dr("部门").ToString(), dr("职员").ToString(), dr("核算项目").ToString(), dr("往来单位").ToString(), _
                                 dr("过账人").ToString(), dr("制单人").ToString(), dr("附件张数").ToString())

            Next

            _printer.Print(dtPrint, False, "", Nothing)

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prepares iPrintDoc and a new idgvPrinter for dgvInfo; returns False when the user cancels
    ''' the dialog or setup throws, and True otherwise. With _IsPrintView True the dialog is skipped
    ''' and the printer settings come from a dialog object that was never shown.
    ''' </summary>
    Private Function SetupThePrinting(ByVal _IsPrintView As Boolean) As Boolean
        Try
            Dim _sformatName As String = ""
            If Me.JourType = 0 Then
                _sformatName = "现金"
            Else
                _sformatName = "银行"
            End If
            _mName = _sformatName + "日记账表"
            _mTitle = _mName
            IsPrintView = _IsPrintView
            Dim MyPrintDialog As New PrintDialog()
            ' The dialog offers no page ranges, selection or file output, so the whole grid goes
            ' to the chosen printer.
            If Not IsPrintView Then
                With MyPrintDialog
                    .AllowCurrentPage = False
                    .AllowPrintToFile = False
                    .AllowSelection = False
                    .AllowSomePages = False
                    .PrintToFile = False
                    .ShowHelp = False
                    .ShowNetwork = False
                    If .ShowDialog <> DialogResult.OK Then
                        Return False
                    End If
                End With
            End If

            ' If building the A3 page settings throws, the catch below keeps the chosen printer
            ' but takes its default page settings, with the same margins.
            Try
                '设置纸张大小以及打印方向

                '创建一个新的页面设置
                Dim ps As New System.Drawing.Printing.PageSettings

                ' PaperSize dimensions are in hundredths of an inch, so this is 11.69 by 16.54
                ' inches. The margins below are 0.4 inch.
                Dim newPsSize As New System.Drawing.Printing.PaperSize("A3", 1169, 1654)

                '为本次打印，指定想改变的纸张
                ps.PaperSize = newPsSize
                ps.Landscape = False    '为真，纸张横向；为假，纸张纵向
                With iPrintDoc
                    .DocumentName = _mName
                    .PrinterSettings = MyPrintDialog.PrinterSettings()
                    .DefaultPageSettings = ps
                    .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
                End With
            Catch ex As Exception
                With iPrintDoc
                    .DocumentName = _mName
                    .PrinterSettings = MyPrintDialog.PrinterSettings()
                    .DefaultPageSettings = MyPrintDialog.PrinterSettings.DefaultPageSettings
                    .DefaultPageSettings.Margins = New Printing.Margins(40, 40, 40, 40)
                End With
            End Try


            ' A new DataGridViewPrinter is built on every setup, bound to dgvInfo and iPrintDoc,
            ' with _mName as its title in an 18 point bold font.
            Me.idgvPrinter = New DataGridViewPrinter(Me.dgvInfo, Me.iPrintDoc, True, True, _mName, New Font("微软雅黑", 18, FontStyle.Bold, GraphicsUnit.Point), Color.Black, False)
            Me.idgvPrinter.BottomInfo = _mAddInfo
            Me.idgvPrinter.IsShowCount = False
            Return True
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    Private Sub Printdocument_PrintPage(ByVal sender As System.Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        Try
            ' DrawDataGridView draws one page and reports whether rows remain; copying that into
            ' HasMorePages is what makes the document request another page. On an error
            ' HasMorePages keeps its default False, so printing ends.
            Dim hasMorePages As Boolean = Me.idgvPrinter.DrawDataGridView(ev.Graphics)
            If hasMorePages = True Then
                ev.HasMorePages = True
            Else
                ev.HasMorePages = False
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub tsPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsPrint.Click
        ' Any error from here on is logged and shown to the user.
        Try
            If Not Managers() Then
                If Not cnPrint() Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            ' The checks run before SetupThePrinting so a refused user or a failed printer check
            ' never sees the print dialog.
            If Not CheckPrinter() Then Exit Sub
            If SetupThePrinting(False) Then
                iPrintDoc.Print()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' The filter dialog is passed in and kept in mflt so tsFilter can reopen the same instance.
    ''' </summary>
    Public Sub New(ByRef _mflt As FrmCNChooseJournalAcct)

        ' 此调用是设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = CommonClass.ModCommon.GetIcon
        mflt = _mflt
    End Sub

    Private Sub tsFilter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsFilter.Click
        ' Without a filter dialog the button does nothing; the grid reloads only when the dialog
        ' closes with OK.
        If mflt Is Nothing Then Exit Sub
        If mflt.ShowDialog = DialogResult.OK Then
            LoadJourInfo()
        End If
    End Sub

    Private Sub tsChooseNote_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsChooseNote.Click
        Try
            Dim _FrmVoucher As New FrmCNKingdeeVoucher
            ' The voucher chooser gets this form's journal type as its mType, and loadVoucherInfo
            ' runs only on OK.
            _FrmVoucher.mType = Me.JourType
            If _FrmVoucher.ShowDialog = DialogResult.OK Then
                loadVoucherInfo()
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' 凭证预览
    ''' </summary>
    Private Sub CreateVoucher(ByVal _JournalID As String)
        Try
            ' An empty ID does nothing; a non-numeric ID makes CInt throw, which is logged.
            If _JournalID <> "" Then
                If Not CheckPrinter() Then Return
                Me.Cursor = Cursors.WaitCursor
                _mFID = CInt(_JournalID)
                ' The preview form gets both voucher documents and is disposed once its modal
                ' dialog closes; _mFID is set first because CreatePrintPage reads it while pages
                ' are drawn.
                Dim _FrmPreView As New FrmPreView(0, "", Nothing, Nothing)
                With _FrmPreView
                    .PrintDoc = Me.mPrintDoc
                    .PreViewDoc = Me.mPreViewDoc
                    .ShowDialog(Me)
                    .Dispose()
                End With
                Me.Cursor = Cursors.Default
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' 打印凭证
    ''' </summary>
    Private Sub PrintVoucher(ByVal _jounalID As String)
        Try
            ' Same permission gate as the grid print, but with cCanPrint as the second check.
            If Not Managers() Then
                If Not cCanPrint() Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            If Not CheckPrinter() Then Exit Sub
            Dim _j As Integer = 0
            ' Looks up the OffSet table of the print settings for this template; the first match
            ' supplies printPage and printOffSet, where FOffSet is scaled by 0.1 before MM_Pixel
            ' is called with 96, e.g. FOffSet 50 passes 5. With no match both keep their earlier
            ' values.
            Dim selectRows() As DataRow = getdsIni(PrintFile).Tables("OffSet").Select("FNoteID='" _
                                                                                      & Replace(Me.mNoteID, "'", "''") & "'")
            If selectRows.Length > 0 Then
                Me.printPage = vNes(selectRows(0)("FPage"))
                Me.printOffSet = MM_Pixel(vNes(selectRows(0)("FOffSet")) * 0.1, 96)
            End If

            If _jounalID <> "" Then _m += 1
            ' _j starts at 0 on every call, so it is 1 here and _offSet grows by printOffSet on
            ' this call when printPage is 1; CreatePrintPage subtracts _offSet from the top
            ' position.
            If _m >= 1 Then
                _j += 1
                If _j = Me.printPage Then
                    _offSet = _offSet + printOffSet
                    _j = 0
                End If
            Else
                _offSet = 0
            End If

            If _jounalID <> "" Then
                Me._mFID = Convert.ToInt32(_jounalID)
                ' setPrint receives mPrintDoc after _mFID is set, so pages drawn for it use this
                ' journal row; a False result shows an error message.
                If Not setPrint(Me.mPrintDoc, "", -1) Then
                    MessageBox.Show("打印出错,请检查数据是否正确。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    Private Sub document_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Printer path: positions are shifted by the margins, printer offsets and _offSet, and the
        ' background is drawn only when _PrintBackImg is 0.
        CreatePrintPage(ev, False)
    End Sub

    ''' <summary>
    ''' 打印预览
    ''' </summary>
    Private Sub PreView_PrintPage(ByVal sender As Object, ByVal ev As System.Drawing.Printing.PrintPageEventArgs)
        ' Preview path: drawing starts at the template origin and the background is always drawn.
        CreatePrintPage(ev, True)
    End Sub

    ''' <summary>
    ''' Returns a font in which _value fits a box _len wide and _hei high with 5 units to spare,
    ''' shrinking by 0.1 point per recursive step. The recursive call's return value is not used;
    ''' the result comes back through the shared _sf field, which the deepest call sets. Example: a
    ''' 9 point font measuring 103 wide in a 100 wide box fails the test and is retried at 8.9.
    ''' </summary>
    Private Function setFont(ByVal _font As Font, ByVal _len As Integer, ByVal _hei As Integer, ByVal _value As String) As Font
        Try
            ' One trailing line feed is removed so it does not add an empty line to the measured
            ' height.
            If _value <> "" AndAlso _value.EndsWith(vbLf) Then
                _value = _value.Remove(_value.Length - 1)
            End If
            Dim graphObj As Graphics = Me.CreateGraphics()
            Dim _sizef As SizeF = graphObj.MeasureString(_value, _font)
            graphObj.Dispose()
            Dim _width As Integer = _sizef.Width
            Dim _height As Integer = _sizef.Height
            _i = _font.SizeInPoints
            If _width + 5 > _len Or _height + 5 >= _hei Then
                _i = _font.SizeInPoints
                _i -= 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                setFont(_sf, _len, _hei, _value)
            Else
                _sf = _font
            End If
            Return _sf
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString) : MsgShow(ex, "89026", "", "")
            Return _font
        End Try
    End Function

    ''' <summary>
    ''' Shrinks _font by 0.1 point per recursive step until the RichTextBox text, reshaped by
    ''' ResetString for _outcontrol, is no taller than _outcontrol; width is not checked. Each step
    ''' also applies the smaller font to _outcontrol, and the final font comes back through _sf as
    ''' in setFont.
    ''' </summary>
    Private Function setFontAutoFit(ByVal _font As Font, ByVal _outcontrol As System.Windows.Forms.Control, ByVal _control As RichTextBox) As Font
        Try
            Dim graphObj As Graphics = Me.CreateGraphics()
            Dim _value As String = ""
            _value = _control.Text.Trim()
            _sf = _font
            _value = ResetString(_value, _outcontrol).Trim()
            Dim _sizef As SizeF
            _sizef = graphObj.MeasureString(_value, _sf)
            graphObj.Dispose()
            If CInt(_sizef.Height) > _outcontrol.Height Then
                _i = _font.SizeInPoints
                _i -= 0.1
                _sf = New Font(_font.Name, _i, _font.Style)
                _outcontrol.Font = _sf  '改变筐架控件字体大小
                setFontAutoFit(_sf, _outcontrol, _control)
            End If
            Return _sf
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString) : MsgShow(ex, "89027", "", "")
            Return _font
        End Try
    End Function

    ''' <summary>
    ''' 打开临时链接
    ''' </summary>
    ''' <returns></returns>
    Private Function openTempConnect() As Boolean
        Try
            ' The note ID has its single quotes doubled so it stays one SQL string literal.
            Dim _sql As String = "Select * from S_NoteLink where FGuid='" & Replace(Me.mNoteID, "'", "''") & "'"
            Dim _dt As DataTable = Nothing
            Dim _fileName As String = ""
            _dt = SelectRecord(_sql, ConnType.DATA, True).Tables(0)
            If Not _dt Is Nothing AndAlso _dt.Rows.Count > 0 Then
                ' Each MainPath\ placeholder in the stored path is replaced by the MainPath value;
                ' with no link row the file name stays empty and is still passed to
                ' OpenConnections.
                _fileName = Replace(Nes(_dt.Rows(0)("FFileName")), "MainPath\", MainPath)
            End If
            Return OpenConnections(_fileName, ConnType.Template)
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' 初始化当前日记账的 NoteID ;
    ''' mNoteID
    ''' </summary>
    Private Sub InitNoteID()
        Try
            Dim _sql As String = ""
            Dim _dt As DataTable = Nothing
            Dim _ConnFile As String = ""
            ' Only the first S_CNConnectSysBill row of this journal type is used; with no row
            ' mNoteID and Fun.NoteID keep their previous values.
            _sql = "Select * from S_CNConnectSysBill where FType=" & Me.JourType & ""
            _dt = SelectRecord(_sql, ConnType.DATA, True).Tables(0)
            If _dt.Rows.Count > 0 Then
                Me.mNoteID = Nes(_dt.Rows(0)("FNoteID"))
                Fun.NoteID = Me.mNoteID
            End If
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Exit Sub
        End Try
    End Sub

    Private Sub LoadBackgroundImage()
        Try
            Dim dtTemp As DataTable
            Dim dsTemp As DataSet
            ''获取基础信息里的背景图片信息
            dsTemp = SelectRecord("Select * From S_Base", ConnType.Template, True)
            If dsTemp Is Nothing Then Exit Sub
            ''加载基础信息
            dtTemp = dsTemp.Tables(0)
            If dtTemp.Rows.Count <= 0 Then Exit Sub
            ' These fields feed CreatePrintPage: the background print flag, colour, image size and
            ' image.
            _PrintBackImg = vNes(dtTemp.Rows(0)("FIsPBackImg"))
            _BackColor = vNes(dtTemp.Rows(0)("FBackColor"))
            _ImgWidth = vNes(dtTemp.Rows(0)("FWidth"))
            _ImgHeight = vNes(dtTemp.Rows(0)("FHeight"))
            _BackImg = getBackImage(vNes(dtTemp.Rows(0)("FImgID")))
            InOutPut.ALterTabProperty()
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
            Exit Sub
        End Try
    End Sub

    ''' <summary>
    ''' Draws the voucher page of journal row _mFID on the journal's voucher template (mNoteID):
    ''' the background, each field linked to a journal column in S_CNConnectSysField with that
    ''' column's value, the labels, lines and frames. A preview draws at the template origin,
    ''' a print shifts by the margins less the printer offsets and the page offset.
    ''' </summary>
    Private Sub CreatePrintPage(ByVal ev As System.Drawing.Printing.PrintPageEventArgs, ByVal _PrintView As Boolean)
        Try
            ' Without a template key there is nothing to lay out, so the page is left blank.
            If ev Is Nothing OrElse mNoteID = "" Then Exit Sub
            PrintSetingVH(ev, _ImgWidth, _ImgHeight, _PrintView, mNoteID)
            Dim nLeft As Integer = 0, nTop As Integer = 0
            ' For a printer every part moves left by the margin less _X and up by the margin less
            ' _Y and _offSet; e.g. margin left 40 and _X 10 give nLeft 30, so a part at FLeft 100
            ' is drawn at 71.
            If Not _PrintView Then
                nLeft = ev.MarginBounds.Left - _X
                nTop = ev.MarginBounds.Top - _Y - _offSet
            End If
            ' The background is drawn with the same shift as the parts so they stay aligned;
            ' without an image the template's background colour fills that area.
            If _PrintView Or _PrintBackImg = 0 Then
                If _BackImg IsNot Nothing Then
                    ev.Graphics.DrawImage(_BackImg, -nLeft, -nTop, _ImgWidth, _ImgHeight)
                Else
                    ev.Graphics.FillRectangle(New SolidBrush(Color.FromArgb(_BackColor)), -nLeft, -nTop, _ImgWidth, _ImgHeight)
                End If
            End If
            ' Field GUID -> journal value, through the link of this template and journal type.
            Dim tValues As New Dictionary(Of String, String)
            ' The journal row, and the field link rows for this template and journal type joined
            ' on FConnectID; only the first link row is read.
            Dim jdt As DataTable = SelectParams("Select * from S_CNJournal where FID=?", ConnType.DATA, True, _mFID)
            Dim ldt As DataTable = SelectParams("Select f.* from S_CNConnectSysBill b left join S_CNConnectSysField f on b.FID=f.FConnectID where b.FNoteID=? And b.FType=?", ConnType.DATA, True, mNoteID, JourType)
            If jdt IsNot Nothing AndAlso jdt.Rows.Count > 0 AndAlso ldt IsNot Nothing AndAlso ldt.Rows.Count > 0 Then
                Dim j As DataRow = jdt.Rows(0), l As DataRow = ldt.Rows(0)
                ' One amount is shown: the debit when it is nonzero, else the credit, e.g.
                ' DebitMoney 0 and CreditMoney 250 give 250.00.
                Dim tMoney As String = If(vNes(j("DebitMoney")) <> 0, "DebitMoney", "CreditMoney")
                For Each tCol As String In New String() {"AddDate", "Opposite", "Settlement", "Summary", "DepartMent", "BType", "CashierNum", "VoucherNum", "SettlementNum", "CheckProject", tMoney}
                    ' Each journal column maps to a link column named F plus the column plus Guid,
                    ' with AddDate read from FDateGuid, e.g. Summary reads FSummaryGuid; a blank
                    ' GUID leaves that value undrawn.
                    Dim tGuid As String = Nes(l("F" & tCol.Replace("AddDate", "Date") & "Guid"))
                    Dim tVal As String = Nes(j(tCol))
                    If tCol = "AddDate" AndAlso IsDate(tVal) Then tVal = CDate(tVal).ToString("yyyy-MM-dd")
                    If tCol = tMoney Then tVal = Format(vNes(tVal), "0.00")
                    If tGuid <> "" Then tValues(tGuid) = tVal
                Next
                ' The post-user field shows the journal's Personnel value.
                If Nes(l("FPostUserGuid")) <> "" Then tValues(Nes(l("FPostUserGuid"))) = Nes(j("Personnel"))
            End If
            ' Template parts that are not deleted; parts with FIsPrint off are skipped below.
            Dim dt As DataTable = SelectRecord("Select * From S_PartProperty where FIsDel=0 And FNoteID='" & Replace(mNoteID, "'", "''") & "'", ConnType.Template, True).Tables(0)
            For Each r As DataRow In dt.Rows
                If Not CBool(vNes(r("FIsPrint"))) Then Continue For
                Dim x As Integer = vNes(r("FLeft")) + 1 - nLeft, y As Integer = vNes(r("FTop")) + 1 - nTop
                Dim w As Integer = vNes(r("FWidth")) + 1, h As Integer = vNes(r("FHeight")) + 1
                Dim tType As String = Nes(r("FType"))
                ' Pen width is at least 1 and the dash style is clamped to 0 to 4, the range from
                ' Solid to DashDotDot.
                Dim tPen As New Pen(Color.FromArgb(vNes(r("FLineColor"))), Math.Max(1, CInt(vNes(r("FLineWidth")))))
                tPen.DashStyle = CType(Math.Min(4, Math.Max(0, CInt(vNes(r("FLineType"))))), Drawing2D.DashStyle)
                If tType = "Line" Then
                    ' For lines FWidth and FHeight are the end point.
                    ev.Graphics.DrawLine(tPen, x, y, w - nLeft, h - nTop)
                ElseIf tType = "Retangle" Then
                    ' Part types are compared exactly, so the stored spelling Retangle is what
                    ' selects a frame.
                    ev.Graphics.DrawRectangle(tPen, x, y, w, h)
                Else
                    Dim tText As String = Nothing
                    ' Labels draw their own text; other parts draw only when their GUID has a
                    ' journal value, so unlinked fields are skipped.
                    If tType = "Label" Then
                        tText = Nes(r("FLabText"))
                    ElseIf tValues.ContainsKey(Nes(r("FGuid"))) Then
                        tText = tValues(Nes(r("FGuid")))
                    End If
                    If tText Is Nothing Then Continue For
                    ' An empty font name falls back to 宋体 at 9 points; a stored size is raised to
                    ' at least 1 point.
                    Dim tFont As Font = If(Nes(r("FFontName")) = "", New Font("宋体", 9), New Font(Nes(r("FFontName")), Math.Max(1, CSng(vNes(r("FFontSize")))), CType(vNes(r("FFontStyle")), FontStyle)))
                    ' A stored fore colour of 0 draws as solid black rather than the fully
                    ' transparent colour FromArgb(0) would give.
                    Dim tBrush As Brush = If(vNes(r("FForeColors")) = 0, Brushes.Black, New SolidBrush(Color.FromArgb(vNes(r("FForeColors")))))
                    Using sf As New StringFormat
                        sf.LineAlignment = StringAlignment.Center
                        ' Text is centred vertically; Currency parts align right, Labels centre,
                        ' and all other types align left.
                        sf.Alignment = If(tType = "Currency", StringAlignment.Far, If(tType = "Label", StringAlignment.Center, StringAlignment.Near))
                        ev.Graphics.DrawString(tText, tFont, tBrush, New RectangleF(x, y, w, h), sf)
                    End Using
                    ' A label's border uses the same pen as the template's lines and frames.
                    If tType = "Label" AndAlso CBool(vNes(r("FIsPrintBorder"))) Then ev.Graphics.DrawRectangle(tPen, x, y, w, h)
                End If
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub
End Class
