''' <summary>
''' Hosts a browser control that opens one fixed page; the shared sign flag turns True on load and
''' False on closing, marking whether this form is open.
''' </summary>
Public Class FrmICalcExpression
    Public Shared sign As Boolean = False
    Private Sub FrmICalcExpression_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            sign = True
            Me.Show()
            webICalc.Navigate("http://www.vendor.example/appstore/app/exchange.html")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FrmICalcExpression_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        sign = False
    End Sub
End Class
