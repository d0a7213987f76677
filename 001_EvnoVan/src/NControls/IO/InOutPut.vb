Imports System.IO
Imports CommonClass
Imports CommonClass.ModCommon

Namespace NControls.IO
    ''' <summary>
    ''' Reading and writing of a template file's own data: its images (S_Img) and the columns of its
    ''' field table (S_PartProperty), plus the name check used for templates and users.
    ''' </summary>
    Public Class InOutPut

        Public Shared Function CheckSpecialChar(ByVal str As String) As Boolean
            Return ModCommon.CheckSpecialChar(str)
        End Function

        ''' <summary>Stores an image (PNG) in the open template's S_Img under the given owner id.</summary>
        Public Shared Function SaveImages(ByVal img As Image, ByVal _FNoteID As String) As Boolean
            Try
                If img Is Nothing Then Return False
                Dim bytes() As Byte
                Using ms As New MemoryStream
                    Using bmp As New Bitmap(img)
                        bmp.Save(ms, System.Drawing.Imaging.ImageFormat.Png)
                    End Using
                    bytes = ms.ToArray
                End Using
                Return ExecuteParams("Insert Into S_Img(FNoteID,FImg) Values (?,?)", ConnType.Template, Nothing, _FNoteID, bytes) > 0
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                Return False
            End Try
        End Function

        ''' <summary>ID of the image last stored for the owner id; 0 when none.</summary>
        Public Shared Function getImageID(ByVal _FNoteID As String) As Integer
            Try
                Dim dt As DataTable = SelectParams("Select Max(ID) From S_Img Where FNoteID=?", ConnType.Template, Nothing, _FNoteID)
                If dt.Rows.Count = 0 OrElse IsDBNull(dt.Rows(0)(0)) Then Return 0
                Return CInt(dt.Rows(0)(0))
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
                Return 0
            End Try
        End Function

        ''' <summary>
        ''' Brings the open template's S_PartProperty up to the current layout: every column the blank
        ''' template ini\ini.db has and the file lacks is added (templates made by older versions).
        ''' </summary>
        Public Shared Sub ALterTabProperty()
            Dim cn As OleDbConnection = Nothing
            Try
                If Templcn Is Nothing OrElse Not File.Exists(bilFile) Then Exit Sub
                cn = New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & bilFile & ";Jet OLEDB:System Database=" & dbSysTFile & ";")
                Dim cur As DataTable = Columns(New OleDbCommand("Select * From S_PartProperty Where 1=0", cn))
                Dim have As DataTable = Columns(New OleDbCommand("Select * From S_PartProperty Where 1=0", Templcn))
                For Each c As DataColumn In cur.Columns
                    If have.Columns.Contains(c.ColumnName) Then Continue For
                    Dim t As String = "TEXT(255)"
                    Select Case Type.GetTypeCode(c.DataType)
                        Case TypeCode.Int16, TypeCode.Int32, TypeCode.Int64, TypeCode.Byte, TypeCode.Boolean : t = "INTEGER"
                        Case TypeCode.Double, TypeCode.Single, TypeCode.Decimal : t = "DOUBLE"
                        Case TypeCode.DateTime : t = "DATETIME"
                    End Select
                    ExecuteQuerys("ALTER TABLE S_PartProperty ADD COLUMN " & c.ColumnName & " " & t, ConnType.Template, False)
                Next
            Catch ex As Exception
                WriteErrorLogs(ex.ToString)
            Finally
                If cn IsNot Nothing Then cn.Close()
            End Try
        End Sub

        Private Shared Function Columns(ByVal cmd As OleDbCommand) As DataTable
            Dim dt As New DataTable
            Dim da As New OleDbDataAdapter(cmd)
            da.Fill(dt)
            Return dt
        End Function
    End Class
End Namespace
