' Lets the user pick an account and a date or period range for a journal summary before a modal
' dialog returns. On load, the caption and account query depend on mAType. The first load fills
' cbAcct with enabled accounts of that type. Each account selection then loads its currency and
' resets all four pickers to a suggested start date. btnConfirm checks the choices and closes with
' OK.
Imports CommonClass.ModCommon

Public Class FrmCNDayJournalReportChoose
#Region "变量声明"
    Private _mAType As Integer = 0
    ''' <summary>
    ''' Guards the account query so it runs only on the first Load. FirstLoadISlFilter lets a caller
    ''' read or reset it.
    ''' </summary>
    Private m_FirstLoading As Boolean = True
#End Region

#Region "成员 属性"
    Public Property mAType() As Integer
        Get
            Return _mAType
        End Get
        Set(ByVal value As Integer)
            _mAType = value
        End Set
    End Property

    Public Property FirstLoadISlFilter() As Boolean
        Get
            Return m_FirstLoading
        End Get
        Set(ByVal value As Boolean)
            m_FirstLoading = value
        End Set
    End Property
#End Region

#Region "窗体操作"

    Private Sub FrmCNDayJournalReportChoose_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            ' A value other than 0 or 1 leaves the caption unchanged, but it still filters the
            ' account query below.
            If mAType = 0 Then
                Text = "现金日记账统计"
            ElseIf mAType = 1 Then
                Text = "银行存款日记账统计"
            End If

            If m_FirstLoading Then
                m_FirstLoading = False
                Dim dt As DataTable
                Dim filter As String = ""
                dt = Nothing

                filter = "Select * from S_CNAcct where FAcctType=" & mAType & " And FEnable=1"
                dt = SelectRecord(filter, ConnType.DATA, True).Tables(0)

                cbAcct.DisplayMember = "FAcctName"
                cbAcct.ValueMember = "FID"
                cbAcct.DataSource = dt
                ' Called directly so the currency and picker limits are filled for the first
                ' account, whether or not binding the DataSource raised the event itself.
                cbAcct_SelectedIndexChanged(sender, e)
            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        DialogResult = DialogResult.Cancel
    End Sub


    Private Sub btnConfirm_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnConfirm.Click
        Try
            ' Convert.ToInt32 turns Nothing into 0, so an empty list or no selection fails the
            ' check below.
            Dim accID As Integer = Convert.ToInt32(cbAcct.SelectedValue)
            If accID <= 0 Then
                MessageBox.Show("请选择一个账户", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Return
            End If

            '检查日期
            If rbDate.Checked Then
                ' Only the date parts are compared, so time of day is ignored and equal dates
                ' pass.
                If dtpDateBeg.Value.Date > dtpDateEnd.Value.Date Then
                    MessageBox.Show("开始日期不能大于结束日期。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Return
                End If
            End If

            ' Setting DialogResult closes the modal form with OK; any failed check above returns
            ' first and keeps it open.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub


    Private Sub cbAcct_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cbAcct.SelectedIndexChanged
        Try
            ' Looks up the currency of the selected account through its FCurrencyID.
            Dim ds As DataSet = SelectRecord("Select c.FCurrency from S_CNCurrency c left join S_CNAcct a on a.FCurrencyID=c.FID where a.FID=" & vNes(cbAcct.SelectedValue), ConnType.DATA, True)
            If ds Is Nothing Then Return
            ' With no currency row, txtCuy is cleared.
            If ds.Tables(0).Rows.Count > 0 Then
                txtCuy.Text = Nes(ds.Tables(0).Rows(0)("FCurrency"))
            Else
                txtCuy.Text = ""
            End If

            Dim sudggestDate As Date = GetBuildDate(CInt(vNes(cbAcct.SelectedValue)))
            ' Moves the date back to day 1 of its month; for example, day 17 gets AddDays(-16).
            sudggestDate = sudggestDate.AddDays(1 - sudggestDate.Day)  '默认时间为本账套第一天

            ' MinDate is set before Value, so every picker gets a lower bound. dtpDateEnd has no
            ' Value set here; if it was earlier than the new MinDate, the control raises it to
            ' that bound.
            dptBeg.MinDate = sudggestDate
            dptBeg.Value = sudggestDate

            dptEnd.MinDate = sudggestDate
            dptEnd.Value = sudggestDate

            dtpDateBeg.MinDate = sudggestDate
            dtpDateEnd.MinDate = sudggestDate
            dtpDateBeg.Value = sudggestDate

        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "CN00120", "", "")

        End Try
    End Sub


    Private Sub rbDate_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbDate.CheckedChanged
        ' These pickers count only when rbDate is checked. btnConfirm checks their order only in
        ' that case.
        If rbDate.Checked Then
            dtpDateBeg.Enabled = True
            dtpDateEnd.Enabled = True
        Else
            dtpDateBeg.Enabled = False
            dtpDateEnd.Enabled = False
        End If

    End Sub

    Private Sub rbPeroid_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles rbPeroid.CheckedChanged
        If rbPeroid.Checked Then
            dptBeg.Enabled = True
            dptEnd.Enabled = True
        Else
            dptBeg.Enabled = False
            dptEnd.Enabled = False
        End If
    End Sub

#End Region

End Class
