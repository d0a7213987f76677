' Lays out a native status record with one-byte packing: two status bytes, two reserved bytes,
' then two reserved 32-bit words, 12 bytes.
Imports System.Runtime.InteropServices
Namespace BelsaVel
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Friend Structure DriverStatus
        Public bDriverError As Byte
        Public bIDEStatus As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
        Public bReserved() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=2)> _
        Public dwReserved() As UInteger
    End Structure
End Namespace
