Public Class PropertyGridBaseItemConsignee
    Inherits ComboBoxItemTypeConvert

    ''' <summary>
    ''' Keys 0-7 mirror the sender list; only 0 and 7 differ, naming the recipient instead of the
    ''' sender.
    ''' </summary>
    Public Overrides Sub GetConvertHash()
        _hash.Add(0, "收件人")
        _hash.Add(1, "单位名称")
        _hash.Add(2, "电话")
        _hash.Add(3, "手机")
        _hash.Add(4, "省")
        _hash.Add(5, "市/县")
        _hash.Add(6, "区")
        _hash.Add(7, "收件地址")

    End Sub
End Class

Public Class PropertyGridBaseItemConsignor
    Inherits ComboBoxItemTypeConvert

    ''' <summary>
    ''' Keep these keys aligned with the recipient list above.
    ''' </summary>
    Public Overrides Sub GetConvertHash()
        _hash.Add(0, "寄件人")
        _hash.Add(1, "单位名称")
        _hash.Add(2, "电话")
        _hash.Add(3, "手机")
        _hash.Add(4, "省")
        _hash.Add(5, "市/县")
        _hash.Add(6, "区")
        _hash.Add(7, "寄件地址")

    End Sub
End Class
