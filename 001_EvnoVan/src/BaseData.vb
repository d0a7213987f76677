' Builds a launcher panel of configuration tiles and opens the matching maintenance dialog when a
' tile raises ConfigSelect. Each tile is a SetSystemConfig created with a caption. On Load it
' assigns tile images from the assembly's images resource set, lays out eight tiles in a
' three-column grid sized from the panel and from BillUse, and adds them to Controls. Each
' ConfigSelect handler maps its tile to an eBType value and passes it to CallFrm, which creates,
' shows modally and disposes the chosen form.
Imports CommonClass

Public Class BaseData
    ''' <summary>
    ''' Selector passed from the tile handlers to CallFrm, where each value with a Case picks one
    ''' dialog class.
    ''' </summary>
    Private Enum eBType
        Use
        In_user
        Out_user
        Summ
        Consignee
        Consignor
        SettleMode
        Personal
        Items
        VchType
        Currency
        BasicDef
        WLType
        Company
    End Enum

#Region "显示获取选择 改造 "
    ''' <summary>
    ''' WithEvents lets the Handles clauses below bind each tile's ConfigSelect event; the string
    ''' argument is the tile's caption.
    ''' </summary>
    Private WithEvents BillUse As New SetSystemConfig("票据用途")
    Private WithEvents Summary As New SetSystemConfig("常用摘要")
    Private WithEvents SettleMode As New SetSystemConfig("结算方式")
    Private WithEvents Personal As New SetSystemConfig("人员管理")
    Private WithEvents Items As New SetSystemConfig("核算项目")
    Private WithEvents VchType As New SetSystemConfig("凭证字")
    Private WithEvents Currency As New SetSystemConfig("币别")
    Private WithEvents BasicDef As New SetSystemConfig("辅助资料")
    Private WithEvents WLType As New SetSystemConfig("物料类别")
    Private WithEvents Company As New SetSystemConfig("单位名称")

