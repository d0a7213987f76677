Imports System.Runtime.InteropServices
Namespace BelsaVel
    ''' <summary>
    ''' Pack:=1 puts bBuffer directly after DriverStatus, with no padding between the two.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Friend Structure SendCmdOutParams
        ' Size of bBuffer in bytes
        Public cBufferSize As System.UInt32
        ' Driver status structure.
        Public DriverStatus As DriverStatus
        ' Buffer of arbitrary length
        ' in which to store the data read from the
        ' drive.
        Public bBuffer As IdSector
    End Structure
End Namespace
