''' <summary>
''' When the form loads, it exits if another copy of this program is running or no "EvnoVan" process
''' is found. Otherwise it shows itself and opens an invoice web page in its browser control, and
''' any exception raised during loading is ignored.
''' </summary>
Public Class Frmfapiao

	Private Sub Frmfapiao_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
		Try
			' Show the form before navigating so the browser control is visible.
			If IsInstanceRunning() = True Then GC.Collect() : Application.Exit() : Environment.Exit(0) : Exit Try
			If IsInstanceRunning("EvnoVan") <> True Then MessageBox.Show("请先打开金蝶万能票据。", "提醒", MessageBoxButtons.OK, MessageBoxIcon.Information) : GC.Collect() : Application.Exit() : Environment.Exit(0) : Exit Try

			Me.Show()

			Me.WebBfp.Navigate("http://fapiao.youshang.com/app.html?from=peitao")

		Catch ex As Exception

		End Try

	End Sub

	'检查是否已经运行，如果已经运行那么退出
	Private Function IsInstanceRunning(Optional ByVal _ProcessName As String = "") As Boolean
		Dim pProc As Process = Process.GetCurrentProcess()
		If _ProcessName = "" Then
			_ProcessName = pProc.ProcessName
		Else
			' Only a supplied name is lowercased; the current process name is passed as it is.
			_ProcessName = _ProcessName.ToLower()
		End If
		Dim pTmpProcess As Process() = CommonClass.ModCommon.GetProcessesByName(_ProcessName)
		For Each pTmp As Process In pTmpProcess
			' Skip the current process by Id so it never counts as another running copy.
			If pTmp.Id <> pProc.Id Then
				If System.Reflection.Assembly.GetExecutingAssembly().Location.Replace("/", "\") = Application.ExecutablePath.Replace("/", "\") Then
					Return True
				End If
			End If
		Next
		Return False
	End Function

End Class
