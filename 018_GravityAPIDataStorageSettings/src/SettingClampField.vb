''' <summary>
''' Describes one setting: its name, its type name as text (for example "System.Int32" from
''' GetType(Integer).ToString) and a default value kept as Object. Each property reads or writes its
''' backing field directly, with no checks or conversion.
''' </summary>
Public Class SettingClampField
    Private _FieldName As String
    Private _FieldType As String
    Private _FieldDefaultValue As Object

    Public Sub New(FieldName As String, FieldType As String, DefaultValue As Object)
        Me._FieldName = FieldName
        Me._FieldType = FieldType
        Me.FieldDefaultValue = DefaultValue
    End Sub

    Public Property FieldName As String
        Get
            Return Me._FieldName
        End Get
        Set(value As String)
            Me._FieldName = value
        End Set
    End Property

    Public Property FieldType As String
        Get
            Return Me._FieldType
        End Get
        Set(value As String)
            Me._FieldType = value
        End Set
    End Property

    Public Property FieldDefaultValue As Object
        Get
            Return Me._FieldDefaultValue
        End Get
        Set(value As Object)
            Me._FieldDefaultValue = value
        End Set
    End Property
End Class
