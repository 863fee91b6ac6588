' Validates view model properties through their data annotation attributes and reports the results
' to WPF bindings through IDataErrorInfo and INotifyPropertyChanged. The validated property names,
' their compiled getters and their attributes are found once for each T and held in shared
' dictionaries. Item checks one property and then raises a change for Error. A binding that
' re-reads Error then runs every validator again and updates ErrorCount, which raises its own
' change.
Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.Linq.Expressions
Imports System.Reflection

''' <summary>
''' Base class for view models that provides support for property change notifications and property validation.
''' </summary>
''' <typeparam name="T">The type of the derived class.</typeparam>
Public MustInherit Class ViewBase(Of T)
    Implements System.ComponentModel.INotifyPropertyChanged
    Implements System.ComponentModel.IDataErrorInfo

    ' Aide au binding des erreurs
    Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

#Region "Errors"

    Private ReadOnly Errors As IEnumerable(Of String)

    ''' <summary>
    ''' Notifies listeners that a property has changed. This function is called to fire property change events.
    ''' </summary>
    ''' <param name="propertyName">The name of the property that has changed.</param>
    Protected Sub NotifyPropertyChanged(ByVal propertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so raising a change before any
        ' binding exists is harmless.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
    End Sub

    Private m_ErrorCount As Integer
    Public Property ErrorCount() As Integer
        Get
            Return m_ErrorCount
        End Get

        Set(value As Integer)
            m_ErrorCount = value
            ' The notice lets bindings on ErrorCount update when Error recounts the failures.
            Me.NotifyPropertyChanged("ErrorCount")
        End Set
    End Property

    ''' <summary>
    ''' Gets a description of all currently known errors.
    ''' </summary>
    Public ReadOnly Property [Error]() As String Implements System.ComponentModel.IDataErrorInfo.Error
        Get

            ' Pairs each property entry with each of its attributes. Attributes that need no
            ' validation context are checked with IsValid on the value read by the compiled
            ' getter.
            Dim errorWithoutContextItem = validators.SelectMany(Function(i) i.Value, Function(i, v) New With {.i = i, .v = v}).Where(Function(e) Not e.v.RequiresValidationContext).Where(Function(e) Not e.v.IsValid(propertyGetters(e.i.Key).Invoke(ConvertValue(Me)))).Select(Function(e) e.v.ErrorMessage)
            ' Attributes that need a context go through GetValidationResult with a
            ' ValidationContext over this instance. Any result other than ValidationResult.Success
            ' counts as a failure.
            Dim errorWithContextItem = validators.SelectMany(Function(i) i.Value, Function(i, v) New With {.i = i, .v = v}).Where(Function(e) e.v.RequiresValidationContext).Where(Function(e) Not e.v.GetValidationResult(propertyGetters(e.i.Key).Invoke(ConvertValue(Me)), New ValidationContext(Me)) Is ValidationResult.Success).Select(Function(e) e.v.ErrorMessage)

            ' Both queries are lazy, so ToList is what runs the validators here. Assigning
            ' ErrorCount raises its change notice.
            Me.ErrorCount = errorWithoutContextItem.ToList.Count + errorWithContextItem.ToList.Count

            ' The query runs again here, and the messages are joined by newlines. The result is an
            ' empty string when every property is valid.
            Return String.Join(Environment.NewLine, errorWithoutContextItem.Concat(errorWithContextItem).ToArray())
        End Get
    End Property

#End Region

#Region "IsValid"

    ''' <summary>
    ''' Built once per closed ViewBase(Of T) type. Length is used as a Boolean, so only properties
    ''' with one or more ValidationAttribute are kept.
    ''' </summary>
    Private Shared ReadOnly propertyGetters As Dictionary(Of String, Func(Of T, Object)) =
      (From p In GetType(T).GetProperties() Where GetValidations(p).Length Select p).ToDictionary(Function(p) p.Name, Function(p) GetValueGetter(p))

    ''' <summary>
    ''' Uses the same filter as propertyGetters, so both dictionaries have the same keys and Error
    ''' can look up a getter for each validator entry.
    ''' </summary>
    Private Shared ReadOnly validators As Dictionary(Of String, ValidationAttribute()) =
      (From p In GetType(T).GetProperties() Where GetValidations(p).Length Select p).ToDictionary(Function(p) p.Name, Function(p) GetValidations(p))

    ''' <summary>
    ''' Gets the error message for the property with the given name.
    ''' </summary>
    ''' <param name="columnName">The name of the property whose error message to get.</param>
    Public ReadOnly Property Item(ByVal columnName As String) As String Implements System.ComponentModel.IDataErrorInfo.Item
        Get
            ' Properties without validation attributes are not in the dictionary. For them the
            ' method returns an empty string, meaning no error.
            If propertyGetters.ContainsKey(columnName) Then

                Dim propertyValue As Object = propertyGetters(columnName).Invoke(ConvertValue(Me))

                Dim errorWithoutContextItem = validators(columnName).Where(Function(v) Not v.RequiresValidationContext).Where(Function(v) Not v.IsValid(propertyValue)).Select(Function(v) v.ErrorMessage).ToArray()
                Dim errorWithContextItem = validators(columnName).Where(Function(v) v.RequiresValidationContext).Where(Function(v) Not v.GetValidationResult(propertyValue, New ValidationContext(Me)) Is ValidationResult.Success).Select(Function(v) v.ErrorMessage).ToArray()

                ' Both branches raise the Error change, so a summary bound to Error updates after
                ' every per-property check.
                Me.NotifyPropertyChanged("Error")

                Return String.Join(Environment.NewLine, errorWithoutContextItem.Concat(errorWithContextItem))
            Else
                Me.NotifyPropertyChanged("Error")

                Return String.Empty
            End If
        End Get
    End Property
#End Region

#Region "Method"

    Private Shared Function GetValidations(ByVal iProperty As PropertyInfo) As ValidationAttribute()
        ' Inherited attributes are included.
        Return TryCast(iProperty.GetCustomAttributes(GetType(ValidationAttribute), True), ValidationAttribute())
    End Function

    Private Shared Function GetValueGetter(ByVal iProperty As PropertyInfo) As Func(Of T, Object)
        Dim instanceParameter As ParameterExpression = Expression.Parameter(GetType(T), "i")
        ' Compiles the lambda i => (i.Property As Object) once, which boxes value-type properties.
        ' Later reads avoid reflection.
        Return DirectCast(Expression.Lambda(Expression.TypeAs(Expression.[Property](instanceParameter, iProperty), GetType(Object)), instanceParameter).Compile(), Func(Of T, Object))
    End Function


    Public Shared Function ConvertValue(value As ViewBase(Of T)) As T
        ' Convert.ChangeType returns a non-IConvertible value unchanged only when its runtime type
        ' is exactly T. T is therefore expected to be the concrete derived class.
        Return CType(Convert.ChangeType(value, GetType(T)), T)
    End Function

#End Region

End Class
