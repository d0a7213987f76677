''' <summary>
''' A default LicInfo has Result equal to Success, since Success is 0, and every string field
''' Nothing; an unset value looks like a successful read.
''' </summary>
Friend Structure LicInfo
    ''' <summary>
    ''' 读取注册码的结果
    ''' </summary>
    ''' <remarks></remarks>
    Dim Result As ReadLicResult
    ''' <summary>
    ''' 产品编号
    ''' </summary>
    ''' <remarks></remarks>
    Dim SoftCode As String
    ''' <summary>
    ''' 注册起始时间
    ''' </summary>
    ''' <remarks></remarks>
    Dim bDate As String
    ''' <summary>
    ''' 注册终止时间
    ''' </summary>
    ''' <remarks></remarks>
    Dim eDate As String
    ''' <summary>
    ''' 附加信息
    ''' </summary>
    ''' <remarks></remarks>
    Dim AddInfo As String
    ''' <summary>
    ''' 质料库文件是否已经链接到注册信息中
    ''' </summary>
    ''' <remarks></remarks>
    Dim Link As String
    ''' <summary>
    ''' 注册人
    ''' </summary>
    ''' <remarks></remarks>
    Dim UserName As String
End Structure
