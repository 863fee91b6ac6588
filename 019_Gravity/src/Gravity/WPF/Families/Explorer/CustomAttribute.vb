' Marks a property with the name of a second property on the same type, and offers a shared check
' that compares the two at run time. ThrowIfNotEquals takes the changed object and its
' property-changed arguments. It finds the changed property through reflection and reads the name
' held by that property's CustomAttribute. It then compares the current values of both properties
' and throws when they differ.
Imports System.ComponentModel
Imports System.Reflection
Imports System.Linq

Namespace Gravity.WPF.Families.Explorer
    Friend NotInheritable Class CustomAttribute
        Inherits Attribute
        Public Sub New(ByVal propertyName As String)
            ' make sure you test for no null if not an option
            Me.PropertyName = propertyName
        End Sub

        Private _PropertyName As String
        Public Property PropertyName As String
            Get
                Return (_PropertyName)
            End Get
            Set(value As String)
                _PropertyName = value
            End Set
        End Property

        Private _ErrorMessage As String
        Public Property ErrorMessage As String
            Get
                Return (_ErrorMessage)
            End Get
            Set(value As String)
                _ErrorMessage = value
            End Set
        End Property

        ' this method must be called as last action in AfterPropertyChanged
        Public Shared Sub ThrowIfNotEquals(ByVal obj As Object, ByVal eventArgs As PropertyChangedEventArgs)

            Dim objType As Type = obj.GetType()
            ' The changed property is found by the exact name in the event arguments, so the
            ' raised name must match the declared property name.
            Dim propSrc As PropertyInfo = objType.GetProperty(eventArgs.PropertyName)

            Dim attribute As CustomAttribute =
            DirectCast(propSrc.GetCustomAttributes(GetType(CustomAttribute), False).FirstOrDefault, CustomAttribute)

            Dim propDest As PropertyInfo =
            objType.GetProperty(attribute.PropertyName)

            ' Equals runs on the named property's value, so that type's equality rules decide the
            ' outcome.
            If Not propDest.GetValue(obj, Nothing).Equals(propSrc.GetValue(obj, Nothing)) Then
                Throw New Exception("the source and destination should not be equal")
            End If
        End Sub

    End Class

End Namespace
