' Lets the user pick which fields of a bill to total and passes the choice to the parent demand
' form. On load, the checked list is filled with the distinct field names from S_Data that have
' FIsShow=0 and DataType=1 for the bill, falling back to NoteID when no bill was given. Confirming
' joins the checked names into one comma-terminated string. That string is stored in the parent's
' fStr before showCount is called.
Imports CommonClass.ModCommon
Public Class FrmFiledCount

    Private BillID As String = ""
    Private ds As DataSet
    Private frmDem As frmDemand
    Private filed As String
    Private Sub FrmFiledCount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            '选择字段绑定
            Dim sql As String = "Select Distinct FName From S_Data Where FIsShow=0 And DataType=1 "
            ' An empty BillID means the constructor received no bill.
            If Me.BillID = "" Then
                ds = SelectRecord(sql & " And FNoteID='" & Replace(NoteID, "'", "''") & "'")
            Else
                ds = SelectRecord(sql & " And FNoteID='" & Replace(BillID, "'", "''") & "'")
            End If
            If ds Is Nothing Then Exit Sub
            ' With no matching fields the list stays empty, and confirming only shows the prompt.
            If ds.Tables(0).Rows.Count <= 0 Then Exit Sub
            For i As Integer = 0 To ds.Tables(0).Rows.Count - 1
                chklstbField.Items.Add(Nes(ds.Tables(0).Rows(i)("FName")))
            Next
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "71001")
        End Try
    End Sub
    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 传票据号
    ''' </summary>
    ''' <param name="bID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal bID As String, ByVal frmFiledDemand As frmDemand)
        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        Me.BillID = bID
        Me.frmDem = frmFiledDemand
    End Sub
    Private Sub btnEnter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnEnter.Click
        Try
            Dim iCount As Integer = 0
            Me.filed = ""
            For i As Integer = 0 To Me.chklstbField.Items.Count - 1
                If Me.chklstbField.GetItemChecked(i) = True Then
                    iCount += 1
                    ' Each name is followed by a comma, so ticking A and C gives "A,C," with a
                    ' trailing comma.
                    Me.filed += Me.chklstbField.Items(i) + ","
                End If
            Next
            If iCount = 0 Then
                MessageBox.Show("请选择要统计的字段。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Exit Sub
            End If
            If Me.frmDem Is Nothing Then Exit Sub
            ' fStr must be set before showCount runs, since this string is the only way the choice
            ' reaches the parent.
            Me.frmDem.fStr = Me.filed
            Me.frmDem.showCount()
            Save_Logs(LogMsgType.FiledCount, eStatusType.Success)
            Me.Close()

        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "71002")
            Save_Logs(LogMsgType.FiledCount, eStatusType.Failure)
        End Try
    End Sub
End Class
