Imports System.IO
Imports System.Management

''' <summary>
''' The licence state and this machine's software code. The machine code comes from the first
''' disk's serial number as the machine reports it; no licence file is read here, so the program
''' always reports that it has no licence.
''' </summary>
Module mdlReg

    ''' <summary>The licence as read: none is read, so the result is NoExist.</summary>
    Friend Function ReadLicFile() As LicInfo
        Dim li As New LicInfo
        li.Result = ReadLicResult.NoExist
        li.SoftCode = ""
        li.bDate = ""
        li.eDate = ""
        li.UserName = ""
        Return li
    End Function

    ''' <summary>This machine's code: a digest of the disk serial, as five groups of four.</summary>
    Public Function getSoftwareCode() As String
        Dim serial As String = DiskSerial()
        Dim h() As Byte = System.Security.Cryptography.MD5.Create().ComputeHash(System.Text.Encoding.UTF8.GetBytes(serial))
        Dim s As String = BitConverter.ToString(h).Replace("-", "").Substring(0, 20)
        Return s.Substring(0, 4) & "-" & s.Substring(4, 4) & "-" & s.Substring(8, 4) & "-" & s.Substring(12, 4) & "-" & s.Substring(16, 4)
    End Function

    Private Function DiskSerial() As String
        Try
            Using mos As New ManagementObjectSearcher("SELECT SerialNumber FROM Win32_PhysicalMedia")
                For Each mo As ManagementObject In mos.Get()
                    Dim v As Object = mo("SerialNumber")
                    If v IsNot Nothing AndAlso v.ToString.Trim <> "" Then Return v.ToString.Trim
                Next
            End Using
        Catch ex As Exception
        End Try
        Try
            If Directory.Exists("/sys/block") Then
                For Each d As String In Directory.GetDirectories("/sys/block")
                    Dim f As String = Path.Combine(d, "device/serial")
                    If File.Exists(f) AndAlso File.ReadAllText(f).Trim <> "" Then Return File.ReadAllText(f).Trim
                Next
            End If
            If File.Exists("/etc/machine-id") Then Return File.ReadAllText("/etc/machine-id").Trim
        Catch ex As Exception
            CommonClass.ModCommon.WriteErrorLogs(ex.ToString)
        End Try
        Return Environment.MachineName
    End Function

    ''' <summary>The registration screen (licence state and machine code).</summary>
    Public Sub ShowRegForm()
        Dim frm As New frmReg
        frm.ShowDialog()
        frm.Dispose()
    End Sub
End Module
