Imports CommonClass

''' <summary>
''' The cashier forms' own statements, with their values passed as positional ? parameters.
''' </summary>
Module mCashierSql

    Public Function CNExecute(ByVal sql As String, ByVal ParamArray args() As Object) As Boolean
        Try
            Using cmd As New OleDbCommand(sql, ModCommon.oOlecon)
                For Each a As Object In args
                    cmd.Parameters.AddWithValue("?", a)
                Next
                cmd.ExecuteNonQuery()
            End Using
            Return True
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "43002", "执行出现异常！")
            Return False
        End Try
    End Function

    Public Function CNSelect(ByVal sql As String, ByVal ParamArray args() As Object) As DataTable
        Try
            Using cmd As New OleDbCommand(sql, ModCommon.oOlecon)
                For Each a As Object In args
                    cmd.Parameters.AddWithValue("?", a)
                Next
                Dim dt As New DataTable
                Using da As New OleDbDataAdapter(cmd)
                    da.Fill(dt)
                End Using
                Return dt
            End Using
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
            ModCommon.MsgShow(ex, "43001", "查询出现异常！")
            Return Nothing
        End Try
    End Function
End Module
