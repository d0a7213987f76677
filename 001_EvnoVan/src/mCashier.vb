' Builds a cashier menu panel of ten selectable tiles and opens the matching cash or bank window
' when one is chosen. Each tile is a SetSystemConfig whose ConfigSelect event calls CallFrm with
' the matching eSType value. The journal, cash-count, bank-statement and deposit windows are kept
' in fields and reused: a hidden one gets a fresh chooser dialog that must return OK before its
' data is loaded and it is shown maximized as an MDI child. The remaining tiles open a new modal
' form each time and dispose it afterwards.
Imports CommonClass

Public Class mCashier

    ''' <summary>
    ''' One value per tile; the handlers pass these to CallFrm, whose Select Case chooses which
    ''' window to open.
    ''' </summary>
    Private Enum eSType
        CashJournal
        CashList
        CashAcctBal
        BankJournal
        BankList
        BankAcctBal
        SettleCNAcct
        CNAcctManager
        ConnSet
        CNConfig
    End Enum

    ''' <summary>
    ''' The constructor argument is the tile's caption; WithEvents lets the Handles clauses below
    ''' receive each tile's ConfigSelect.
    ''' </summary>
    Private WithEvents CashJournal As New SetSystemConfig("现金日记账")
    Private WithEvents CashList As New SetSystemConfig("现金盘点单")
    Private WithEvents CashAcctBal As New SetSystemConfig("现金对账")
    Private WithEvents BankJournal As New SetSystemConfig("银行存款日记账")
    Private WithEvents BankList As New SetSystemConfig("银行对账单")
    Private WithEvents BankAcctBal As New SetSystemConfig("银行存款对账")
    Private WithEvents SettleCNAcct As New SetSystemConfig("出纳结账")
    Private WithEvents CNAcctManager As New SetSystemConfig("账户管理")
    Private WithEvents ConnSet As New SetSystemConfig("数据挂接设置")
    Private WithEvents CNConfig As New SetSystemConfig("系统参数")

    ''' <summary>
    ''' These four windows live across selections so an already visible one is brought to the front
    ''' instead of being opened twice; _FrmCNJnl serves both the cash and the bank journal tiles.
    ''' </summary>
    Private _FrmCNJnl As FrmCNJournal = Nothing '现金日记账
    Private _FrmCNCList As FrmCNCashList = Nothing '现金盘点单
    Private _FrmBMent As FrmCNBankStateMent = Nothing '银行对账单
    Private _FrmBDeposit As FrmCNBankDeposit = Nothing '银行存款对账

    Private Sub SystemConfig_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            ' Images come from the assembly's "EvnoVan.images" resource set; a missing key or a
            ' wrong resource type throws here and is caught below.
            Dim rm As System.Resources.ResourceManager = New System.Resources.ResourceManager("EvnoVan.images", Me.GetType().Assembly)
            Me.CashJournal.Image = CType(rm.GetObject("BTN_Pru_LingLiao"), System.Drawing.Image)
            Me.CashList.Image = CType(rm.GetObject("BTN_STOCK_CHECK"), System.Drawing.Image)
            Me.CashAcctBal.Image = CType(rm.GetObject("ICON_12"), System.Drawing.Image)
            Me.BankJournal.Image = CType(rm.GetObject("BTN_BASE_ITEM"), System.Drawing.Image)
            Me.BankList.Image = CType(rm.GetObject("BTN_CHECK_BEGINBAL"), System.Drawing.Image)
            Me.BankAcctBal.Image = CType(rm.GetObject("BTN_FuBiao_Item"), System.Drawing.Image)
            Me.SettleCNAcct.Image = CType(rm.GetObject("BTN_ZuZhuangChaiXie"), System.Drawing.Image)
            Me.CNAcctManager.Image = CType(rm.GetObject("BTN_BASE_LOG"), System.Drawing.Image)
            ' ConnSet uses the same "ICON_12" image as CashAcctBal.
            Me.ConnSet.Image = CType(rm.GetObject("ICON_12"), System.Drawing.Image)
            Me.CNConfig.Image = CType(rm.GetObject("BTN_BASE_GLSET"), System.Drawing.Image)
            ' Runs only after all ten images have been read from rm.
            rm.ReleaseAllResources()

            ' The first row of five tiles shares the y position 51; the other tiles are placed by
            ' hand at fixed points further down the panel.
            Dim _top As Integer = 51
            Me.CashJournal.Location = New System.Drawing.Point(17, _top)
            Me.CashList.Location = New System.Drawing.Point(166, _top)
            Me.BankJournal.Location = New System.Drawing.Point(334, _top)
            Me.BankList.Location = New System.Drawing.Point(482, _top)
            Me.CNAcctManager.Location = New System.Drawing.Point(590, _top)

            Me.CashAcctBal.Location = New System.Drawing.Point(89, 178)
            Me.BankAcctBal.Location = New System.Drawing.Point(399, 178)
            Me.SettleCNAcct.Location = New System.Drawing.Point(243, 299)
            Me.ConnSet.Location = New System.Drawing.Point(591, 178)
            Me.CNConfig.Location = New System.Drawing.Point(591, 305)
            ' Tiles must be added to the panel to appear; the order of Add has no effect on their
            ' placement, which comes from Location.
            With Me.plCN.Controls
                .Add(Me.CashJournal)
                .Add(Me.CashList)
                .Add(Me.BankJournal)
                .Add(Me.BankList)
                .Add(Me.BankAcctBal)
                .Add(Me.SettleCNAcct)
                .Add(Me.CashAcctBal)
                .Add(Me.CNAcctManager)
                .Add(Me.ConnSet)
                .Add(Me.CNConfig)
            End With
        Catch ex As Exception
            ' A failure anywhere in loading is logged in full and reported under code "MCN0001";
            ' tiles set up before the failure keep their settings.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "MCN0001")
        End Try
    End Sub

    Private Sub CNConfig_ConfigSelect() Handles CNConfig.ConfigSelect
        CallFrm(eSType.CNConfig)
    End Sub

    Private Sub ConnSet_ConfigSelect() Handles ConnSet.ConfigSelect
        CallFrm(eSType.ConnSet)
    End Sub

    Private Sub BankAcctBal_ConfigSelect() Handles BankAcctBal.ConfigSelect
        CallFrm(eSType.BankAcctBal)
    End Sub

    Private Sub BankJournal_ConfigSelect() Handles BankJournal.ConfigSelect
        CallFrm(eSType.BankJournal)
    End Sub

    Private Sub BankList_ConfigSelect() Handles BankList.ConfigSelect
        CallFrm(eSType.BankList)
    End Sub

    Private Sub CashAcctBal_ConfigSelect() Handles CashAcctBal.ConfigSelect
        CallFrm(eSType.CashAcctBal)
    End Sub

    Private Sub CashJournal_ConfigSelect() Handles CashJournal.ConfigSelect
        CallFrm(eSType.CashJournal)
    End Sub

    Private Sub CashList_ConfigSelect() Handles CashList.ConfigSelect
        CallFrm(eSType.CashList)
    End Sub

    Private Sub CNAcctManager_ConfigSelect() Handles CNAcctManager.ConfigSelect
        CallFrm(eSType.CNAcctManager)
    End Sub

    Private Sub SettleCNAcct_ConfigSelect() Handles SettleCNAcct.ConfigSelect
        CallFrm(eSType.SettleCNAcct)
    End Sub

    ''' <summary>
    ''' Dispatches on the tile type. Cached cases return before the bottom of the method, or fall
    ''' through with _Frm still Nothing; the last four cases leave a new form in _Frm for the shared
    ''' modal show-and-dispose at the end. Any exception is logged and reported as "MCN0002".
    ''' </summary>
    Private Sub CallFrm(ByVal _type As eSType)
        Try
            Dim _Frm As Form = Nothing
            Select Case _type
                Case eSType.CashJournal
                    ' Users for whom Fun.Managers is True skip the check; all others need
                    ' Fun.cnDayNoteCheck to be True, otherwise MsgInfo runs and nothing opens.
                    If Fun.Managers = False Then
                        If Fun.cnDayNoteCheck = False Then
                            MsgInfo()
                            Exit Sub
                        End If
                    End If
                    ' flt stays Nothing when the form already exists and is visible, but that path
                    ' only reaches Activate and never uses flt.
                    Dim flt As FrmCNChooseJournalAcct = Nothing
                    If Me._FrmCNJnl Is Nothing Then
                        ' The argument 0 is passed here and 1 in the bank journal case; both store
                        ' the result in the same _FrmCNJnl.
                        flt = New FrmCNChooseJournalAcct(0)
                        Me._FrmCNJnl = New FrmCNJournal(flt)
                    End If

                    ' Whenever the form is hidden, including just after it was created, the
                    ' chooser held in mflt is disposed and replaced, so each opening starts from a
                    ' new chooser and flt is the one now stored in mflt.
                    If Me._FrmCNJnl.Visible = False Then
                        Me._FrmCNJnl.mflt.Dispose()
                        Me._FrmCNJnl.mflt = Nothing

                        flt = New FrmCNChooseJournalAcct(0)
                        Me._FrmCNJnl.mflt = flt
                    End If

                    ' The MDI parent is set again on every selection, before the window is either
                    ' activated or shown.
                    Me._FrmCNJnl.MdiParent = Fun._Main
                    If Me._FrmCNJnl.Visible = True Then
                        Me._FrmCNJnl.Activate()
                        Exit Sub
                    Else
                        ' Cancelling the chooser leaves the form hidden and its data unloaded;
                        ' LoadJourInfo runs only after OK, and before Show, so the window appears
                        ' with its data already in place.
                        If flt.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        Me._FrmCNJnl.LoadJourInfo()
                        Me._FrmCNJnl.Show()
                        Me._FrmCNJnl.WindowState = FormWindowState.Maximized
                    End If

                Case eSType.CashList
                    ' Same gate as the journal, but the flag checked is Fun.cnCash.
                    If Fun.Managers = False Then
                        If Fun.cnCash = False Then
                            MsgInfo()
                            Exit Sub
                        End If
                    End If
                    Dim flt As FrmCNChooseCashCount = Nothing
                    If Me._FrmCNCList Is Nothing Then
                        flt = New FrmCNChooseCashCount
                        Me._FrmCNCList = New FrmCNCashList(flt)
                    End If

                    If Me._FrmCNCList.Visible = False Then
                        Me._FrmCNCList.mflt.Dispose()
                        Me._FrmCNCList.mflt = Nothing

                        flt = New FrmCNChooseCashCount
                        Me._FrmCNCList.mflt = flt
                    End If

                    Me._FrmCNCList.MdiParent = Fun._Main
                    If Me._FrmCNCList.Visible = True Then
                        Me._FrmCNCList.Activate()
                        Exit Sub
                    Else
                        If flt.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        Me._FrmCNCList.loadInfo()
                        Me._FrmCNCList.Show()
                        Me._FrmCNCList.WindowState = FormWindowState.Maximized
                    End If

                Case eSType.CashAcctBal
                    Exit Sub

                Case eSType.BankJournal

                    ' Same gate as the cash journal; both journal tiles depend on
                    ' Fun.cnDayNoteCheck.
                    If Fun.Managers = False Then
                        If Fun.cnDayNoteCheck = False Then
                            MsgInfo()
                            Exit Sub
                        End If
                    End If
                    Dim flt As FrmCNChooseJournalAcct = Nothing
                    ' Because the cash journal shares this field, a visible journal opened from
                    ' either tile is just activated here, whichever argument its chooser was built
                    ' with.
                    If Me._FrmCNJnl Is Nothing Then
                        flt = New FrmCNChooseJournalAcct(1)
                        Me._FrmCNJnl = New FrmCNJournal(flt)
                    End If

                    If Me._FrmCNJnl.Visible = False Then
                        Me._FrmCNJnl.mflt.Dispose()
                        Me._FrmCNJnl.mflt = Nothing

                        flt = New FrmCNChooseJournalAcct(1)
                        Me._FrmCNJnl.mflt = flt
                    End If

                    Me._FrmCNJnl.MdiParent = Fun._Main
                    If Me._FrmCNJnl.Visible = True Then
                        Me._FrmCNJnl.Activate()
                        Exit Sub
                    Else
                        If flt.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        Me._FrmCNJnl.LoadJourInfo()
                        Me._FrmCNJnl.Show()
                        Me._FrmCNJnl.WindowState = FormWindowState.Maximized
                    End If

                Case eSType.BankList
                    If Fun.Managers = False Then
                        ' This tile needs Fun.cnBankStatement unless the user is a manager.
                        If Fun.cnBankStatement = False Then
                            MsgInfo()
                            Exit Sub
                        End If
                    End If
                    Dim flt As FrmCNBankStateMentChoose = Nothing
                    If Me._FrmBMent Is Nothing Then
                        flt = New FrmCNBankStateMentChoose
                        Me._FrmBMent = New FrmCNBankStateMent(flt)
                    End If

                    If Me._FrmBMent.Visible = False Then
                        Me._FrmBMent.mflt.Dispose()
                        Me._FrmBMent.mflt = Nothing

                        flt = New FrmCNBankStateMentChoose
                        Me._FrmBMent.mflt = flt
                    End If

                    Me._FrmBMent.MdiParent = Fun._Main
                    If Me._FrmBMent.Visible = True Then
                        Me._FrmBMent.Activate()
                        Exit Sub
                    Else
                        If flt.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        Me._FrmBMent.loadInfo()
                        Me._FrmBMent.Show()
                        Me._FrmBMent.WindowState = FormWindowState.Maximized
                    End If

                Case eSType.BankAcctBal
                    ' Unlike the other cached windows, no permission flag is checked before this
                    ' one opens.
                    Dim flt As FrmCNDepositChoose = Nothing
                    If Me._FrmBDeposit Is Nothing Then
                        flt = New FrmCNDepositChoose
                        Me._FrmBDeposit = New FrmCNBankDeposit(flt)
                    End If

                    ' As with the other cached windows, a hidden deposit window has its previous
                    ' chooser disposed and gets a new FrmCNDepositChoose.
                    If Me._FrmBDeposit.Visible = False Then
                        Me._FrmBDeposit.mflt.Dispose()
                        Me._FrmBDeposit.mflt = Nothing

                        flt = New FrmCNDepositChoose
                        Me._FrmBDeposit.mflt = flt
                    End If

                    Me._FrmBDeposit.MdiParent = Fun._Main
                    If Me._FrmBDeposit.Visible = True Then
                        Me._FrmBDeposit.Activate()
                        Exit Sub
                    Else
                        ' loadInfo runs only after the chooser returns OK, so a cancelled chooser
                        ' leaves earlier data untouched.
                        If flt.ShowDialog <> Windows.Forms.DialogResult.OK Then Exit Sub
                        Me._FrmBDeposit.loadInfo()
                        Me._FrmBDeposit.Show()
                        Me._FrmBDeposit.WindowState = FormWindowState.Maximized
                    End If

                Case eSType.SettleCNAcct
                    ' These four tiles get a new instance on every selection; nothing is cached
                    ' between selections.
                    _Frm = New FrmCNAccount
                Case eSType.CNAcctManager
                    _Frm = New FrmCNAcct
                Case eSType.ConnSet
                    _Frm = New FrmCNConnectDB
                Case eSType.CNConfig
                    _Frm = New FrmCNDBSet
            End Select
            ' Cached-window cases that reach here have shown their window modelessly and left _Frm
            ' as Nothing, so they stop here.
            If _Frm Is Nothing Then Exit Sub
            _Frm.ShowDialog()
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' explicitly after the modal call returns.
            _Frm.Dispose()
            _Frm = Nothing
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "MCN0002")
        End Try
    End Sub

End Class
