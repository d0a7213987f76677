' Exports a DataTable to an .xls file through the Jet OLEDB provider, treating the workbook as a
' database. The parameterless Save asks for a file name and calls the two-argument Save, which
' copies the blank workbook iniExcel when the target is missing, then builds one CREATE TABLE
' statement, one INSERT per row and an optional footer INSERT. All the statements are collected
' and run together through ExecuteNonQuerys on one open connection, and the result is written to
' the log.
Imports CommonClass
Public Class DataSet_Excel

    ''' <summary>
    ''' Source table, set once in the constructor and read by both Save overloads.
    ''' </summary>
    Private _dt As System.Data.DataTable
    ''' <summary>
    ''' Optional footer text; full-width semicolons split it into one value per column position.
    ''' </summary>
    Private _txt As String = ""

    Public Sub New(ByVal dsSource As DataTable, Optional ByVal txt As String = "")
        _dt = dsSource
        _txt = txt
    End Sub

    Public Sub Save(Optional ByVal _Name As String = "Sheet")
        If Not _dt Is Nothing Then
            '若数据源没有数据
            If _dt.Columns.Count <= 0 Then Exit Sub
        End If
        '从对话框获取保存文件名
        Dim ExcelFileDialog As New SaveFileDialog
        ExcelFileDialog.Filter = "Excel文件(*.xls)|*.xls"
        If ExcelFileDialog.ShowDialog = DialogResult.OK Then
            If ExcelFileDialog.FileName <> "" Then
                ' On success the overload below returns True; on failure it shows its own message.
                If Save(ExcelFileDialog.FileName, _Name) = True Then
                    MessageBox.Show("引出Excel成功。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Information)
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' 此允许您选择路径,在路径可以将一个DataTable的Excel格式文件。 
    ''' </summary>
    ''' <param name="ExcelFileName">Excel文件路径</param>
    ''' <param name="_Name">表名</param> 
    ''' <returns>成功返回true，不成功返回false</returns>
    ''' <remarks></remarks>
    Public Function Save(ByVal ExcelFileName As String, ByVal _Name As String) As Boolean
        ' Starts as True, so any path that does not set False counts as success.
        Save = True
        '防止异常退出
        Try
            Dim RowIndex, FieldIndex As Integer
            Dim colName, tabName As String
            Dim myStrSQL As String
            Dim StrConn, bkStr As String
            Dim OleCon As OleDbConnection

            '如果不存在空的Excel文件
            If Not System.IO.File.Exists(iniExcel) Then
                MessageBox.Show("空Excel文件不存在。", "信息提示", MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Save = False
                Exit Try
            End If

            ' The template is copied without overwriting, so an existing file is reused and gains
            ' a new sheet.
            If Not System.IO.File.Exists(ExcelFileName) Then
                If iniExcel <> ExcelFileName Then
                    System.IO.File.Copy(iniExcel, ExcelFileName, False)
                End If
            End If

            If System.IO.File.Exists(ExcelFileName) Then
                StrConn = "Provider=Microsoft.Jet.OLEDB.4.0;" & _
               "Data Source=" & ExcelFileName & ";" & _
               "Extended Properties=Excel 8.0;"

                OleCon = New OleDbConnection
                OleCon.ConnectionString = StrConn
                ' Opened before the inner Try, whose Finally then closes it even when building or
                ' running the statements throws.
                OleCon.Open()
                Try
                Dim sqllist As New Collection
                ' The 12-digit timestamp suffix makes the sheet name differ between exports, e.g.
                ' "Sheet" plus yyMMddHHmmss, so repeated exports into one file do not collide.
                tabName = _Name & Now.ToString("yyMMddHHmmss") '新建表名 

                '创建表  
                myStrSQL = "CREATE TABLE [" & tabName & "] ("

                'Insert 语句  
                bkStr = ""
                colName = ""

                '先写字段
                Dim dtC As System.Data.DataColumn
                Dim dtr As System.Data.DataRow

                '写字段  
                For FieldIndex = 0 To _dt.Columns.Count - 1
                    dtC = _dt.Columns.Item(FieldIndex)
                    colName = dtC.ColumnName
                    '不导出"FID"  ID 勾对 
                    Select Case dtC.ColumnName
                        Case "FID", "ID", "勾对", "结账"
                            Continue For
                    End Select

                    bkStr = bkStr & "[" & colName & "],"
                    myStrSQL = myStrSQL & "[" & colName & "]"

                    myStrSQL = myStrSQL & " varchar,"
                Next
                ' Drops the trailing comma left by the loop.
                bkStr = Left(bkStr, Len(bkStr) - 1)
                myStrSQL = Left(myStrSQL, Len(myStrSQL) - 1) & ")"
                sqllist.Add(myStrSQL)

                '再写数据
                For RowIndex = 0 To _dt.Rows.Count - 1
                    dtr = _dt.Rows(RowIndex)
                    '第一个字段结束
                    myStrSQL = "Insert Into [" & tabName & "] (" & bkStr & ") Values("

                    '写数据 
                    For FieldIndex = 0 To _dt.Columns.Count - 1
                        dtC = _dt.Columns.Item(FieldIndex)
                        Select Case dtC.ColumnName
                            Case "FID", "ID", "勾对", "结账"
                                Continue For
                        End Select
                        '如果是数字,转换成千分位
                        If dtC.ColumnName = "借方金额(本币)" Or dtC.ColumnName = "贷方金额(本币)" Or dtC.ColumnName = "余额(本币)" Or dtC.ColumnName = "借方金额(原币)" Or dtC.ColumnName = "贷方金额(原币)" Or dtC.ColumnName = "余额(原币)" Or dtC.ColumnName = "上月余额(本币)" Or dtC.ColumnName = "本月余额(本币)" Then
                            If IsNumberic(Nes(dtr(FieldIndex))) Then
                                myStrSQL = myStrSQL & "'" & CheckSQL(Format(vNes(dtr(FieldIndex)), idsCurFmt)) & "',"
                            Else
                                myStrSQL = myStrSQL & "'" & CheckSQL(Nes(dtr(FieldIndex))) & "',"
                            End If
                        Else
                            myStrSQL = myStrSQL & "'" & CheckSQL(Nes(dtr(FieldIndex))) & "',"
                        End If
                    Next
                    ' Cuts the last comma and closes the VALUES list.
                    myStrSQL = Left(myStrSQL, Len(myStrSQL) - 1) & ")"  'Insert 语句
                    sqllist.Add(myStrSQL)

                Next

                If _txt <> "" Then
                    Dim txtArray() As String = _txt.Split("；"c)
                    myStrSQL = "Insert Into [" & tabName & "] (" & bkStr & ") Values("

                    '写数据 
                    For FieldIndex = 0 To _dt.Columns.Count - 1
                        dtC = _dt.Columns.Item(FieldIndex)
                        Select Case dtC.ColumnName
                            Case "FID", "ID", "勾对", "结账"
                                Continue For
                        End Select
                        ' txtArray is indexed by the source column index, skipped columns
                        ' included, so entries at FID, ID, 勾对 or 结账 positions are never written;
                        ' columns past its end get an empty string.
                        If FieldIndex <= txtArray.Length - 1 Then
                            myStrSQL = myStrSQL & "'" & CheckSQL(txtArray(FieldIndex)) & "',"
                        Else
                            myStrSQL = myStrSQL & "'',"
                        End If

                    Next
                    myStrSQL = Left(myStrSQL, Len(myStrSQL) - 1) & ")"  'Insert 语句
                    sqllist.Add(myStrSQL)
                End If
                '执行 
                If ExecuteNonQuerys(sqllist, OleCon) > -1 Then
                    Save = True
                Else
                    MessageBox.Show(ExcelFileName + "文件已经打开！", "引出Excel出错", MessageBoxButtons.OK, MessageBoxIcon.Error)
                    Save = False
                End If
                Finally
                    OleCon.Close()
                End Try

            End If
        Catch ex As Exception
            WriteErrorLogs(ex.ToString)
            MsgShow(ex, "93001", "引出Excel失败。", "")
            Save = False
        End Try
        ' Success or failure is logged once, whichever path set Save.
        If Save Then
            Save_Logs(LogMsgType.Execl, eStatusType.Success)
        Else
            Save_Logs(LogMsgType.Execl, eStatusType.Failure)
        End If
    End Function

End Class
