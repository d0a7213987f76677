''' <summary>
''' Edits one record of a table named by mTName, whose editable columns are listed in S_BaseFiled
''' for the class ID given to the constructor. On load, each listed field becomes a grid row holding
''' its key flag, display name and, when a record ID was supplied, that record's current value.
''' Pressing OK checks that key fields are filled and that no other record has the same
''' FItem0/FItem1 pair, then runs one batch: an optional blank insert followed by one update per
''' field. On success, the owning FrmBasicDef reloads the table and the form closes.
''' </summary>
Public Class FrmNewData
    ''' <summary>
    ''' Field metadata. Row i describes grid row i, and btnOk_Click relies on that pairing to find
    ''' each column name.
    ''' </summary>
    Private _nddt As DataTable = Nothing
    Private _Count As Integer
    Private mClsID As Integer
    Private mFID As Integer
    Private _mfrmItem As FrmBasicDef = Nothing
    Public Property FFrmBaseItem() As FrmBasicDef
        Get
            Return _mfrmItem
        End Get
        Set(ByVal value As FrmBasicDef)
            _mfrmItem = value
        End Set
    End Property
    ''' <summary>
    ''' Table name that is placed directly into the SQL. It must be set before the form loads
    ''' whenever a record ID was given, and before OK is pressed.
    ''' </summary>
    Public mTName As String = ""
    Private Sub FrmNewData_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            LoadInfo()

            ' Sorting is disabled because sorting would reorder grid rows and break their index
            ' pairing with _nddt and the FItem0/FItem1 row positions.
            dgvInfo.Columns(0).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvInfo.Columns(1).SortMode = DataGridViewColumnSortMode.NotSortable
            dgvInfo.Columns(2).SortMode = DataGridViewColumnSortMode.NotSortable
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            CommonClass.ModCommon.MsgShow(ex, "111001", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Returns True only if at least one row is flagged as a key and every key row has a non-empty
    ''' value. For example, key flags True,True with values "A","" gives False. A grid with no key
    ''' rows also gives False, since the result starts False and is never set True.
    ''' </summary>
    Private Function CheckIsValue() As Boolean
        ' A runtime error moves on to the next statement instead of raising.
        On Error Resume Next
        If dgvInfo.Rows.Count <= 0 Then Return False

        Dim i As Integer
        CheckIsValue = False
        For i = 0 To dgvInfo.Rows.Count - 1
            If dgvInfo.Rows(i).Cells(0).EditedFormattedValue.ToString().Trim() = "True" Then
                If (Not dgvInfo.Rows(i).Cells(2).Value Is Nothing) And (dgvInfo.Rows(i).Cells(2).Value <> "") Then
                    CheckIsValue = True
                Else
                    CheckIsValue = False
                    Exit For
                End If
            End If
        Next
        If CheckIsValue = False Then
            MessageBox.Show("请输入主键内容。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        Return CheckIsValue
    End Function

    Private Sub LoadInfo()

        Try
            ' Only fields with a non-empty display name are loaded, ordered by FieldID. This order
            ' fixes the grid row order.
            _nddt = CommonClass.ModCommon.SelectRecord("Select * from S_BaseFiled where ClassID=" & mClsID & " And iif(isnull(FieldShowName),'',FieldShowName)<>'' Order By FieldID", CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If _nddt Is Nothing Then Exit Sub
            _Count = _nddt.Rows.Count

            Dim lsttmp As DataTable = Nothing
            For i As Integer = 0 To _Count - 1
                Dim drr As New System.Windows.Forms.DataGridViewRow
                drr.CreateCells(dgvInfo)
                If Fun.vNes(_nddt.Rows(i).Item("IsKey")) = 1 Then
                    drr.Cells(0).Value = "True"
                Else
                    drr.Cells(0).Value = "False"
                End If
                drr.Cells(1).Value = Fun.Nes(_nddt.Rows(i).Item("FieldShowName"))
                ' A record ID of 0 means a new record, so the values start blank. Otherwise one
                ' query per field reads that column from the record; if the record is not found,
                ' the cell stays empty.
                If mFID = 0 Then
                    drr.Cells(2).Value = ""
                Else
                    lsttmp = CommonClass.ModCommon.SelectRecord("Select " & Fun.Nes(_nddt.Rows(i).Item("FieldName")) & " from " & mTName & "  where ID=" & mFID, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
                    If lsttmp Is Nothing Then Exit Sub
                    If lsttmp.Rows.Count > 0 Then
                        drr.Cells(2).Value = Fun.Nes(lsttmp.Rows(0).Item(0))
                    End If
                End If
                dgvInfo.Rows.Add(drr)
            Next i

            Exit Sub
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            CommonClass.ModCommon.MsgShow(ex, "111002", "", "")
        End Try
    End Sub

    ''' <summary>
    ''' Both arguments are only read and then copied into fields. The default of 0 for _FID means a
    ''' new record is to be added.
    ''' </summary>
    Public Sub New(ByRef _ClsID As Integer, Optional ByRef _FID As Integer = 0)
        Me.InitializeComponent()
        Icon = CommonClass.ModCommon.GetIcon()
        mClsID = _ClsID
        mFID = _FID
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim NewContents As String
        Dim blCurResult As Boolean
        Try
            Dim lsttmp As DataTable
            If mClsID = 0 Then Exit Sub
            If Not CheckIsValue() Then Exit Sub

            Dim olstSql As New Collection
            Dim strUpSql As String = ""
            NewContents = ""
            If mTName Is Nothing Then Exit Sub

            ' Grid rows 0 and 1 are compared against FItem0 and FItem1, so the first two loaded
            ' fields are the ones checked for duplicates.
            Dim strSql As String = "Select FItem0,FItem1 From " & mTName & " Where FItem1='" & CommonClass.ModCommon.CheckSQL(CStr(dgvInfo.Rows(1).Cells(2).Value)) & "' And FItem0='" & CommonClass.ModCommon.CheckSQL(CStr(dgvInfo.Rows(0).Cells(2).Value)) & "'"
            ' When editing, the record itself is excluded, so saving it with its key values
            ' unchanged is not reported as a duplicate.
            If mFID <> 0 Then strSql &= " And ID<>" & mFID
            lsttmp = CommonClass.ModCommon.SelectRecord(strSql, CommonClass.ModCommon.ConnType.DATA, True).Tables(0)
            If lsttmp Is Nothing Then Exit Sub
            If lsttmp.Rows.Count > 0 Then
                MessageBox.Show("存在相同的记录。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If

            If mFID = 0 Then
                ' The blank row is inserted first. The updates below then target max(ID), so they
                ' fill the new row only if it receives the largest ID.
                olstSql.Add("Insert into " & mTName & "(FItem0,FItem1) values ('','')")
            End If

            If _nddt Is Nothing Then Exit Sub
            For i As Integer = 0 To _Count - 1
                NewContents = Fun.Nes(dgvInfo.Rows(i).Cells(2).Value)
                blCurResult = True
                ' Grid row i supplies the value and _nddt row i supplies the column name. For
                ' example, FieldName FItem2 with value x and mFID 5 gives: Update T set FItem2 =
                ' 'x' where ID=5.
                strUpSql = "Update " & mTName & " set " & Fun.Nes(_nddt.Rows(i).Item("Fieldname")) & " = "
                strUpSql &= "'" & CommonClass.ModCommon.CheckSQL(NewContents) & "'"
                If mFID <> 0 Then
                    strUpSql &= " where ID=" & mFID & ""
                Else
                    strUpSql &= " where ID=(select max(ID) from " & mTName & ")"
                End If
                If blCurResult = True Then olstSql.Add(strUpSql)
            Next
            ' A result above -1 counts as success. On any other result the form stays open and the
            ' parent is not refreshed.
            If CommonClass.ModCommon.ExecuteNonQuerys(olstSql, CommonClass.ModCommon.oOlecon) > -1 Then
                If Not _mfrmItem Is Nothing Then _mfrmItem.LoadSubItemsInfo(mTName)
                Close()
            End If

        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString())
            CommonClass.ModCommon.MsgShow(ex, "111003", "", "")
        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
