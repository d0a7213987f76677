Imports System.IO
Imports CommonClass
Imports CommonClass.ModCommon
Public Class FrmDBDel
    Public Sub New()

        ' 此调用是 Windows 窗体设计器所必需的。
        InitializeComponent()

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        Me.Icon = GetIcon()
    End Sub

    ''' <summary>
    ''' Restores the folder that CheckPath last saved under the same "ini" section and DBBackPath
    ''' key, so the user starts from the last folder that passed validation.
    ''' </summary>
    Private Sub FrmdbBack_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            Section = "ini"
            Me.txtPath.Text = ReadIni("DBBackPath", "")
            Me.cmbDel.Enabled = True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84001", "", "")
        End Try
    End Sub
    '检查路径是否合法
    Private Function CheckPath() As Boolean
        ' Checks in order: blank text first, which returns focus to the box, then whether the
        ' folder exists. Only a folder that passes both is written back as DBBackPath, so an
        ' invalid entry never replaces the stored one.
        Try
            If Trim(Me.txtPath.Text) = "" Then
                MessageBox.Show("备份文件路径不可为空，请输入！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.txtPath.Focus()
                Return False
            End If
            If Not Directory.Exists(Trim(Me.txtPath.Text)) Then
                MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            Section = "ini"
            WriteIni("DBBackPath", Trim(Me.txtPath.Text))
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            ' Any exception, from the checks or from the ini write, is shown as an invalid path
            ' and stops the cleanup.
            MessageBox.Show("文件路径不合法。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
            Return False
        End Try
    End Function

    Private Sub cmbDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDel.Click
        Try
            ' The order matters: validate the folder, compact, back up, and only then delete. A
            ' failed or declined backup therefore leaves every row in place.
            If CheckPath() = False Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            ' The backup is one file per calendar day, named DATA followed by the date in
            ' yyyy-MM-dd form, so a second run on the same day reaches the overwrite prompt in
            ' Out_Data.
            Dim sBackMDB As String = MainPath & "ini\" & dbName
            '压缩数据库
            Try
                ' Compaction errors are swallowed, so the backup still goes ahead with the
                ' uncompacted file.
                Dim db As New Access
                db.CompactDatabase((sBackMDB))
            Catch ex As Exception

            End Try
            '备份数据库
            If Not Out_Data(sBackMDB, Trim(Me.txtPath.Text) & "\DATA" & Now.ToString("yyyy-MM-dd") & ".DB") = True Then
                ' Out_Data also returns False when the user declines to overwrite today's backup,
                ' so that case is logged as a backup failure and nothing is deleted.
                Fun.Save_Logs(Fun.LogMsgType.DataBackUp, Fun.eStatusType.Failure)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
            '1、删除S_BillManager里的连带
            ' InfoID counts per template, so the bill's own template is matched too ({0} is the
            ' table the rows are deleted from).
            Dim sWhere As String = "SELECT InfoID From S_BillManager B Where B.FNoteID={0}.FNoteID And "
            ' The cutoff is midnight 90 or 180 days before today, and rows with an earlier FDate
            ' are removed. For example, a run on day 100 of some span with the 90-day option keeps
            ' day 10 and later and deletes day 9 and earlier.
            If rbndbDel3.Checked = True Then
                Dim ToDate As Date = Now.AddDays(-90).Date
                sWhere = sWhere & " FDate<#" & ToDate.ToString("yyyy-MM-dd") & "#"
            ElseIf rbndbDel6.Checked = True Then
                Dim ToDate As Date = Now.AddDays(-180).Date
                sWhere = sWhere & " FDate<#" & ToDate.ToString("yyyy-MM-dd") & "#"
            Else
                ' With neither day option checked, the cutoff is by calendar year: bills from
                ' earlier years are removed and the current year's bills are kept.
                sWhere = sWhere & " Year(FDate)<'" & Date.Now.Year.ToString & "'"
            End If
            Dim sqlDels As New Collection
            ' S_BillManager goes last: the other two deletes select their bills from it.
            Dim incl As String = String.Format("Delete From S_Data Where InfoID in (" & sWhere & ")", "S_Data")
            sqlDels.Add(incl)
            incl = String.Format("Delete From S_Info Where InfoID in (" & sWhere & ")", "S_Info")
            sqlDels.Add(incl)
            incl = String.Format("Delete From S_BillManager Where InfoID in (" & sWhere & ")", "S_BillManager")
            sqlDels.Add(incl)
            ' The statements run in the order they were added to the collection. Any result above
            ' -1 counts as success. A result of -1 skips the success log and message, but
            ' DialogResult is still set to OK below.
            Dim res As Integer = ModCommon.ExecuteNonQuerys(sqlDels, ModCommon.oOlecon)
            If res > -1 Then
                Fun.Save_Logs(Fun.LogMsgType.DataDel, Fun.eStatusType.Success)
                Me.Cursor = Cursors.Default
                MessageBox.Show("清理完成。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' Disabling the button stops a second cleanup from running while the form stays
                ' open.
                Me.cmbDel.Enabled = False
            End If
            Me.DialogResult = DialogResult.OK
        Catch ex As Exception
            ' An error at this stage is logged as a delete failure, and any backup copy already
            ' written stays on disk.
            WriteErrorLogs(ex.ToString())
            Me.Cursor = Cursors.Default
            MsgShow(ex, "84002", "", "")
            Fun.Save_Logs(Fun.LogMsgType.DataDel, Fun.eStatusType.Failure)
        End Try
    End Sub
    '备份数据库
    Private Function Out_Data(ByVal filename As String, ByVal DName As String) As Boolean
        ' Returns False without copying when the source name is empty, when the source file is
        ' missing, or when the user declines to overwrite. If the user answers Yes, the old backup
        ' is deleted before the copy.
        Try
            If filename = "" Or filename = String.Empty Then
                MessageBox.Show("指定的文件名错误！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If Not File.Exists(filename) Then
                MessageBox.Show("文件" & ControlChars.Quote & filename & ControlChars.Quote & "不存在！", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Return False
            End If
            If File.Exists(DName) Then
                If MessageBox.Show("文件" & ControlChars.Quote & DName & ControlChars.Quote & "已存在，是否覆盖？", "信息提示", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = DialogResult.Yes Then
                    File.Delete(DName)
                Else
                    Return False
                End If
            End If
            ' When source and target are the same path the copy is skipped, and the result is
            ' still True.
            If filename <> DName Then
                File.Copy(filename, DName, True)
            End If
            Return True
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Closes the form without setting DialogResult.
    ''' </summary>
    Private Sub StopCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StopCopy.Click
        Me.Close()
    End Sub
    ''' <summary>
    ''' 选择存放备份文件的文件夹
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub btnPath_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPath.Click
        ' The browser opens at the current text, and the text box changes only when the user
        ' confirms with OK.
        Dim fileDialog As New FolderBrowserDialog
        Try
            With fileDialog
                .Description = "选择备份文件所在目录："
                .ShowNewFolderButton = True
                .SelectedPath = Trim(Me.txtPath.Text)
                If .ShowDialog() = DialogResult.OK Then
                    Me.txtPath.Text = .SelectedPath
                End If
            End With
        Catch ex As Exception
            WriteErrorLogs(ex.ToString())
            MsgShow(ex, "84005", "", "")
        Finally
            fileDialog = Nothing
        End Try
    End Sub
End Class
