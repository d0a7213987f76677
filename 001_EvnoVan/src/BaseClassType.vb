Imports CommonClass

''' <summary>
''' 下拉框的基础资料类：1-15 是 S_LevelClass 里的自定义资料类(ClassID)，16-19 是固定的资料表
''' (frmEdit.2 的 getTables：16 S_Payee，17 S_BillDrawer，18 S_BillUse，19 S_Summary)。
''' </summary>
Public Enum BaseClassType
    ''' <summary>
    ''' None = 0 is the no-class choice, and AddHashBaseClass gives it a label of its own.
    ''' </summary>
    None = 0
    ''' <summary>
    ''' Custom1 to Custom15 carry the ClassID used in S_LevelClass and S_BaseFiled, so CInt of a
    ''' member is the key that both queries and both hashes use.
    ''' </summary>
    Custom1 = 1
    Custom2 = 2
    Custom3 = 3
    Custom4 = 4
    Custom5 = 5
    Custom6 = 6
    Custom7 = 7
    Custom8 = 8
    Custom9 = 9
    Custom10 = 10
    Custom11 = 11
    Custom12 = 12
    Custom13 = 13
    Custom14 = 14
    Custom15 = 15
    ''' <summary>
    ''' Payee to Summary (16-19) lie outside the Between 1 And 15 query, so AddHashBaseClass labels
    ''' them by hand and the query rows can never overwrite them.
    ''' </summary>
    Payee = 16
    Remitter = 17
    Use = 18
    Summary = 19
End Enum

Public Module BaseClassFun

    ''' <summary>自定义资料类 _Type 的字段：键 FieldID，值 FieldShowName(数据库 S_BaseFiled)。</summary>
    Public Sub getDtBaseField(ByVal _Type As BaseClassType, ByVal _hash As Hashtable)
        Try
            ' Fields whose FieldShowName is null or empty are filtered out, so only named fields
            ' reach the hash, in FieldID order.
            Dim ds As DataSet = ModCommon.SelectRecord("Select FieldID,FieldShowName From S_BaseFiled Where ClassID=" & CInt(_Type) & " And iif(isnull(FieldShowName),'',FieldShowName)<>'' Order By FieldID", ModCommon.ConnType.DATA, False)
            If ds Is Nothing Then Exit Sub
            For Each dr As DataRow In ds.Tables(0).Rows
                ' An existing key is kept: if the hash already holds FieldID 3, its text is not
                ' replaced.
                If Not _hash.ContainsKey(CInt(dr("FieldID"))) Then _hash.Add(CInt(dr("FieldID")), Nes(dr("FieldShowName")))
            Next
        Catch ex As Exception
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

    ''' <summary>可选的资料类：无、收款人、出票人、用途、摘要，加上 S_LevelClass 中 ClassID 1-15 的自定义类。</summary>
    Public Sub AddHashBaseClass(ByVal _hash As Hashtable)
        Try
            ' Indexer assignment adds or overwrites, so filling the same hash twice does not
            ' throw.
            _hash(CInt(BaseClassType.None)) = "无"
            _hash(CInt(BaseClassType.Payee)) = "收款人"
            _hash(CInt(BaseClassType.Remitter)) = "出票人"
            _hash(CInt(BaseClassType.Use)) = "用途"
            _hash(CInt(BaseClassType.Summary)) = "摘要"
            Dim ds As DataSet = ModCommon.SelectRecord("Select ClassID,ClassName From S_LevelClass Where ClassID Between 1 And 15 Order By ClassID", ModCommon.ConnType.DATA, False)
            If ds Is Nothing Then Exit Sub
            For Each dr As DataRow In ds.Tables(0).Rows
                _hash(CInt(dr("ClassID"))) = Nes(dr("ClassName"))
            Next
        Catch ex As Exception
            ' The exception is logged and swallowed, and the hash keeps whatever entries were set
            ' before the failure.
            ModCommon.WriteErrorLogs(ex.ToString)
        End Try
    End Sub

End Module
