' An extension that returns the text of an enum value's DescriptionAttribute, or the value's name
' when there is none. It looks up the field whose name is the value's ToString result and reads
' that field's attributes.
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Module EnumExtention
    <System.Runtime.CompilerServices.Extension()>
    Public Function GetEnumDescription(EnumConstant As [Enum]) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField(EnumConstant.ToString())
        ' Combined flags or undefined numbers produce ToString text that is not a field name, so
        ' GetField returns Nothing and that text is returned, for example "7".
        If fi Is Nothing Then Return EnumConstant.ToString()
        Dim aattr() As System.ComponentModel.DescriptionAttribute = CType(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), DescriptionAttribute())
        If aattr.Length > 0 Then
            Return aattr(0).Description
        Else
            Return EnumConstant.ToString()
        End If
    End Function
End Module
