''' <summary>
''' Edits a one-table XML settings file in a grid. New builds an empty table named System with five
''' columns and one blank row, and Update loads the System table from an existing file. Each handler
''' remembers the chosen file in savePath. OK writes whatever table the grid holds back to that
''' path, including its schema, then closes the form.
''' </summary>
Public Class FrmSetUpdateConfig
    Private savePath As String
    Private AppPath As String = My.Application.Info.DirectoryPath & "\"

    Private Sub btnNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNew.Click
        Dim dlg As New SaveFileDialog
        dlg.Filter = "xml|*.xml"
        Dim dt As New DataTable
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            dt.TableName = "System"
            dt.Columns.Add("Version")
            dt.Columns.Add("localPath")
            dt.Columns.Add("updataPath")
            dt.Columns.Add("Reset")
            dt.Columns.Add("Description")
            ' Adds one empty row so the grid has a line to type into; nothing is written to disk
            ' until OK.
            dt.Rows.Add()
            dgvInfo.DataSource = dt
            savePath = dlg.FileName
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub btnUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnUpdate.Click
        Dim dlg As New OpenFileDialog
        dlg.Filter = "xml|*.xml"
        Dim ds As New DataSet
        If dlg.ShowDialog = Windows.Forms.DialogResult.OK Then
            Try
                ds.ReadXml(dlg.FileName)
            Catch ex As Exception
                MessageBox.Show(ex.Message)
                Return
            End Try
            savePath = dlg.FileName
            ' If the file has no table named System, this binds Nothing, so OK later writes
            ' nothing.
            dgvInfo.DataSource = ds.Tables("System")
        End If
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        If Not dgvInfo.DataSource Is Nothing Then
            Dim dt As DataTable = dgvInfo.DataSource
            dt.WriteXml(savePath, XmlWriteMode.WriteSchema)
        End If
        Me.Close()
    End Sub

End Class
