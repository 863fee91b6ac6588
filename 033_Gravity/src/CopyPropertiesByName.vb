Option Compare Text

Imports System.Reflection

Friend Module CopyPropertiesByName
    ''' <summary>
	''' Copies the property info values with matching names from one object to another.
	''' </summary>
	''' <typeparam name="T1">The properties on this type will be overwritten.</typeparam>
	''' <typeparam name="T2">The properties on this type will overwrite the other.</typeparam>
	''' <param name="ObjectTo">Properties on this instance will be overwritten.</param>
	''' <param name="ObjectFrom">Properties of this instance will overwrite the other.</param>
Public Sub CopyProperties(Of T1, T2)(ObjectTo As T1, ObjectFrom As T2)

        ' Properties come from the runtime types, not T1 or T2; a null object throws here.
        Dim ObjFromProperties As PropertyInfo() = ObjectFrom.[GetType]().GetProperties()
        Dim ObjToProperties As PropertyInfo() = ObjectTo.[GetType]().GetProperties()
 

        For Each PropFrom As PropertyInfo In ObjFromProperties
            If Not PropFrom.CanRead Then Continue For

            ' Option Compare Text makes this match case-insensitive, so Id matches ID; the first
            ' match wins.
            Dim PropTo As PropertyInfo = ObjToProperties.FirstOrDefault(Function(x) x.Name = PropFrom.Name)
            If PropTo Is Nothing OrElse Not PropTo.CanWrite Then Continue For

            ' An indexed property throws here because no index is passed.
            Dim ValueFrom As Object = PropFrom.GetValue(ObjectFrom, Nothing)


            ' No conversion is done; SetValue throws when the value's type does not fit the target
            ' property.
            PropTo.SetValue(ObjectTo, ValueFrom, Nothing)
        Next
    End Sub

	''' <summary>
	''' Compares the property info values with matching names from one object to another.
	''' </summary>
	''' <typeparam name="T1">The properties on this type will be compared.</typeparam>
	''' <typeparam name="T2">The properties on this type will compared with the other.</typeparam>
	''' <param name="ObjectTo">Properties on this instance will be compared.</param>
	''' <param name="ObjectFrom">Properties of this instance will compared with the other.</param>
Public Function EqualPropertiesByName(Of T1, T2)(ObjectTo As T1, ObjectFrom As T2) As Boolean

        Dim ObjFromProperties As PropertyInfo() = ObjectFrom.[GetType]().GetProperties()
        ' Starts False and becomes True when any matched pair differs; with no matched pairs it
        ' stays False.
        Dim result As Boolean
        Dim ObjToProperties As PropertyInfo() = ObjectTo.[GetType]().GetProperties()
        For Each PropFrom As PropertyInfo In ObjFromProperties
            If Not PropFrom.CanRead Then Continue For

            Dim PropTo As PropertyInfo = ObjToProperties.FirstOrDefault(Function(x) x.Name = PropFrom.Name)
            ' Only writable targets are compared, matching the copy rule above.
            If PropTo Is Nothing OrElse Not PropTo.CanWrite Then Continue For

            Dim ValueFrom As Object = PropFrom.GetValue(ObjectFrom, Nothing)
            Dim valueTo = PropTo.GetValue(ObjectTo, Nothing)


            ' Two Nothing values count as equal; types without an overridden Equals compare by
            ' reference.
            If Not Equals(valueTo, ValueFrom) Then
                result = True
            End If
        Next

        Return result
    End Function
End Module
