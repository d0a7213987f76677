Namespace BelsaVel
    ''' <summary>
    ''' 存储硬盘信息
    ''' </summary>
    <System.Serializable()> _
    Public Structure HardDiskInfo
        ''' <summary>
        ''' 硬盘型号
        ''' </summary>
        ''' <remarks></remarks>
        Dim ModuleNumber As String
        ''' <summary>
        ''' 硬盘固件版本
        ''' </summary>
        ''' <remarks></remarks>
        Dim Firmware As String
        ''' <summary>
        ''' 硬盘序列号
        ''' </summary>
        ''' <remarks></remarks>
        Dim SerialNumber As String
        ''' <summary>
        ''' 硬盘容量
        ''' </summary>
        ''' <remarks></remarks>
        Dim Capacity As UInteger
    End Structure
End Namespace
