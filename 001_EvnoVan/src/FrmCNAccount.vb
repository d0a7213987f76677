Imports CommonClass.ModCommon

''' <summary>
''' 出纳结账 / 反结账. An account's open period is the month of S_CNAcct.FCloseDate (set to the build
''' date when the account is made). Closing marks that month's journal, statement and cash-count rows
''' posted (IsPost/FIsPost=1) and moves FCloseDate to the first day of the next month; the editors
''' then refuse dates before it and the journal refuses posted rows. Reopening undoes the last close.
''' </summary>
Public Class FrmCNAccount

    Private Sub FrmCNAccount_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Me.Icon = GetIcon()
            cbAcct.DisplayMember = "FAcctName"
            cbAcct.ValueMember = "FID"
            cbAcct.DataSource = SelectRecord("Select FID,FAcctName from S_CNAcct where FEnable=1 order by FID").Tables(0)
            ShowPeriod()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub cbAcct_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cbAcct.SelectedIndexChanged
        ShowPeriod()
    End Sub

    Private Sub ShowPeriod()
        If cbAcct.SelectedIndex < 0 OrElse Not IsNumeric(cbAcct.SelectedValue) Then
            lblPeriod.Text = ""
            Exit Sub
        End If
        lblPeriod.Text = "当前会计期间：" & GetCloseDate(CInt(cbAcct.SelectedValue)).ToString("yyyy年MM月")
    End Sub

    ''' <summary>The accounts one close or reopen acts on: all enabled ones when S_CNDBSet.Fzhtsjz asks for it.</summary>
    Private Function GetAcctIDs() As List(Of Integer)
        Dim ids As New List(Of Integer)
        Dim dt As DataTable = SelectParams("Select Fzhtsjz from S_CNDBSet", ConnType.DATA, True)
        If dt IsNot Nothing AndAlso dt.Rows.Count > 0 AndAlso Not bNes(CInt(vNes(dt.Rows(0)("Fzhtsjz")))) Then
            For Each r As DataRow In CType(cbAcct.DataSource, DataTable).Rows
                ids.Add(CInt(vNes(r("FID"))))
            Next
        ElseIf cbAcct.SelectedIndex >= 0 Then
            ids.Add(CInt(cbAcct.SelectedValue))
        End If
        Return ids
    End Function

    ''' <summary>
    ''' Closes (or with _Close False reopens) the period of each account. Returns the number of accounts changed.
    ''' </summary>
    Public Shared Function ClosePeriod(ByVal _ids As List(Of Integer), ByVal _Close As Boolean) As Integer
        Dim n As Integer = 0
        For Each id As Integer In _ids
            Dim tOpen As Date = GetCloseDate(id)
            Dim tBeg As Date = New Date(tOpen.Year, tOpen.Month, 1)
            Dim tFlag As Integer = 1
            Dim tNew As Date = tBeg.AddMonths(1)
            If Not _Close Then
                ' The build month is the first period: there is nothing before it to reopen.
                Dim tBuild As Date = GetBuildDate(id)
                If tBeg <= New Date(tBuild.Year, tBuild.Month, 1) Then Continue For
                tFlag = 0
                tNew = tBeg.AddMonths(-1)
            End If
            ' Closing posts every row before the new period; reopening opens the rows from the
            ' first day of the reopened month on.
            Dim tBound As String = tNew.ToString("yyyy-MM-dd")
            Dim tCmp As String = If(_Close, "<", ">=")
            If ExecuteParams("Update S_CNJournal set IsPost=?, PostUser=? where FAcctID=? And AddDate" & tCmp & "?", ConnType.DATA, True, tFlag, If(_Close, Fun.mUserName, ""), id, tBound) >= 0 AndAlso _
               ExecuteParams("Update S_CNBankStateMent set IsPost=? where FAcctID=? And FDate" & tCmp & "?", ConnType.DATA, True, tFlag, id, tBound) >= 0 AndAlso _
               ExecuteParams("Update S_CNCashCount set FIsPost=? where FAcctID=? And FDate" & tCmp & "?", ConnType.DATA, True, tFlag, id, tBound) >= 0 AndAlso _
               ExecuteParams("Update S_CNAcct set FCloseDate=? where FID=?", ConnType.DATA, True, tNew.ToString("yyyy-MM-dd"), id) >= 0 Then
                n += 1
            End If
        Next
        Return n
    End Function

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click, btnUnClose.Click
        Try
            Dim tClose As Boolean = sender Is btnClose
            If Not Managers() Then
                If bNes(If(tClose, _cnMonthClose, _cnUnMonthClose)) Then
                    MsgInfo()
                    Exit Sub
                End If
            End If
            Dim ids As List(Of Integer) = GetAcctIDs()
            If ids.Count = 0 Then Exit Sub
            If MessageBox.Show("是否确定" & If(tClose, "结账", "反结账") & "？", "信息提示", MessageBoxButtons.OKCancel, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.OK Then Exit Sub
            Dim n As Integer = ClosePeriod(ids, tClose)
            If n = 0 AndAlso Not tClose Then
                MessageBox.Show("已是建账期间，无法反结账。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                MessageBox.Show(If(tClose, "结账", "反结账") & "完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ShowPeriod()
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "CN00120")
        End Try
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
