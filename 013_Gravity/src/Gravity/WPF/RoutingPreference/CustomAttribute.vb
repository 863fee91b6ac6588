' After a property change, checks that the changed property and the property named by its
' CustomAttribute hold equal values, reading both by reflection.
Imports System.ComponentModel

Namespace Gravity.WPF.RoutingPreference
Friend NotInheritable Class CustomAttribute
    Inherits Attribute

    Public Sub New(propertyName As String)
        Me.PropertyName = propertyName
    End Sub

    Public Property PropertyName As String

    Public Property ErrorMessage As String

    ''' <summary>
    ''' The changed property must exist and carry a CustomAttribute naming another existing property
    ''' with a non-Nothing value. Otherwise a reflection lookup yields Nothing and the next member
    ''' access on it fails.
    ''' </summary>
    Public Shared Sub ThrowIfNotEquals(obj As Object, eventArgs As PropertyChangedEventArgs)
        Dim vType = obj.GetType()
        Dim vSourceProperty = vType.GetProperty(eventArgs.PropertyName)
        Dim vCustomAttribute As CustomAttribute = CType(vSourceProperty.GetCustomAttributes(GetType(CustomAttribute), False).FirstOrDefault(), CustomAttribute)
        Dim vDestinationProperty = vType.GetProperty(vCustomAttribute.PropertyName)
        Dim vDestinationValue = vDestinationProperty.GetValue(obj, Nothing)
        Dim vSourceProperyValue = vSourceProperty.GetValue(obj, Nothing)

        If Not vDestinationValue.Equals(vSourceProperyValue) Then Throw New Exception("the source and destination should not be equal")
    End Sub
End Class
End Namespace
