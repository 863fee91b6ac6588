''' <summary>
''' One group of document settings: the map field "Setting&lt;n&gt;" that holds it (n is the
''' BuiltInSettings value), and the header and values read with it.
''' </summary>
Public Class BuiltInSettingType

    Public Sub New(Bis As BuiltInSettings)
        Me.BuiltInSettings = Bis
    End Sub

    Public ReadOnly Property BuiltInSettings As BuiltInSettings

    ''' <summary>For example FORMWORKCLAMPS (3) gives "Setting3".</summary>
    Public ReadOnly Property MapFieldName As String
        Get
            Return SettingsConstants.SettingsDocument_FieldNamePrefix & CInt(Me.BuiltInSettings).ToString
        End Get
    End Property

    Public Property VersionSchema As String
    Public Property VersionAddin As String
    Public Property IDicValues As IDictionary(Of String, String)
End Class
