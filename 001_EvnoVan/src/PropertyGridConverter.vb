''' <summary>
''' Supplies the fixed choice lists shown by property-grid converters. Each ComboBoxItemTypeConvert
''' subclass overrides GetConvertHash to fill the inherited _hash with a number-to-label map, either
''' with explicit keys or by passing labels in key order to AddList. Properties store the key, so a
''' label's position is part of the saved format, and new labels belong at the end of a list. The
''' DropDownItemTypeConvert subclasses fill _Basehash instead: one with the list of data classes,
''' the others with the fields of one custom data class. Those fields are loaded in the constructor
''' for the BaseClassType that each numbered subclass passes up.
''' </summary>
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

''' <summary>Integer 标志：0=是，1=否(与 bNes/iNes 的约定相同)。</summary>
Public Class PropertyGridBoolItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' The label order fixes the stored flag, so swapping the two would invert every saved
        ' flag.
        AddList("是", "否")
    End Sub
End Class

''' <summary>垂直对齐(AlignV)：0 上、1 中、2 下。</summary>
Public Class PropertyGridAlginHItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Labels run top, middle, bottom; reordering them changes which alignment each saved value
        ' means.
        AddList("顶端对齐", "垂直居中", "底端对齐")
    End Sub
End Class

''' <summary>水平对齐(AlignH)：0 左、1 中、2 右。</summary>
Public Class PropertyGridAlginVItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("左对齐", "水平居中", "右对齐")
    End Sub
End Class

''' <summary>线型，与 mLabels.LTypes 同序。</summary>
Public Class PropertyGridLineTypeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Five line styles; for example, a saved value of 2 selects the third label, the dotted
        ' line.
        AddList("实线", "虚线", "点线", "点划线", "双点划线")
    End Sub
End Class

''' <summary>日期格式，与 Dates.fmode 同序。</summary>
Public Class PropertyGridDateFormatItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Sixteen formats, where the last eight mix padded and unpadded month and day. For
        ' example, the third entry pads both, while the eleventh pads only the month.
        AddList("大写 yyyy年mm月dd日", "大写 yyyy年m月d日", "yyyy年mm月dd日", "yyyy年m月dd日", "简写大写 yyyy年mm月dd日", "简写大写 yyyy年m月d日", _
                "yy年mm月dd日", "yy年m月d日", "大写 yyyy年mm月d日", "大写 yyyy年m月dd日", "yyyy年mm月d日", "yyyy年m月d日", _
                "简写大写 yyyy年mm月d日", "简写大写 yyyy年m月dd日", "yy年mm月d日", "yy年m月dd日")
    End Sub
End Class

''' <summary>日期组成，与 Dates.dmode 同序。</summary>
Public Class PropertyGridDateModeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("年月日", "年月", "年", "月日", "日月年", "年日月", "月年", "日月")
    End Sub
End Class

''' <summary>年月日之间的标签，与 Dates.tmode 同序。</summary>
Public Class PropertyGridTagModItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("年月日", "连字符(-)", "斜杠(/)")
    End Sub
End Class

''' <summary>输入模式，与 mEdits.modes 同序。</summary>
Public Class PropertyGridTModeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("文本", "金额", "数字", "英文")
    End Sub
End Class

''' <summary>金额转换，与 mEdits.moneyChanges 同序。</summary>
Public Class PropertyGridMoneyFormatItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("无", "人民币大写", "数字大写", "英文大写金额", "人民币大写(数字)")
    End Sub
End Class

''' <summary>大写金额整数部分补足的位数(BigNum 的 FormatPara)，0 为不补。</summary>
Public Class PropertyGridParaItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        _hash.Add(0, "无")
        ' Keys 1 to 12 get the count followed by 位, so key 3 shows "3位". Together with key 0, the
        ' list has thirteen entries.
        For i As Integer = 1 To 12
            _hash.Add(i, i & "位")
        Next
    End Sub
End Class

''' <summary>取数方式，与 mEdits 的 RType 同序。</summary>
Public Class PropertyGridRounds
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("无", "四舍五入", "向上取整", "向下取整", "银行家舍入")
    End Sub
End Class

''' <summary>数字格式，与 mEdits 的 FormatType 同序。</summary>
Public Class PropertyGridFormats
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Eleven formats. Key 0 is none, keys 1-5 give zero to four decimals without grouping, and
        ' keys 6-10 add thousands grouping. For example, a saved 7 shows "#,##0.00", and key 10
        ' has ten decimals.
        AddList("无", "0", "0.0", "0.00", "0.000", "0.0000", "#,##0.0", "#,##0.00", "#,##0.000", "#,##0.0000", "#,##0.0000000000")
    End Sub
End Class

''' <summary>前缀，与 mEdits.prefixType 同序(文字即 mEdits.sPrefix 显示的前缀)。</summary>
Public Class PropertyGridPreItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Fifty-one labels, mostly a currency code followed by its Chinese name. Because the saved
        ' value is the position, new currencies must be appended after the last symbol rather than
        ' inserted beside a matching pair.
        AddList("无", "￥", "$", "RMB", "美元", "€", "英镑", "人民币", "USD", "GBP", "SGD", "新加坡元", "JPY", "日元", "EUR", "欧元", _
                "HKD", "港币", "AUD", "澳大利亚元", "SEK", "瑞典克朗", "DEM", "德国马克", "NLG", "荷兰盾", "CHF", "瑞士法郎", "FRF", "法国法郎", _
                "CAD", "加拿大元", "ATS", "奥地利先令", "FIM", "芬兰马克", "BEF", "比利时法郎", "SUR", "俄罗斯卢布", "ESP", "西班牙比塞塔", _
                "NZD", "新西兰元", "PHP", "菲律宾比索", "KRW", "韩国元", "THB", "泰铢", "￡")
    End Sub
