' Shows a print preview of a bill or report and sends it to the printer from the same window. Two
' documents are kept: the preview document is what PrintPreviewControl1 displays, and the print
' document is what gets printed, both set by the caller or pulled from the owning edit or relate
' form. LoadPreView applies orientation and paper size from the note's print settings, or A4 when
' there are none, and runs on load and again after the page setup dialog. Printing first checks
' permission, then has the owning form save, then prints and marks the bill as printed in
' S_BillManager.
Imports CommonClass.ModCommon
Public Class FrmPreView
     ''' <summary>
     ''' Document displayed in the preview control; kept separate from _PrintDoc, which is the one
     ''' sent to the printer.
     ''' </summary>
     Private _PreViewDoc As Printing.PrintDocument
    Private _PrintDoc As Printing.PrintDocument
    ''' <summary>
    ''' Type, private field and private method of PrintPreviewControl, looked up once in the
    ''' constructor and reused by the mouse wheel handler to scroll the preview.
    ''' </summary>
    Private _t As Type
    Private _Position As System.Reflection.FieldInfo
    Private _SetPositionMethod As System.Reflection.MethodInfo

    Private mID As Integer
    ''' <summary>
    ''' Note ID used to read print settings and to match S_BillManager rows; the constructor fills
    ''' it from Fun.NoteID when no ID is passed in.
    ''' </summary>
    Private mNoteID As String = ""
     ''' <summary>
     ''' Owning forms: which one is set decides where the note ID, documents and save step come
     ''' from.
     ''' </summary>
     Dim mFrmEdit As FrmEdit
     Dim mFrmRelate As FrmRelate
     Private mDataBridge As DataBridge1

    Private Enum ZoomType
        Z25 = 0
        Z50 = 1
        Z75 = 2
        Z100 = 3
        Z150 = 4
    End Enum

    Private Sub MenuItem25_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem25.Click
        Zooms(0.25)
        CheckedZoom(ZoomType.Z25)
    End Sub

    Private Sub FrmPreView_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        tsbPageSetting.Visible = True
        LoadPreView()
    End Sub

    ''' <summary>
    ''' Scrolls the preview by a pixel distance rather than by scroll clicks, because the control
    ''' offers no public scroll position.
    ''' </summary>
    Private Sub PreView_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles PrintPreviewControl1.MouseWheel
        On Error Resume Next

        If Not SystemInformation.MouseWheelPresent Then Exit Sub

        ' Example: Delta 120 with a scroll delta of 120 and 3 scroll lines gives 1 × 3 × 12 = 36,
        ' and at zoom 1.5 that becomes 54 pixels.
        Dim Lines As Single = Math.Abs(e.Delta) / SystemInformation.MouseWheelScrollDelta
        Lines *= SystemInformation.MouseWheelScrollLines
        ' Set how much to scroll
        Const PIXELS_TO_DROP_PER_WHEEL_MOVE As Integer = 12
        Lines *= PIXELS_TO_DROP_PER_WHEEL_MOVE

        'Now multiply the lines by the zoom factor
        Lines *= Convert.ToSingle(PrintPreviewControl1.Zoom)

        ' Determine which way to scroll
        Dim MovementDirection As Integer
        ' A negative Delta moves the position down by 54 in the example above, a positive one
        ' moves it up by 54.
        If e.Delta < 0 Then
            ' User rolled the wheel down, so make the position larger
            MovementDirection = Math.Round(Lines)
        Else
            ' User rolled the wheel up, so make the position smaller
            MovementDirection = -Math.Round(Lines)
        End If

        'Scroll the control
        'The followign shows the approach when passing the distance, not the scroll clicks
        'Change the position field, call the SetPositionNoInvalidate method, 
        '   and re-draw the control
        Dim position As System.Drawing.Point = DirectCast(_Position.GetValue(PrintPreviewControl1), System.Drawing.Point)
        _SetPositionMethod.Invoke(PrintPreviewControl1, New Object() {New Point(position.X + 0, position.Y + MovementDirection)})
    End Sub

    Public Property PrintDoc() As Printing.PrintDocument
        Get
            Return _PrintDoc
        End Get
        Set(ByVal value As Printing.PrintDocument)
            _PrintDoc = value
        End Set
    End Property

    Public Property PreViewDoc() As Printing.PrintDocument
        Get
            Return _PreViewDoc
        End Get
        Set(ByVal value As Printing.PrintDocument)
            _PreViewDoc = value
        End Set
    End Property
    Public Property sDataBridge() As DataBridge1
        Set(ByVal value As DataBridge1)
            Me.mDataBridge = value
        End Set
        Get
            Return Me.mDataBridge
        End Get
    End Property
    ''' <summary>
    ''' When True the form works as a report preview: it skips the note's print settings and uses
    ''' A4, prints _PrintDoc directly, and does not update S_BillManager.
    ''' </summary>
    Private _IsPrintReport As Boolean = False
    Public Property IsPrintReport() As Boolean
        Set(ByVal value As Boolean)
            _IsPrintReport = value
        End Set
        Get
            Return _IsPrintReport
        End Get
    End Property
    ''' <summary>
    ''' Exits without changing anything when there is no preview document, or when PrintSet_dr
    ''' returns Nothing for the note.
    ''' </summary>
    Private Sub LoadPreView()
        Dim ps As Drawing.Printing.PaperSize
        Try
            With PrintPreviewControl1
                .Document = _PreViewDoc
                If .Document Is Nothing Then Exit Sub
                ' Mono's preview keeps its page controller on the document: a document shown in an
                ' earlier preview would draw into that one and leave this preview blank.
                .Document.PrintController = Nothing
                Dim dr() As DataRow
                If IsPrintReport = False Then
                    dr = PrintSet_dr(mNoteID)
                    If dr Is Nothing Then Exit Sub
                    If dr.Length > 0 Then
                        ' FOrient 2 means portrait; any other value means landscape.
                        If vNes(dr(0)("FOrient")) = 2 Then
                            .Document.DefaultPageSettings.Landscape = False
                        Else
                            .Document.DefaultPageSettings.Landscape = True
                        End If

                        ' The paper size takes its name from FPrinterName and its width and height
                        ' from FWidth and FHeight of the first settings row.
                        ps = New Drawing.Printing.PaperSize(Nes(dr(0)("FPrinterName")), vNes(dr(0)("FWidth")), vNes(dr(0)("FHeight")))
                    Else
                        ' With no settings row for the note, the default is A4, with its sizes
                        ' passed through CM_Pixel at 96.
                        ps = New Drawing.Printing.PaperSize(A4PaperName, CM_Pixel(A4Width, 96), CM_Pixel(A4Height, 96))
                    End If

                Else
                    ps = New Drawing.Printing.PaperSize(A4PaperName, CM_Pixel(A4Width, 96), CM_Pixel(A4Height, 96))
                End If

                ' The paper size is set on both the printer's default page settings and the
                ' document's page settings so the two agree.
                .Document.PrinterSettings.DefaultPageSettings.PaperSize = ps
                .Document.DefaultPageSettings.PaperSize = ps

                ' The zoom is reset to 100% each time, and the menu check is kept in step with it.
                .Zoom = 1.0
            End With
            CheckedZoom(ZoomType.Z100)

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try

    End Sub

    Private Sub tsbPageSetting_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPageSetting.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            Dim frmStyle As PrintSet = Nothing
            ' The note ID comes from the owning form only when exactly one of the two owners is
            ' set; with both or neither set, PrintSet gets an empty ID.
            If (mFrmEdit IsNot Nothing) And (mFrmRelate Is Nothing) Then


                frmStyle = New PrintSet(Fun.NoteID)
                ' Takes the owner's current documents again so the reloaded preview shows what
                ' that form holds now.
                _PrintDoc = mFrmEdit.mPrintDoc
                _PreViewDoc = mFrmEdit.mPreViewDoc

            ElseIf (mFrmRelate IsNot Nothing) And (mFrmEdit Is Nothing) Then

                frmStyle = New PrintSet(mFrmRelate.RelateNoteID)
                _PrintDoc = mFrmRelate.mPrintDoc
                _PreViewDoc = mFrmRelate.mPreViewDoc

            Else
                frmStyle = New PrintSet("")
            End If
            frmStyle.ShowDialog(Me)
                ' Only a confirmed dialog reloads the layout; InvalidatePreview makes the control
                ' regenerate its pages with the new settings.
                If frmStyle._OK Then
                    LoadPreView()
                    PrintPreviewControl1.InvalidatePreview()
                    PrintPreviewControl1.Refresh()

                End If
                frmStyle.Dispose()
                Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default

        End Try

    End Sub

    ''' <summary>
    ''' Changes only the zoom factor; the caller updates the menu check marks afterwards.
    ''' </summary>
    Private Sub Zooms(ByVal _Zoom As Double)
        Try
            PrintPreviewControl1.Zoom = _Zoom
            PrintPreviewControl1.Refresh()
            Me.Refresh()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Leaves exactly one zoom menu item checked, matching the given zoom level.
    ''' </summary>
    Private Sub CheckedZoom(ByVal _Type As ZoomType)
        Select Case _Type
            Case ZoomType.Z25
                MenuItem25.Checked = True
                MenuItem50.Checked = False
                MenuItem75.Checked = False
                MenuItem100.Checked = False
                MenuItem150.Checked = False
            Case ZoomType.Z50
                MenuItem25.Checked = False
                MenuItem50.Checked = True
                MenuItem75.Checked = False
                MenuItem100.Checked = False
                MenuItem150.Checked = False
            Case ZoomType.Z75
                MenuItem25.Checked = False
                MenuItem50.Checked = False
                MenuItem75.Checked = True
                MenuItem100.Checked = False
                MenuItem150.Checked = False
            Case ZoomType.Z100
                MenuItem25.Checked = False
                MenuItem50.Checked = False
                MenuItem75.Checked = False
                MenuItem100.Checked = True
                MenuItem150.Checked = False
            Case ZoomType.Z150
                MenuItem25.Checked = False
                MenuItem50.Checked = False
                MenuItem75.Checked = False
                MenuItem100.Checked = False
                MenuItem150.Checked = True


        End Select
    End Sub

    Private Sub MenuItem50_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem50.Click
        Zooms(0.5)
        CheckedZoom(ZoomType.Z50)
    End Sub

    Private Sub MenuItem75_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem75.Click
        Zooms(0.75)
        CheckedZoom(ZoomType.Z75)
    End Sub

    Private Sub MenuItem100_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem100.Click
        Zooms(1.0)
        CheckedZoom(ZoomType.Z100)
    End Sub

    Private Sub MenuItem150_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuItem150.Click
        Zooms(1.5)
        CheckedZoom(ZoomType.Z150)
    End Sub

    ''' <summary>
    ''' The steps run in a fixed order: permission check, save through the owning form, then print.
    ''' </summary>
    Private Sub tsbPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbPrint.Click
        Try
            '判断是否可打印
            If Managers() = False AndAlso cCanPrint() = False Then
                MsgInfo()
                Exit Sub
            End If
            If (mFrmEdit IsNot Nothing) Then
                ' The save is called with False; if it returns False, printing stops and the bill
                ' state is not changed.
                If mFrmEdit.FIsFrmEdit Then
                    mFrmEdit.CheckIsSaveClick = True
                    If mFrmEdit.saveClick(False) = False Then
                        Exit Sub
                    End If
                End If
            ElseIf (mFrmRelate IsNot Nothing) Then
                mFrmRelate.ChkSaveClk = True
                If mFrmRelate.saveClick(False) = False Then
                    Exit Sub
                End If
            End If
            Me.Cursor = Cursors.WaitCursor
            ' A non-report print goes through the data bridge when one is set; otherwise setPrint
            ' prints, and only a True result marks the bill as printed.
            If IsPrintReport = False Then
                If sDataBridge IsNot Nothing Then
                    sDataBridge.tsbPrint_Click(sender, e)
                Else
                    If setPrint(_PrintDoc, mNoteID, mID) = True Then
                        ExBillManager()
                    End If
                End If
            Else
                _PrintDoc.Print()
            End If
            Me.Cursor = Cursors.Default
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default

        End Try
    End Sub

    Private Sub tsbExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tsbExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Every argument is optional; _id 0 is treated by ExBillManager as a new bill whose ID must
    ''' come from the owning form.
    ''' </summary>
    Public Sub New(Optional ByVal _id As Integer = 0, Optional ByVal _NoteID As String = "", Optional ByVal _FrmEdit As FrmEdit = Nothing, Optional ByVal _FrmRelate As FrmRelate = Nothing)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        On Error Resume Next
        Me.mFrmEdit = _FrmEdit
        Me.mFrmRelate = _FrmRelate
        Me.Icon = GetIcon()
        mID = _id
        If _NoteID = "" Then
            mNoteID = Fun.NoteID
        Else
            mNoteID = _NoteID
        End If

        _t = GetType(PrintPreviewControl)
        ' The private position field and SetPositionNoInvalidate method are found by name;
        ' NonPublic and Instance flags are needed because both are non-public instance members.
        _Position = _t.GetField("position", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.ExactBinding)
        _SetPositionMethod = _t.GetMethod("SetPositionNoInvalidate", System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.ExactBinding)
    End Sub

    ''' <summary>
    ''' Sets BillState from 0 to 1 for the bill's InfoID and note, which records that the bill has
    ''' been printed.
    ''' </summary>
    Private Sub ExBillManager()
        Try

            If mNoteID = "" Then
                mNoteID = Fun.NoteID
            End If

            If Me.mFrmEdit IsNot Nothing Then
                If Me.mFrmEdit.FIsFrmEdit Then
                    ' With mID 0 the bill's ID is not known, so the owner's getMaxInfoID is used
                    ' to find the most recently saved record.
                    If mID = 0 Then
                        ' Single quotes in the note ID are doubled so that the value stays inside
                        ' its SQL string literal.
                        ExecuteQuerys("update S_BillManager set BillState=1 where BillState=0 And InfoID=" & CStr(mFrmEdit.getMaxInfoID(False)) & " and FNoteID='" & Replace(mNoteID, "'", "''") & "'", ConnType.DATA, True)
                    End If
                End If
            ElseIf Me.mFrmRelate IsNot Nothing Then
                If mID = 0 Then
                    ExecuteQuerys("update S_BillManager set BillState=1 where BillState=0 And InfoID=" & CStr(mFrmRelate.getMaxInfoID()) & " and FNoteID='" & Replace(mNoteID, "'", "''") & "'", ConnType.DATA, True)
                End If
            End If

            ' This update also runs with mID as the InfoID, including when mID is 0 and the owner
            ' update above has already run.
            ExecuteQuerys("update S_BillManager set BillState=1 where BillState=0 And InfoID=" & CStr(mID) & " and FNoteID='" & Replace(mNoteID, "'", "''") & "'", ConnType.DATA, True)
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Prints through a print dialog: it checks permission only after the user confirms, copies the
    ''' chosen copy count onto _PrintDoc, and names the printed document from getNotesName.
    ''' </summary>
    Private Sub tsbPrint1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Try
            Dim dlg As New PrintDialog
            With dlg
                .Document = _PrintDoc
                .Document = _PreViewDoc
                .AllowPrintToFile = False
                .UseEXDialog = True
                If .ShowDialog = Windows.Forms.DialogResult.OK Then
                    '判断是否可打印
                    If Managers() = False AndAlso cCanPrint() = False Then
                        MsgInfo()
                        Exit Sub
                    End If

                    _PrintDoc.PrinterSettings.Copies = .Document.PrinterSettings.Copies
                    .Document.DocumentName = getNotesName(mNoteID)
                    .Document.Print()
                    ' In report mode the bill state is left as it is.
                    If IsPrintReport = False Then
                        ExBillManager()
                    End If
                End If
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)

        End Try
    End Sub

End Class
