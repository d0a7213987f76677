' Builds a launcher page of seven clickable tiles, each created with a caption and wired to open
' one tool. On load, every tile gets its icon from the embedded "EvnoVan.images" resources, is
' placed on a grid of three columns and three rows, and is added to the form's controls. Any error
' during this setup is logged and shown with code "70001". Each tile's ConfigSelect event calls
' CallOnLineApp with a matching AppTypes value, except the calculator tile, which calls Calculator
' directly.
Imports CommonClass

Public Class OnLineApps
    Private WithEvents FKuaidi As New SetSystemConfig("快递查询")
    Private WithEvents Ffapiao As New SetSystemConfig("发票查询")
    Private WithEvents FCalculator As New SetSystemConfig("系统计算器")
    Private WithEvents FCalendar As New SetSystemConfig("万年历")
    Private WithEvents FTaxesCalculator As New SetSystemConfig("税费计算器")
    Private WithEvents FICalcExpression As New SetSystemConfig("单位换算器")
    Private WithEvents FLenders As New SetSystemConfig("贷款计算器")
    Private Sub OnLineApps_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Dim tm As New System.Resources.ResourceManager("EvnoVan.images", Me.GetType().Assembly)
            FKuaidi.Image = tm.GetObject("kuaidi100")
            Ffapiao.Image = tm.GetObject("fapiao")

            FCalculator.Image = tm.GetObject("F3030_B")
            FCalendar.Image = tm.GetObject("F3040_B")
            FTaxesCalculator.Image = tm.GetObject("F3290_B")
            FICalcExpression.Image = tm.GetObject("F3080_B")
            FLenders.Image = tm.GetObject("F3320_B")
            tm.ReleaseAllResources()
            Dim w As Integer, h As Integer
            ' Column gap: with a form 600 wide and tiles 150 wide, w = (600 - 450) \ 4 - 5 = 32,
            ' so columns start at x = 32, 214 and 396, each w apart.
            w = (Me.Width - FKuaidi.Width * 3) \ 4 - 5
            ' Row gap: with a form 400 high and tiles 100 high, h = (400 - 200) \ 3 - 10 = 56 for
            ' the first row.
            h = (Me.Height - FKuaidi.Height * 2) \ 3 - 10
            FKuaidi.Location = New Point(w, h)
            Ffapiao.Location = New Point(FKuaidi.Width + 2 * w, h)
            FCalculator.Location = New Point(FCalculator.Width * 2 + 3 * w, h)
            ' Second row: with h = 56 and height 100, h becomes 56 * 2 + 100 - 55 = 157.
            h = h * 2 + FKuaidi.Height - 55
            FCalendar.Location = New Point(w, h)
            FTaxesCalculator.Location = New Point(FKuaidi.Width + 2 * w, h)
            FICalcExpression.Location = New Point(FKuaidi.Width * 2 + 3 * w, h)

            ' The third row's result is a Double stored in an Integer: 157 * 1.5 + 100 - 75 =
            ' 260.5, which rounds to even as 260.
            h = h * 1.5 + FKuaidi.Height - 75
            FLenders.Location = New Point(w, h)

            ' The tiles are added only after their position is set, so a failure in the code above
            ' leaves none of them on the form.
            With Me.Controls
                .Add(FKuaidi)
                .Add(Ffapiao)
                .Add(FCalculator)
                .Add(FCalendar)
                .Add(FTaxesCalculator)
                .Add(FICalcExpression)
                .Add(FLenders)
            End With
        Catch ex As System.Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "70001")
        End Try
    End Sub

    Private Sub FKuaidi_ConfigSelect() Handles FKuaidi.ConfigSelect
        CallOnLineApp(AppTypes.SExpress)
    End Sub

    Private Sub Ffapiao_ConfigSelect() Handles Ffapiao.ConfigSelect
        CallOnLineApp(AppTypes.SInvoices)
    End Sub

    Private Sub FCalculator_ConfigSelect() Handles FCalculator.ConfigSelect
        Calculator()
    End Sub

    Private Sub FCalendar_ConfigSelect() Handles FCalendar.ConfigSelect
        CallOnLineApp(AppTypes.Calendar)
    End Sub

    Private Sub FTaxesCalculator_ConfigSelect() Handles FTaxesCalculator.ConfigSelect
        CallOnLineApp(AppTypes.TaxesCalculator)
    End Sub

    Private Sub FICalcExpression_ConfigSelect() Handles FICalcExpression.ConfigSelect
        CallOnLineApp(AppTypes.ICalcExpression)
    End Sub

    Private Sub FLenders_ConfigSelect() Handles FLenders.ConfigSelect
        CallOnLineApp(AppTypes.Lenders)
    End Sub
End Class
