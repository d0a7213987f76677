' Opens four finance report windows from link clicks, each as a child of the _Main MDI parent.
' Every handler follows the same order: a rights check that passes when Managers() or a
' report-specific check returns True, lazy creation of one report form held in a field,
' replacement of that form's chooser (mflt) while the report is hidden, then either activating the
' visible window or showing the chooser modally and, on OK, loading data, showing and maximizing.
' The two daily journal links share one report form and differ only in the mAType value given to
' the chooser.
Imports CommonClass

Public Class CNLdg
    ''' <summary>
    ''' Each field holds one report window that is reused across clicks, so a later click brings the
    ''' existing window forward instead of opening another.
    ''' </summary>
    Dim _FrmDayJnlRep As FrmCNDayJournalReport
    Dim _FrmRecl As FrmCNReconciliation
    Dim _FrmAcctTransit As FrmCNAccountInTransit
    Dim _FrmAcctCashReport As FrmCNAcctCashReport
    ''' <summary>
    ''' Opens the reconciliation window, rebuilding the form when the held one is Nothing or already
    ''' disposed.
    ''' </summary>
    Private Sub lklFilter_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklFilter.LinkClicked
        ' Any runtime error stops the remaining steps and is reported to the user.
        On Error GoTo ErrHandler
        Dim tFrmChoose As FrmCNReconciliationChoose

        ' Non-managers fall through to the report-specific check; if that also fails, MsgInfo is
        ' called and nothing opens.
        If Not Managers() Then
            If Not cnBalanceReport() Then
                MsgInfo()
                Exit Sub
            End If
        End If

        If _FrmRecl Is Nothing OrElse _FrmRecl.IsDisposed Then
            tFrmChoose = New FrmCNReconciliationChoose
            _FrmRecl = New FrmCNReconciliation(tFrmChoose)
        End If

        ' While the report is hidden, its previous chooser is disposed and replaced, so each
        ' ShowDialog below runs on a new chooser; on first creation this also replaces the chooser
        ' just passed to the constructor.
        If _FrmRecl.Visible = False Then
            _FrmRecl.mflt.Dispose()
            _FrmRecl.mflt = Nothing

            tFrmChoose = New FrmCNReconciliationChoose
            _FrmRecl.mflt = tFrmChoose
        End If

        _FrmRecl.MdiParent = _Main

        ' In the visible case tFrmChoose is never assigned and no chooser is shown; the window is
        ' only brought to the front.
        If _FrmRecl.Visible Then
            _FrmRecl.Activate()
        Else
            ' Cancelling leaves the report created but hidden, so the next click takes this branch
            ' again with a new chooser.
            If tFrmChoose.ShowDialog <> DialogResult.OK Then Exit Sub

            ' loadInfo runs before Show so the window opens with its data already filled.
            _FrmRecl.loadInfo()
            _FrmRecl.Show()
            _FrmRecl.WindowState = FormWindowState.Maximized
        End If
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    Private Sub lklNew_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklNew.LinkClicked
        On Error GoTo ErrHandler
        Dim tFrmChoose As FrmCNDayJournalReportChoose
        If Not Managers() Then
            If Not cnDayNoteCheck() Then
                MsgInfo()
                Exit Sub
            End If
        End If

        ' Only Nothing is tested here, so the form created on the first click stays in this field
        ' for every later click.
        If _FrmDayJnlRep Is Nothing Then
            tFrmChoose = New FrmCNDayJournalReportChoose
            _FrmDayJnlRep = New FrmCNDayJournalReport(tFrmChoose)
        End If

        If _FrmDayJnlRep.Visible = False Then
            _FrmDayJnlRep.mflt.Dispose()
            _FrmDayJnlRep.mflt = Nothing

            tFrmChoose = New FrmCNDayJournalReportChoose
            _FrmDayJnlRep.mflt = tFrmChoose
        End If

        _FrmDayJnlRep.MdiParent = _Main

        ' Because lklNew and lklUpdate share this form, mAType is set only while it is hidden:
        ' after opening the type 0 report, clicking the bank link just activates the same type 0
        ' window.
        If _FrmDayJnlRep.Visible Then
            _FrmDayJnlRep.Activate()
        Else
            tFrmChoose.mAType = 0 ' 现金日报表
            If tFrmChoose.ShowDialog <> DialogResult.OK Then Exit Sub

            _FrmDayJnlRep.loadInfo()
            _FrmDayJnlRep.Show()
            _FrmDayJnlRep.WindowState = FormWindowState.Maximized
        End If
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Same flow, rights check and report form as lklNew; only the chooser's mAType differs (1
    ''' instead of 0).
    ''' </summary>
    Private Sub lklUpdate_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklUpdate.LinkClicked
        On Error GoTo ErrHandler
        Dim tFrmChoose As FrmCNDayJournalReportChoose
        If Not Managers() Then
            If Not cnDayNoteCheck() Then
                MsgInfo()
                Exit Sub
            End If
        End If

        If _FrmDayJnlRep Is Nothing Then
            tFrmChoose = New FrmCNDayJournalReportChoose
            _FrmDayJnlRep = New FrmCNDayJournalReport(tFrmChoose)
        End If

        If _FrmDayJnlRep.Visible = False Then
            _FrmDayJnlRep.mflt.Dispose()
            _FrmDayJnlRep.mflt = Nothing

            tFrmChoose = New FrmCNDayJournalReportChoose
            _FrmDayJnlRep.mflt = tFrmChoose
        End If

        _FrmDayJnlRep.MdiParent = _Main

        If _FrmDayJnlRep.Visible Then
            _FrmDayJnlRep.Activate()
        Else
            tFrmChoose.mAType = 1 '银行存款日报表
            If tFrmChoose.ShowDialog <> DialogResult.OK Then Exit Sub

            _FrmDayJnlRep.loadInfo()
            _FrmDayJnlRep.Show()
            _FrmDayJnlRep.WindowState = FormWindowState.Maximized
        End If
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Opens the cash report window, gated by cnCashReport for non-managers, with the same create,
    ''' re-choose and show sequence.
    ''' </summary>
    Private Sub lklDel_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklDel.LinkClicked
        On Error GoTo ErrHandler
        Dim tFrmChoose As FrmCNAcctCashReportChoose

        If Not Managers() Then
            If Not cnCashReport() Then
                MsgInfo()
                Exit Sub
            End If
        End If

        If _FrmAcctCashReport Is Nothing Then
            tFrmChoose = New FrmCNAcctCashReportChoose
            _FrmAcctCashReport = New FrmCNAcctCashReport(tFrmChoose)
        End If

        If _FrmAcctCashReport.Visible = False Then
            _FrmAcctCashReport.mflt.Dispose()
            _FrmAcctCashReport.mflt = Nothing

            tFrmChoose = New FrmCNAcctCashReportChoose
            _FrmAcctCashReport.mflt = tFrmChoose
        End If

        _FrmAcctCashReport.MdiParent = _Main

        If _FrmAcctCashReport.Visible Then
            _FrmAcctCashReport.Activate()
        Else
            If tFrmChoose.ShowDialog <> DialogResult.OK Then Exit Sub

            _FrmAcctCashReport.loadInfo()
            _FrmAcctCashReport.Show()
            _FrmAcctCashReport.WindowState = FormWindowState.Maximized
        End If
        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

    ''' <summary>
    ''' Opens the in-transit account window; after the chooser returns OK it also builds a filter
    ''' clause for loadInfo.
    ''' </summary>
    Private Sub lklNewBill_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lklNewBill.LinkClicked
        On Error GoTo ErrHandler
        Dim tFrmChoose As FrmCNAccountInTransitChoose

        If Not Managers() Then
            If Not cnAccountNotReach() Then
                MsgInfo()
                Exit Sub
            End If
        End If

        If _FrmAcctTransit Is Nothing Then
            tFrmChoose = New FrmCNAccountInTransitChoose
            _FrmAcctTransit = New FrmCNAccountInTransit(tFrmChoose)
        End If

        If _FrmAcctTransit.Visible = False Then
            _FrmAcctTransit.mflt.Dispose()
            _FrmAcctTransit.mflt = Nothing

            tFrmChoose = New FrmCNAccountInTransitChoose
            _FrmAcctTransit.mflt = tFrmChoose
        End If

        _FrmAcctTransit.MdiParent = _Main

        If _FrmAcctTransit.Visible Then
            _FrmAcctTransit.Activate()
        Else
            If tFrmChoose.ShowDialog <> DialogResult.OK Then Exit Sub

            ' tWhere starts empty, so any cbCashType text other than the two listed values applies
            ' no type restriction; each non-empty value begins with " And ", ready to follow an
            ' existing condition.
            Dim tWhere As String

            tWhere = ""

            ' The combo text is read from the report form after the dialog closes: the bank
            ' journal entry maps to type='Day' and the bank statement entry to
            ' type='AccountCheck'.
            If _FrmAcctTransit.cbCashType.Text = "银行日记账" Then
                tWhere = " And type='Day'"
            ElseIf _FrmAcctTransit.cbCashType.Text = "银行对账单" Then
                tWhere = " And type='AccountCheck'"
            End If

            _FrmAcctTransit.loadInfo(tWhere)
            _FrmAcctTransit.Show()
            _FrmAcctTransit.WindowState = FormWindowState.Maximized
        End If


        Exit Sub
ErrHandler:
        MsgBox(Err.Description)
    End Sub

End Class
