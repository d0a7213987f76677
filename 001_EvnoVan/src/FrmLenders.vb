''' <summary>
''' Hosts a browser control that opens one fixed page; the shared sign is True from load until
''' closing, and any exception during loading is silently ignored.
''' </summary>
Public Class FrmLenders

    Public Shared sign As Boolean = False
    Private Sub FrmLenders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Try
            sign = True
            Me.Show()
            webCalc.Navigate("http://baiduapps.sinaapp.com/index.php?ac=dkjsq&from=10")
        Catch ex As Exception

        End Try

    End Sub

    Private Sub FrmLenders_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        sign = False
    End Sub
End Class
