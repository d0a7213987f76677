Imports System.Runtime.InteropServices
Namespace BelsaVel
    ''' <summary>
    ''' The IDE register block of an SMART/IDENTIFY request (8 bytes, no padding), as
    ''' SendCmdInParams.irDriveRegs carries it.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1)> _
    Friend Structure IdeRegs
        ''' <summary>
        ''' Field order is the register order, and Pack:=1 keeps each register to one byte, eight
        ''' bytes in all with bReserved.
        ''' </summary>
        Public bFeaturesReg As Byte
        Public bSectorCountReg As Byte
        Public bSectorNumberReg As Byte
        Public bCylLowReg As Byte
        Public bCylHighReg As Byte
        Public bDriveHeadReg As Byte
        Public bCommandReg As Byte
        Public bReserved As Byte
    End Structure

    ''' <summary>
    ''' The 512-byte IDENTIFY DEVICE sector a drive returns in SendCmdOutParams.bBuffer; model,
    ''' firmware and serial are byte-swapped ASCII.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential, Pack:=1, Size:=512)> _
    Friend Structure IdSector
        Public wGenConfig As UShort
        Public wNumCyls As UShort
        Public wReserved As UShort
        Public wNumHeads As UShort
        Public wBytesPerTrack As UShort
        Public wBytesPerSector As UShort
        Public wSectorsPerTrack As UShort
        ''' <summary>
        ''' ByValArray with SizeConst places the array inline in the struct, and marshaling from a
        ''' buffer creates an array of exactly that length.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=3)> _
        Public wVendorUnique() As UShort
        ''' <summary>
        ''' The text fields take two bytes per word: 20 bytes here, 8 for firmware and 40 for model.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=20)> _
        Public sSerialNumber() As Byte
        Public wBufferType As UShort
        Public wBufferSize As UShort
        Public wECCSize As UShort
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=8)> _
        Public sFirmwareRev() As Byte
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=40)> _
        Public sModelNumber() As Byte
        Public wMoreVendorUnique As UShort
        Public wDoubleWordIO As UShort
        Public wCapabilities As UShort
        Public wReserved1 As UShort
        Public wPIOTiming As UShort
        Public wDMATiming As UShort
        Public wBS As UShort
        Public wNumCurrentCyls As UShort
        Public wNumCurrentHeads As UShort
        Public wNumCurrentSectorsPerTrack As UShort
        ''' <summary>
        ''' The fields before this one end at byte 114, so this UInteger sits at bytes 114-117.
        ''' Pack:=1 stops padding to a four-byte boundary, which would shift every later field.
        ''' </summary>
        Public ulCurrentSectorCapacity As UInteger
        Public wMultSectorStuff As UShort
        Public ulTotalAddressableSectors As UInteger
        Public wSingleWordDMA As UShort
        Public wMultiWordDMA As UShort
        ''' <summary>
        ''' After these 128 bytes the declared fields end at byte 256, and Size:=512 makes up the
        ''' rest so the struct spans the whole sector.
        ''' </summary>
        <MarshalAs(UnmanagedType.ByValArray, SizeConst:=128)> _
        Public bReserved() As Byte
    End Structure
End Namespace
