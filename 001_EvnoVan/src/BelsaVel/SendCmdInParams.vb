Imports System.Runtime.InteropServices
Namespace BelsaVel
    ''' <summary>
    ''' Pack:=1 and the SizeConst arrays fix the marshalled layout; changing any field's order or
    ''' size moves every later offset.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Friend Structure SendCmdInParams
        ' Buffer size in bytes
        Public cBufferSize As System.UInt32
        ' Structure with drive register values.
        Public irDriveRegs As IdeRegs
        ' Physical drive number to send
        ' command to (0,1,2,3).
        Public bDriveNumber As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
        Public bReserved() As System.Byte
        ' For future use.
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=4)> _
        Public dwReserved() As System.UInt32
        ' Input buffer.
        Public bBuffer As Byte
    End Structure
End Namespace
