' Gives property-grid fields a closed dropdown of keys that are shown as text. A key-to-text
' Hashtable backs every conversion. The constructor first fills the table through the subclass's
' GetConvertBaseHash. Each call to GetStandardValues then clears and refills it according to the
' BaseClassType given at construction. ConvertTo maps a key to its text and ConvertFrom maps text
' back to its key by scanning the same table, so both see whatever the last fill left.
Imports System.Windows.Forms
Imports System.Data.OleDb
Imports Microsoft.Win32
Imports ADODB
Imports System.Management
Imports System.ComponentModel

'主键下拉菜单TypeConvert基类
Public MustInherit Class DropDownItemTypeConvert
    Inherits TypeConverter

    ''' <summary>
    ''' Keys are the stored values and entries hold their display text; ConvertTo and ConvertFrom
    ''' only read it, while GetStandardValues rewrites it.
    ''' </summary>
    Public _Basehash As Hashtable = Nothing
    Private mBaseType As BaseClassType

    Public MustOverride Sub GetConvertBaseHash()

    Sub New(ByVal _Type As BaseClassType)
        _Basehash = New Hashtable
        ' This runs before mBaseType is assigned, so an override that reads that field still sees
        ' its default value.
        GetConvertBaseHash()
        mBaseType = _Type
    End Sub

    ''' <summary>
    ''' An empty collection means the grid shows the property without any expandable child rows.
    ''' </summary>
    Public Overrides Overloads Function GetProperties(ByVal context As ITypeDescriptorContext, ByVal value As Object, ByVal attributes() As System.Attribute) As PropertyDescriptorCollection
        Return New PropertyDescriptorCollection(Nothing)
    End Function

    Public Overrides Overloads Function GetStandardValues(ByVal context As ITypeDescriptorContext) As StandardValuesCollection
        ' With this in place, an error raised while filling the table or converting a key is
        ' skipped and execution carries on with the next statement.
        On Error Resume Next
        _Basehash.Clear()

        ' Each CustomN type passes that same type to getDtBaseField to fill the table, and None
        ' fills it through AddHashBaseClass; any other value leaves the table empty after the
        ' Clear.
        Select Case mBaseType
            Case BaseClassType.Custom1    'Custom1
                getDtBaseField(BaseClassType.Custom1, _Basehash)
            Case BaseClassType.Custom2    'Custom2
                getDtBaseField(BaseClassType.Custom2, _Basehash)
            Case BaseClassType.Custom3    'Custom3
                getDtBaseField(BaseClassType.Custom3, _Basehash)
            Case BaseClassType.Custom4    'Custom4
                getDtBaseField(BaseClassType.Custom4, _Basehash)
            Case BaseClassType.Custom5    'Custom5
                getDtBaseField(BaseClassType.Custom5, _Basehash)
            Case BaseClassType.Custom6    'Custom6
                getDtBaseField(BaseClassType.Custom6, _Basehash)
            Case BaseClassType.Custom7    'Custom7
                getDtBaseField(BaseClassType.Custom7, _Basehash)
            Case BaseClassType.Custom8    'Custom8
                getDtBaseField(BaseClassType.Custom8, _Basehash)
            Case BaseClassType.Custom9    'Custom9
                getDtBaseField(BaseClassType.Custom9, _Basehash)
            Case BaseClassType.Custom10    'Custom10
                getDtBaseField(BaseClassType.Custom10, _Basehash)
            Case BaseClassType.Custom11    'Custom11
                getDtBaseField(BaseClassType.Custom11, _Basehash)
            Case BaseClassType.Custom12    'Custom12
                getDtBaseField(BaseClassType.Custom12, _Basehash)
            Case BaseClassType.Custom13    'Custom13
                getDtBaseField(BaseClassType.Custom13, _Basehash)
            Case BaseClassType.Custom14    'Custom14
                getDtBaseField(BaseClassType.Custom14, _Basehash)
            Case BaseClassType.Custom15    'Custom15
                getDtBaseField(BaseClassType.Custom15, _Basehash)
            Case BaseClassType.None     'None
                AddHashBaseClass(_Basehash)
        End Select

        ' The array is sized to the entry count, so three entries give indices 0 to 2 and an empty
        ' table gives a zero-length array.
        Dim s(_Basehash.Values.Count - 1) As Integer

        Dim Ctr As Integer
        Ctr = 0
        Dim ds As DictionaryEntry
        For Each ds In _Basehash
            ' Each key is converted to Integer here, so the keys have to be numeric.
            s(Ctr) = ds.Key
            Ctr += 1
        Next

        Return New StandardValuesCollection(s)

    End Function

    Public Overrides Function CanConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal sourceType As System.Type) As Boolean
        On Error Resume Next

        If sourceType Is GetType(String) Then
            Return True
        End If
        Return MyBase.CanConvertFrom(context, sourceType)
    End Function

    Public Overrides Function ConvertFrom(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal v As Object) As Object
        On Error Resume Next
        If TypeOf v Is String Then
            For Each ds As DictionaryEntry In _Basehash
                ' This matches on display text by comparing each entry's value with the input
                ' string; if two entries share a text, the first one found in Hashtable order
                ' wins.
                If ds.Value.Equals(v.ToString) Then
                    Return ds.Key
                End If
            Next
        End If
        ' Text that matches no entry, and any input that is not a string, falls through to the
        ' base converter.
        Return MyBase.ConvertFrom(context, culture, v)
    End Function

    Public Overrides Function ConvertTo(ByVal context As System.ComponentModel.ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, _
                           ByVal v As Object, ByVal destinationType As System.Type) As Object
        On Error Resume Next
        If destinationType Is GetType(String) Then
            For Each ds As DictionaryEntry In _Basehash
                If ds.Key.Equals(v) Then
                    Return ds.Value.ToString
                End If
            Next
            ' A key that is not in the table shows as an empty string instead of going to the base
            ' converter.
            Return ""
        End If
        Return MyBase.ConvertTo(context, culture, v, destinationType)
    End Function

    Public Overrides Function GetStandardValuesSupported(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

    ''' <summary>
    ''' Returning True keeps the grid to the listed keys, so typed text must match an entry.
    ''' </summary>
    Public Overrides Function GetStandardValuesExclusive(ByVal context As System.ComponentModel.ITypeDescriptorContext) As Boolean
        Return True
    End Function

End Class
