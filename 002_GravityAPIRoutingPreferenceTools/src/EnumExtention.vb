''' <summary>
''' Returns the text of an enum constant's DescriptionAttribute by reflecting on its field, and
''' falls back to the constant's name when the field has no such attribute.
''' </summary>
Module EnumExtention
    Public Function GetEnumDescription(EnumConstant As [Enum]) As String
        Dim fi As System.Reflection.FieldInfo = EnumConstant.GetType().GetField([EnumConstant].ToString())

        Dim aattr As System.ComponentModel.DescriptionAttribute() = DirectCast(fi.GetCustomAttributes(GetType(System.ComponentModel.DescriptionAttribute), False), System.ComponentModel.DescriptionAttribute())

        If aattr.Length > 0 Then
            Return aattr(0).Description
        Else
            Return [EnumConstant].ToString()
        End If
    End Function
End Module
