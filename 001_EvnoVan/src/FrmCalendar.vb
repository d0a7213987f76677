''' <summary>
''' Loads a web page into the browser control on load, and keeps the shared sign flag True from then
''' until the form starts closing.
''' </summary>
Public Class FrmCalendar
    Public Shared sign As Boolean = False
    Private Sub FrmCalendar_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            sign = True
            Me.Show()
            Me.webCalendar.Navigate("http://www.vendor.example/appstore/app/rili.html")

        Catch ex As Exception

        End Try
    End Sub

    Private Sub FrmCalendar_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' This runs when closing begins, so sign is already False even if a handler cancels the
        ' close.
        sign = False
    End Sub
End Class