#Region "Private function"
    Private Sub BaseData_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            '载入窗体修改 20101110
            Dim mRes As New Resources.ResourceManager("EvnoVan.images", Me.GetType().Assembly)
            Me.BillUse.Image = DirectCast(mRes.GetObject("NoteUse"), Image)
            Me.Summary.Image = DirectCast(mRes.GetObject("Summary"), Image)
            Me.BasicDef.Image = DirectCast(mRes.GetObject("BTN_FuBiao_Item"), Image)

            Me.SettleMode.Image = DirectCast(mRes.GetObject("ICON_19"), Image)

            Me.Personal.Image = DirectCast(mRes.GetObject("User"), Image)
            Me.Items.Image = DirectCast(mRes.GetObject("ICON_01"), Image)
            Me.VchType.Image = DirectCast(mRes.GetObject("ICON_09"), Image)
            Me.Currency.Image = DirectCast(mRes.GetObject("ICON_02"), Image)
            Me.WLType.Image = DirectCast(mRes.GetObject("ICON_09"), Image)
            Me.Company.Image = DirectCast(mRes.GetObject("ICON_19"), Image)

            ' Frees the resource readers once every image has been fetched.
            mRes.ReleaseAllResources()
            ' Horizontal gap for three tiles over four gaps, less 5: with a panel width of 800 and
            ' tiles 200 wide, h = (800 - 600) \ 4 - 5 = 45, so the columns start at 45, 290 and
            ' 535.
            Dim h As Integer = (Me.Width - Me.BillUse.Width * 3) \ 4 - 5
            ' Vertical gap for two tile heights over three gaps, less 5; every position here uses
            ' BillUse's width and height, so all tiles are placed as if they share its size.
            Dim v As Integer = (Me.Height - Me.BillUse.Height * 2) \ 3 - 5
            Me.BillUse.Location = New Point(h, v)

            Me.Summary.Location = New Point(Me.BillUse.Width + 2 * h, v)

            Me.SettleMode.Location = New Point(Me.BillUse.Width * 2 + 3 * h, v)


            ' Second row starts one gap plus one tile height below the first row, then moves up 55
            ' pixels.
            v = v * 2 + Me.BillUse.Height - 55
            Me.Personal.Location = New Point(h, v)
            Me.Items.Location = New Point(Me.BillUse.Width + 2 * h, v)
            Me.VchType.Location = New Point(Me.BillUse.Width * 2 + 3 * h, v)


            ' Third row scales the second row's top by 1.5: with v = 100 and a tile height of 120,
            ' CInt(150 + 120 - 75) = 195.
            v = CInt(v * 1.5 + Me.BillUse.Height - 75)
            Me.Currency.Location = New Point(h, v)
            Me.BasicDef.Location = New Point(Me.BillUse.Width + 2 * h, v)


            ' Tiles are added only after every image and position is set, so a failure earlier in
            ' Load leaves the panel without tiles.
            With Me.Controls
                .Add(Me.BillUse)
                .Add(Me.Summary)
                .Add(Me.SettleMode)

                .Add(Me.Personal)
                .Add(Me.Items)
                .Add(Me.VchType)

                .Add(Me.Currency)
                .Add(Me.BasicDef)
            End With

        Catch ex As Exception
            ' The full exception text is logged before the user sees message code 92001.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "92001", "", "")
        End Try
    End Sub


    ''' <summary>
    ''' Tile handlers only translate their tile into an eBType value; all dialog creation lives in
    ''' CallFrm.
    ''' </summary>
    Private Sub WLType_ConfigSelect() Handles WLType.ConfigSelect
        CallFrm(eBType.WLType)
    End Sub

    Private Sub Company_ConfigSelect() Handles Company.ConfigSelect
        CallFrm(eBType.Company)
    End Sub

    Private Sub BillUse_ConfigSelect() Handles BillUse.ConfigSelect
        CallFrm(eBType.Use)
    End Sub

    Private Sub Summary_ConfigSelect() Handles Summary.ConfigSelect
        CallFrm(eBType.Summ)
    End Sub

    Private Sub SettleMode_ConfigSelect() Handles SettleMode.ConfigSelect
        CallFrm(eBType.SettleMode)
    End Sub

    Private Sub Personal_ConfigSelect() Handles Personal.ConfigSelect
        CallFrm(eBType.Personal)
    End Sub

    Private Sub VchType_ConfigSelect() Handles VchType.ConfigSelect
        CallFrm(eBType.VchType)
    End Sub

    Private Sub Items_ConfigSelect() Handles Items.ConfigSelect
        CallFrm(eBType.Items)
    End Sub

    Private Sub Currency_ConfigSelect() Handles Currency.ConfigSelect
        CallFrm(eBType.Currency)
    End Sub

    Private Sub BasicDef_ConfigSelect() Handles BasicDef.ConfigSelect
        CallFrm(eBType.BasicDef)
    End Sub

    ''' <summary>
    ''' Creates a new dialog on each call, so no state carries over between openings. Disposes it
    ''' after it closes and then forces a garbage collection.
    ''' </summary>
    Private Sub CallFrm(ByVal _type As eBType)
        Try
            Dim _f As Form = Nothing
            Select Case _type
                Case eBType.Use
                    _f = New FrmBillUse

                Case eBType.In_user
                    _f = New FrmPayee

                Case eBType.Out_user
                    _f = New FrmBillDrawer

                Case eBType.Summ
                    _f = New FrmSummary

                Case eBType.Consignee
                    _f = New FrmConsignee

                Case eBType.Consignor
                    _f = New FrmConsignor

                Case eBType.SettleMode
                    _f = New FrmCNSettlement

                Case eBType.Currency
                    _f = New FrmCNCurrency

                Case eBType.Personal
                    _f = New FrmCNPersonal

                Case eBType.VchType
                    _f = New FrmCNVoucher

                Case eBType.Items
                    _f = New FrmCNItem

                Case eBType.BasicDef
                    _f = New FrmBasicDef
            End Select

            ' ShowDialog blocks until the user closes the dialog, so Dispose runs only after it is
            ' closed.
            _f.ShowDialog()
            _f.Dispose()
            _f = Nothing
            GC.Collect()
        Catch ex As Exception
            ' Failures while building or showing the dialog are logged in full and reported with
            ' message code 92002.
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "92002", "", "")
        End Try
    End Sub

#End Region
#End Region


End Class
