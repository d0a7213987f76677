''' <summary>
''' Opens a tax calculator web page in the form's browser control and keeps the shared sign flag
''' True from load until the form closes.
''' </summary>
Public Class FrmTaxesCalculator

    Public Shared sign As Boolean = False

    Private Sub FrmTaxesCalculator_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        Try
            sign = True
            Me.Show()
            Me.webBS.Navigate("http://fapiao.youshang.com/taxcalc/index.jsp")
        Catch ex As Exception
        End Try
    End Sub
    Private Sub FrmTaxesCalculator_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        sign = False
    End Sub
End Class
