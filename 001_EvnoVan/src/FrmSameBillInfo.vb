' Shows in a grid the bills of one note type that share an amount inside a repeat rule's date
' window. loadInfo reads the S_Repeat row for mFNoteID to get the window. It then selects bills
' with amount mFMoney in that window and, for each bill, fetches its field rows through _Data.
' ProcedureData pivots those rows, with help from GetRow, into one grid row per record. The caller
' sets mFNoteID and mFMoney and calls loadInfo before showing the form, so the Load handler can
' then relabel and hide the fixed columns.
Imports CommonClass

Public Class FrmSameBillInfo

    ''' <summary>
    ''' Note type key, with quotes doubled, used in every query here, so it must be set before
    ''' loadInfo runs.
    ''' </summary>
    Public Property mFNoteID As String = ""
    Public Property mFDate As String = ""
    ''' <summary>
    ''' Amount that bills must equal in loadInfo; CStr writes it into the SQL in the current
    ''' culture's number format.
    ''' </summary>
    Public Property mFMoney As Double = 0
    ''' <summary>
    ''' Display labels for BillState codes 2, 1 and 0, chosen in ProcedureData.
    ''' </summary>
    Const BillCancel As String = "已作废"
    Const BillPrint As String = "已打印"
    Const NewBill As String = "已开单"


    ''' <summary>
    ''' The grid makes its columns anew when the form is shown (Mono), so the column titles and
    ''' hidden columns are set here, after loadInfo has filled it.
    ''' </summary>
    Private Sub FrmSameBillInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' ProcedureData always creates these six columns first, so six or more columns means
            ' data is bound; after an early exit from loadInfo the grid has no columns and this
            ' block is skipped.
            If dgvInfo.Columns.Count >= 6 Then
                dgvInfo.Columns("d.InfoID").HeaderText = "分录页码"
                dgvInfo.Columns("FWhoNewBill").HeaderText = "制单人"
                dgvInfo.Columns("FWho").HeaderText = "领用人"
                dgvInfo.Columns("FNoteNum").HeaderText = "票据号码"
                dgvInfo.Columns("BillState").HeaderText = "票据状态"
                dgvInfo.Columns("Dates").HeaderText = "开单日期"

                dgvInfo.Columns("d.InfoID").Visible = False
                dgvInfo.Columns("FWhoNewBill").Visible = False
                dgvInfo.Columns("FWho").Visible = False
                dgvInfo.Columns("FNoteNum").Visible = False
                dgvInfo.Columns("BillState").Visible = False
                dgvInfo.Columns("Dates").Visible = False
            End If
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Builds the grid table by merging the pivoted table of each matching bill, then binds it once
    ''' at the end.
    ''' </summary>
    Public Sub loadInfo()
        Try
            Cursor = Cursors.WaitCursor

            Dim sql As String = ""
            Dim dtSame As DataTable = Nothing
            Dim dtinfo As New DataTable
            Dim intInfoID As Integer = 0
            Dim dtNewData As DataTable = Nothing
            Dim FMoney As Double = 0
            Dim FBegDate As Date = #1/1/1900#
            Dim FEndDate As Date = #1/1/1900#
            Dim mFDateGuid As String = ""
            Dim mFMoneyGuid As String = ""

            ' Doubling single quotes lets the note id sit inside a SQL string literal.
            sql = "Select * from S_Repeat where FNoteID='" & Replace(mFNoteID, "'", "''") & "'"
            dtSame = ModCommon.SelectRecord(sql, ModCommon.ConnType.DATA, True).Tables(0)
            ' With no repeat rule for this note type, the grid stays unbound.
            If dtSame Is Nothing Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            If dtSame.Rows.Count = 0 Then
                Cursor = Cursors.Default
                Exit Sub
            End If
            ' Converting to "yyyy-MM-dd" text and back drops the time of day, so the window runs
            ' from midnight of the first day to midnight of the last day.
            FBegDate = CDate(Convert.ToDateTime(Fun.Nes(dtSame.Rows(0).Item("FBegDate"))).ToString("yyyy-MM-dd"))
            FEndDate = CDate(Convert.ToDateTime(Fun.Nes(dtSame.Rows(0).Item("FEndDate"))).ToString("yyyy-MM-dd"))

            FMoney = CDbl(Fun.vNes(dtSame.Rows(0).Item("FMoney")))
            mFDateGuid = Fun.Nes(dtSame.Rows(0).Item("FDateGuid"))
            mFMoneyGuid = Fun.Nes(dtSame.Rows(0).Item("FMoneyGuid"))

            ' The # delimiters form Access-style date literals, and both bounds are inclusive.
            sql = "Select * from S_BillManager where FNoteID='" & Replace(mFNoteID, "'", "''") & "' And FRJE=" & _
                CStr(mFMoney) & "  And FRDate>=#" & FBegDate.ToString("yyyy-MM-dd") & _
                "# and FRDate<=#" & FEndDate.ToString("yyyy-MM-dd") & "#"

            dtSame = ModCommon.SelectRecord(sql, ModCommon.ConnType.DATA, True).Tables(0)
            If dtSame IsNot Nothing Then
                ' Each bill is pivoted on its own. dtinfo has no primary key, so Merge appends
                ' rows and adds any columns it lacks, which lets bills with different properties
                ' share one table.
                For i As Integer = 0 To dtSame.Rows.Count - 1
                    intInfoID = CInt(Fun.vNes(dtSame.Rows(i).Item("InfoID")))
                    dtNewData = _Data(intInfoID)
                    dtNewData = ProcedureData(dtNewData)
                    ' A bill whose load or pivot failed returns Nothing and is left out.
                    If dtNewData IsNot Nothing Then
                        dtinfo.Merge(dtNewData)
                    End If
                Next
            End If

            Cursor = Cursors.Default
            dgvInfo.DataSource = dtinfo

        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Me.Cursor = Cursors.Default
            ' After logging, the user is shown the error under code RT000001.
            ModCommon.MsgShow(ex, "RT000001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns one row per stored field value of the record _nInfoID, joined with its bill data and
    ''' note name, for visible fields (FIsShow=0) only.
    ''' </summary>
    Private Function _Data(ByVal _nInfoID As Integer) As DataTable
        Try
            Dim sql As String
            Dim ds As DataSet
            Dim dt As DataTable

            sql = "select d.InfoID,d.FNoteID,FGuid,DataType,FName,FConText,FIntContext,FIsShow,FWho,FDate,BillState,FWhoNewBill,FNoteNum from (S_Data d left join S_BillManager b on b.InfoID=d.InfoID) left join S_NoteName n on d.FNoteID=n.FNoteID where FIsShow=0 "

            ' When the user is not a manager and cShowOwnBill is False, only records whose FWho
            ' equals the current user are returned.
            If Fun.Managers = False Then
                If Fun.cShowOwnBill = False Then
                    sql = sql & " And FWho='" & Replace(Fun.mUserName, "'", "''") & "' "
                End If
            End If

            sql &= " And d.FNoteID='" & Replace(mFNoteID, "'", "''") & "'"
            ' The integer id is appended without quotes.
            sql &= " And d.InfoID=" & _nInfoID & ""
            sql &= " order by d.InfoID"

            ds = ModCommon.SelectRecord(sql, ModCommon.ConnType.DATA, True)

            dt = ds.Tables(0)
            Return dt
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' Pivots field-value rows into one row per InfoID, with one column per property name plus six
    ''' fixed columns.
    ''' </summary>
    Private Function ProcedureData(ByVal gt As DataTable) As DataTable
        Try
            Dim dt As New DataTable
            Dim nInfoID As Integer = 0
            Dim nGuid As String = ""
            Dim nType As Integer = 0
            Dim nBillState As String = ""
            Dim nDate As Date = Now
            Dim row As DataRow = Nothing

            Dim dtProp As DataTable = Nothing
            ' These fixed columns come first; FrmSameBillInfo_Load relies on their names and
            ' count.
            dt.Columns.Add("d.InfoID")
            dt.Columns.Add("FWhoNewBill")
            dt.Columns.Add("FWho")
            dt.Columns.Add("FNoteNum")
            dt.Columns.Add("BillState")
            dt.Columns.Add("Dates")

            ' If the template connection for the note path cannot be opened, the result is Nothing
            ' and loadInfo skips this bill.
            If ModCommon.OpenConnections(Fun.ReadLinkIni_NotePath(Fun.NoteID), ModCommon.ConnType.Template) = False Then
                Return Nothing
            End If

            dtProp = ModCommon.SelectRecord("Select FGuid,FDataType,FName From S_PartProperty where FIsDel=0 And FNoteID ='" & Replace(Fun.NoteID, "'", "''") & "'", ModCommon.ConnType.Template, True).Tables(0)

            If dtProp Is Nothing Then
                Return Nothing
            End If

            ' Creating a column for each property ahead of time gives it a column even when the
            ' record has no value for it.
            For i As Integer = 0 To dtProp.Rows.Count - 1
                dt.Columns.Add(dtProp.Rows(i)("FName")) '以字段名称 做标题头
            Next

            Dim drTemp As DataRow()

            For Each dtRow As DataRow In gt.Rows
                nInfoID = Fun.vNes(dtRow("InfoID")) '记录ID
                nGuid = Fun.Nes(dtRow("FName")) '列 标题头名称=属性名称

                ' The property's FDataType is found by matching FGuid; type 1 gets number
                ' formatting below.
                drTemp = dtProp.Select("FGuid='" & Fun.Nes(dtRow("FGuid")) & "'")
                If drTemp.Length > 0 Then
                    nType = Fun.vNes(drTemp(0)("FDataType"))
                End If

                ' A field name missing from the property list still gets its own column.
                If dt.Columns.Contains(nGuid) = False Then
                    dt.Columns.Add(nGuid)
                End If

                ' Field rows that share an InfoID collapse into one row; for example, three rows
                ' with InfoID 7 fill three cells of the same row.
                row = GetRow(dt, nInfoID)
                If row Is Nothing Then
                    row = dt.NewRow
                    row("d.InfoID") = nInfoID
                    dt.Rows.Add(row)
                End If

                ' For type 1, a numeric FContext is shown as FIntContext formatted with idsCurFmt;
                ' any other value is shown as raw text.
                If nType = 1 Then
                    If IsNumeric(dtRow("FContext")) Then
                        row(nGuid) = Format(Fun.vNes(dtRow("FIntContext")), idsCurFmt)
                    Else
                        row(nGuid) = Fun.Nes(dtRow("FContext"))
                    End If
                Else
                    row(nGuid) = Fun.Nes(dtRow("FContext"))
                End If

                ' A code other than 0, 1 or 2 keeps the label set by the previous row, which
                ' starts as empty.
                Select Case Fun.vNes(dtRow("BillState"))
                    Case 0
                        nBillState = NewBill
                    Case 1
                        nBillState = BillPrint
                    Case 2
                        nBillState = BillCancel
                End Select

                row("FWhoNewBill") = Fun.Nes(dtRow("FWhoNewBill"))
                row("FWho") = Fun.Nes(dtRow("FWho"))
                row("FNoteNum") = Fun.Nes(dtRow("FNoteNum"))
                row("BillState") = nBillState

                ' An empty FDate keeps the previous row's date, or the current time for the first
                ' row.
                If Fun.Nes(dtRow("FDate")) <> "" Then
                    nDate = CDate(Fun.Nes(dtRow("FDate")))
                End If

                row("Dates") = Format(nDate, "yyyy-MM-dd")
            Next

            Return dt
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Linear search on the "d.InfoID" column. It returns Nothing for a missing table, a missing
    ''' column or no match, and ProcedureData then creates a new row.
    ''' </summary>
    Private Function GetRow(ByVal gt As DataTable, ByVal id As Integer) As DataRow
        Try
            If gt Is Nothing Then
                Return Nothing
            End If
            If gt.Columns.Contains("d.InfoID") = False Then
                Return Nothing
            End If
            For Each dtRow As DataRow In gt.Rows
                If Fun.vNes(dtRow("d.InfoID")) = id Then
                    Return dtRow
                End If
            Next
            Return Nothing
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            Return Nothing
        End Try
    End Function

    ''' <summary>
    ''' Applies the shared application icon after the designer controls are created.
    ''' </summary>
    Sub New()
        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = ModCommon.GetIcon()
    End Sub

    ''' <summary>
    ''' Closes the form without changing any data.
    ''' </summary>
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