End Class

''' <summary>当前日期的格式，与 mEdits.eNowFmt 同序。</summary>
Public Class PropertyGridNowFormat
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Eight date patterns: the first four have no separators and the last four use hyphens.
        ' Each group runs four-digit padded, four-digit unpadded, two-digit padded, then two-digit
        ' unpadded year, month and day.
        AddList("yyyyMMdd", "yyyyMd", "yyMMdd", "yyMd", "yyyy-MM-dd", "yyyy-M-d", "yy-MM-dd", "yy-M-d")
    End Sub
End Class

''' <summary>金额位：AcctStr "千,百,十,亿,千,百,十,万,千,百,十,元,角,分" 的下标。</summary>
Public Class PropertyGridMoneyItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Fourteen labels, one per AcctStr slot, from the hundred-billions digit down to cents.
        ' For example, position 11 is the yuan digit and 13 the cent digit.
        AddList("千亿", "百亿", "十亿", "亿", "千万", "百万", "十万", "万", "千", "百", "十", "元", "角", "分")
    End Sub
End Class

''' <summary>分隔框类型：0 金额位，1 按单元个数，2-6 为封口样式。</summary>
Public Class PropertyGridEditTypeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("金额", "#", "[#]", "(#)", "{#}", "</>", "<=>")
    End Sub
End Class

Public Class PropertyGridCellCountItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Keys start at 1, so a count of zero is never offered; key 5 shows "5".
        For i As Integer = 1 To 20
            _hash.Add(i, CStr(i))
        Next
    End Sub
End Class

''' <summary>图片位置，与 myPicture.imgLocation 同序。</summary>
Public Class PropertyGridImgModeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("居中", "平铺", "拉伸")
    End Sub
End Class

Public Class PropertyGridIsSystemNoteItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Two choices: a user-defined entry or a system preset.
        AddList("自定义", "系统预设")
    End Sub
End Class

''' <summary>票据背景类型，与新建票据的 cmbType 同序。</summary>
Public Class PropertyGridBackTypeItem
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("颜色", "图片")
    End Sub
End Class

''' <summary>收款人/出票人的项目，与 frmEdit.2 getFileds 的 0-9 同序。</summary>
Public Class PropertyGridBaseItemPayee
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' Ten fields, keys 0-9, matching getFileds. The remitter converter below reuses this exact
        ' list.
        AddList("名称", "账号", "开户银行", "联系人", "电话", "省", "市/县", "区", "地址", "备注")
    End Sub
End Class

''' <summary>
''' Adds no override, so the remitter shows exactly the payee field list, and any change to that
''' list changes both.
''' </summary>
Public Class PropertyGridBaseItemRemitter
    Inherits PropertyGridBaseItemPayee
End Class

Public Class PropertyGridBaseItemUse
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        ' A one-entry list, so the property can only take the single key this label occupies.
        AddList("用途")
    End Sub
End Class

Public Class PropertyGridBaseItemSummary
    Inherits ComboBoxItemTypeConvert
    Public Overrides Sub GetConvertHash()
        AddList("摘要")
    End Sub
End Class

''' <summary>资料类列表(无、固定资料表和自定义资料类)。</summary>
Public Class PropertyGridBaseClass
    Inherits DropDownItemTypeConvert
    Public Sub New()
        ' Passes BaseClassType.None, whereas each custom field converter passes its own class.
        MyBase.New(BaseClassType.None)
    End Sub
    Public Overrides Sub GetConvertBaseHash()
        ' Fills the inherited _Basehash through AddHashBaseClass rather than with literal entries.
        AddHashBaseClass(_Basehash)
    End Sub
End Class

''' <summary>自定义资料类的字段，列表每次打开时从 S_BaseFiled 重读。</summary>
Public MustInherit Class PropertyGridBaseItemCustom
    Inherits DropDownItemTypeConvert
    Protected Sub New(ByVal t As BaseClassType)
        ' MyBase.New must come first in a VB constructor, so the base is set up for t before the
        ' field list is read.
        MyBase.New(t)
        ' Loads the fields of class t into _Basehash once, while the converter is being
        ' constructed.
        getDtBaseField(t, _Basehash)
    End Sub
    ''' <summary>
    ''' Left empty so that a call to GetConvertBaseHash adds nothing beyond what the constructor
    ''' loaded.
    ''' </summary>
    Public Overrides Sub GetConvertBaseHash()
    End Sub
End Class

''' <summary>
''' Each numbered subclass only binds one BaseClassType value to a parameterless constructor. This
''' lets a property name the converter for one custom class by its type.
''' </summary>
Public Class PropertyGridBaseItemCustom1
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom1)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom2
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom2)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom3
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom3)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom4
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom4)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom5
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom5)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom6
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom6)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom7
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom7)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom8
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom8)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom9
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom9)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom10
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        ' Same pattern as the others; the class differs only in the BaseClassType member it
        ' passes.
        MyBase.New(BaseClassType.Custom10)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom11
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom11)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom12
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom12)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom13
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom13)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom14
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        MyBase.New(BaseClassType.Custom14)
    End Sub
End Class

Public Class PropertyGridBaseItemCustom15
    Inherits PropertyGridBaseItemCustom
    Public Sub New()
        ' Custom15 is the last subclass, so another custom class needs a new subclass passing its
        ' own BaseClassType member.
        MyBase.New(BaseClassType.Custom15)
    End Sub
End Class
