Imports System.ComponentModel

''' <summary>
''' 属性面板下拉列表 TypeConverter 的基类：_hash 的键是保存的整数值，值是显示的文字。
''' 派生类在 GetConvertHash 里填好固定的列表(会随基础资料变化的列表见 DropDownItemTypeConvert)。
''' </summary>
Public MustInherit Class ComboBoxItemTypeConvert
    Inherits TypeConverter

    Public _hash As Hashtable = Nothing

    Public MustOverride Sub GetConvertHash()

    ''' <summary>
    ''' GetConvertHash runs inside the base constructor, before a derived class's field initializers
    ''' and constructor body run, so an override must fill _hash without relying on them.
    ''' </summary>
    Sub New()
        _hash = New Hashtable
        GetConvertHash()
    End Sub

    ''' <summary>
    ''' With Supported and Exclusive both True, the property grid shows a drop-down that accepts
    ''' only listed values.
    ''' </summary>
    Public Overrides Function GetStandardValuesSupported(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    Public Overrides Function GetStandardValuesExclusive(ByVal context As ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>按键从小到大列出。</summary>
    Public Overrides Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        ' ArrayList.Sort needs keys of one comparable type; integer keys sort as 0, 1, 2 and so
        ' on.
        Dim keys As New ArrayList(_hash.Keys)
        keys.Sort()
        Return New StandardValuesCollection(keys)
    End Function

    Public Overrides Function CanConvertFrom(ByVal context As ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        If sourceType Is GetType(String) Then Return True
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    ''' <summary>显示文字换回键；不在列表里的数字文字按数字取。</summary>
    Public Overrides Function ConvertFrom(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal v As Object) As Object
        If TypeOf v Is String Then
            ' Text is matched against the values in hashtable order, which is unspecified, so two
            ' keys with the same text may give either key. Numeric text that is not found, such as
            ' "7", comes back as 7 even when 7 is not a key.
            For Each ds As DictionaryEntry In _hash
                If ds.Value.Equals(v) Then Return ds.Key
            Next
            If IsNumeric(v) Then Return CInt(v)
        End If
        Return MyBase.ConvertFrom(context, culture, v)
    End Function

    Public Overrides Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal v As Object, ByVal destinationType As System.Type) As Object
        If destinationType Is GetType(String) AndAlso v IsNot Nothing Then
            For Each ds As DictionaryEntry In _hash
                ' Key.Equals needs the same boxed type, so the numeric test also lets a Short 3
                ' match key 3. An unlisted value such as 99 shows as "99".
                If ds.Key.Equals(v) OrElse (IsNumeric(v) AndAlso CInt(ds.Key) = CInt(v)) Then Return ds.Value.ToString
            Next
            Return v.ToString
        End If
        Return MyBase.ConvertTo(context, culture, v, destinationType)
    End Function

    ''' <summary>按顺序把文字加为 0、1、2…</summary>
    Protected Sub AddList(ByVal ParamArray texts() As String)
        For i As Integer = 0 To texts.Length - 1
            ' Add throws on a key that is already present, so AddList suits an empty hash;
            ' AddList("A","B") gives 0 for A and 1 for B.
            _hash.Add(i, texts(i))
        Next
    End Sub
End Class
