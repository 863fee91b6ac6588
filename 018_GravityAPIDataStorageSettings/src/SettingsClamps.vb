' Holds eleven settings for one Revit document and one BuiltInSettings type as typed properties,
' mirrored in a string-to-string dictionary. The constructor builds the field list, then
' ReadSettings fills the dictionary from SettingsStorage.ReadNamedTypeSetting and copies it into
' the properties. When that result is empty, ReadSettings sets defaults and copies them into the
' dictionary instead. WriteSettings copies the properties back into the dictionary and passes it
' to SettingsStorage.WriteNamedTypeSetting, so property edits are stored only when WriteSettings
' runs. Option Compare Text makes the = string tests in this file case-insensitive.
Option Compare Text
Imports System.Collections.ObjectModel
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.ExtensibleStorage


Public Class SettingsClamps
    ''' <summary>
    ''' Built only by CreateFieldsDictionary: each field name mapped to the text of its default
    ''' value.
    ''' </summary>
    Private _FieldsDictionary As Dictionary(Of String, String)
    ''' <summary>
    ''' The eleven field descriptions added by CreateFieldsCollection; IndexOfKey, ExistKey and
    ''' AddField search or extend it.
    ''' </summary>
    Private _FieldsCollection As Collection(Of SettingClampField)
    ''' <summary>
    ''' Working copy of the stored settings, keyed by field name with every value as text. After the
    ''' constructor it is not Nothing, because an absent read result is replaced by a new dictionary
    ''' filled from defaults.
    ''' </summary>
    Private _FieldsDataStoreDictionary As IDictionary(Of String, String)
    Private ReadOnly _Fields As Array
    Private ReadOnly _FieldsCount As Integer
    Private ReadOnly _ClampSettings As BuiltInSettingType
    ''' <summary>
    ''' Set once in the constructor from BuiltInSettingType.MapFieldName.
    ''' </summary>
    Private ReadOnly _MapFieldName As String
    Private _Doc As Document
    Private _TypeBuiltInSettings As BuiltInSettings
    Private _DefaulFamilyName As String
    ''' <summary>
    ''' A zero in this or any other Id field is turned into -1 by InitDefaultValues.
    ''' </summary>
    Private _DefaultFamilyId As Integer
    Private _DefaultFamilySymbolName As String
    Private _DefaultFamilySymbolId As Integer
    Private _LoockOn As Boolean
    Private _AutoDiameterUpFamilyId As Integer
    Private _AutoDiameterDwFamilyId As Integer
    Private _AutoDiameterUpFamilySymbolId As Integer
    Private _AutoDiameterDwFamilySymbolId As Integer
    Private _AutoDiameterOn As Boolean
    ''' <summary>
    ''' InitDefaultValues turns zero here into 35; the value is stored under the key UpDiameter.
    ''' </summary>
    Private _AutoBigDiameter As Double

    ''' <summary>
    ''' Order matters: _Doc and _TypeBuiltInSettings must be set before ReadSettings uses them.
    ''' CreateFieldsCollection runs before ReadSettings, so each field's default is the property's
    ''' initial value (Nothing, 0, False or 0.0), not a stored one.
    ''' </summary>
    Public Sub New(Doc As Document, TypeBuiltInSettings As BuiltInSettings)
        _Doc = Doc
        _TypeBuiltInSettings = TypeBuiltInSettings
        Dim typeSetting As BuiltInSettingType = New BuiltInSettingType(_TypeBuiltInSettings)
        Me._MapFieldName = typeSetting.MapFieldName
        CreateFieldsCollection()
        ReadSettings()
    End Sub

#Region "Properties"
    Public Property DefaulFamilyName As String
        Get
            Return Me._DefaulFamilyName
        End Get
        Set(value As String)
            Me._DefaulFamilyName = value
        End Set
    End Property
    Public Property DefaultFamilyId As Integer
        Get
            Return Me._DefaultFamilyId
        End Get
        Set(value As Integer)
            Me._DefaultFamilyId = value
        End Set
    End Property
    Public Property DefaultFamilySymbolName As String
        Get
            Return Me._DefaultFamilySymbolName
        End Get
        Set(value As String)
            Me._DefaultFamilySymbolName = value
        End Set
    End Property
    Public Property DefaultFamilySymbolId As Integer
        Get
            Return Me._DefaultFamilySymbolId
        End Get
        Set(value As Integer)
            Me._DefaultFamilySymbolId = value
        End Set
    End Property
    Public Property LoockOn As Boolean
        Get
            Return Me._LoockOn
        End Get
        Set(value As Boolean)
            Me._LoockOn = value
        End Set
    End Property
    Public Property AutoDiameterUpFamilyId As Integer
        Get
            Return Me._AutoDiameterUpFamilyId
        End Get
        Set(value As Integer)
            Me._AutoDiameterUpFamilyId = value
        End Set
    End Property
    Public Property AutoDiameterDwFamilyId As Integer
        Get
            Return Me._AutoDiameterDwFamilyId
        End Get
        Set(value As Integer)
            Me._AutoDiameterDwFamilyId = value
        End Set
    End Property
    Public Property AutoDiameterUpFamilySymbolId As Integer
        Get
            Return Me._AutoDiameterUpFamilySymbolId
        End Get
        Set(value As Integer)
            Me._AutoDiameterUpFamilySymbolId = value
        End Set
    End Property
    Public Property AutoDiameterDwFamilySymbolId As Integer
        Get
            Return Me._AutoDiameterDwFamilySymbolId
        End Get
        Set(value As Integer)
            Me._AutoDiameterDwFamilySymbolId = value
        End Set
    End Property
    Public Property AutoDiameterOn As Boolean
        Get
            Return Me._AutoDiameterOn
        End Get
        Set(value As Boolean)
            Me._AutoDiameterOn = value
        End Set
    End Property
    Public Property AutoBigDiameter As Double
        Get
            Return Me._AutoBigDiameter
        End Get
        Set(value As Double)
            Me._AutoBigDiameter = value
        End Set
    End Property
    Public Property FieldsDictionary As Dictionary(Of String, String)
        Get
            Return Me._FieldsDictionary
        End Get
        Set(value As Dictionary(Of String, String))
            Me._FieldsDictionary = value
        End Set
    End Property
    Public Property FieldsCollection As Collection(Of SettingClampField)
        Get
            Return Me._FieldsCollection
        End Get
        Set(value As Collection(Of SettingClampField))
            Me._FieldsCollection = value
        End Set
    End Property
    ''' <summary>
    ''' Assigning here swaps the dictionary that ReadPropertiesFromDictionary reads and that
    ''' WriteSettings fills and stores.
    ''' </summary>
    Public Property FieldsDataStoreDictionary As IDictionary(Of String, String)
        Get
            Return Me._FieldsDataStoreDictionary
        End Get
        Set(value As IDictionary(Of String, String))
            Me._FieldsDataStoreDictionary = value
        End Set
    End Property

    Public ReadOnly Property MapFieldName As String
        Get
            Return Me._MapFieldName
        End Get
    End Property

    Public ReadOnly Property FieldsCount As Integer
        Get
            Return Me._FieldsCount
        End Get
    End Property

    Public Property Doc As Document
        Get
            Return Me._Doc
        End Get
        Set(value As Document)
            Me._Doc = value
        End Set
    End Property

    Public Property TypeBuiltInSettings As BuiltInSettings
        Get
            Return Me._TypeBuiltInSettings
        End Get
        Set(value As BuiltInSettings)
            Me._TypeBuiltInSettings = value
        End Set
    End Property
#End Region
#Region "Methods"
    ''' <summary>
    ''' Replaces only unset values, so anything already set survives. Nothing strings become empty,
    ''' 0 ids become -1 and a 0 diameter becomes 35; for example, DefaultFamilyId 0 gives -1 while
    ''' 1234 stays 1234. Booleans arrive boxed and are never Nothing, so they keep their value.
    ''' </summary>
    Private Sub InitDefaultValues()
        Me.DefaulFamilyName = ConvertNull(Of String)(Me.DefaulFamilyName, String.Empty)
        Me.DefaultFamilyId = ConvertElementIdNullOrZero(Of Integer)(Me.DefaultFamilyId, -1)
        Me.DefaultFamilySymbolName = ConvertNull(Of String)(Me.DefaultFamilySymbolName, String.Empty)
        Me.DefaultFamilySymbolId = ConvertElementIdNullOrZero(Of Integer)(Me.DefaultFamilySymbolId, -1)
        Me.LoockOn = ConvertNull(Of Boolean)(Me.LoockOn, False)
        Me.AutoDiameterUpFamilyId = ConvertElementIdNullOrZero(Of Integer)(Me.AutoDiameterUpFamilyId, -1)
        Me.AutoDiameterDwFamilyId = ConvertElementIdNullOrZero(Of Integer)(Me.AutoDiameterDwFamilyId, -1)
        Me.AutoDiameterUpFamilySymbolId = ConvertElementIdNullOrZero(Of Integer)(Me.AutoDiameterUpFamilySymbolId, -1)
        Me.AutoDiameterDwFamilySymbolId = ConvertElementIdNullOrZero(Of Integer)(Me.AutoDiameterDwFamilySymbolId, -1)
        Me.AutoDiameterOn = ConvertNull(Of Boolean)(Me.AutoDiameterOn, False)
        Me.AutoBigDiameter = ConvertDoubleNullOrZero(Of Double)(Me.AutoBigDiameter, 35)
    End Sub
    ''' <summary>
    ''' Nothing, or a boxed Integer or Long zero, is swapped for the default, and the result is then
    ''' cast to T. If that cast throws, the default is cast instead, and a failure there is not
    ''' caught.
    ''' </summary>
    Private Function ConvertElementIdNullOrZero(Of T)(obj As Object, DefautValue As Object) As T
        Try
            If obj Is Nothing Then obj = DefautValue
            If TypeOf (obj) Is Integer AndAlso CInt(obj) = 0 Then obj = DefautValue
            If TypeOf (obj) Is Int64 AndAlso CLng(obj) = 0 Then obj = DefautValue
            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Same pattern for a Double: Nothing or 0.0 gives the default, so 0 with default 35 returns
    ''' 35.0, while 12.5 is returned as it is.
    ''' </summary>
    Private Function ConvertDoubleNullOrZero(Of T)(obj As Object, DefautValue As Object) As T
        Try
            If obj Is Nothing Then obj = DefautValue
            If TypeOf (obj) Is Double AndAlso CDbl(obj) = 0 Then obj = DefautValue
            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Only Nothing is replaced; zero and False pass through, so Nothing with String.Empty returns
    ''' an empty string.
    ''' </summary>
    Private Function ConvertNull(Of T)(obj As Object, DefautValue As Object) As T
        Try
            If obj Is Nothing Then obj = DefautValue
            Return CType(obj, T)
        Catch ex As Exception
            obj = DefautValue
        End Try
        Return CType(obj, T)
    End Function
    ''' <summary>
    ''' Lists the eleven fields in the same order and under the same names as the ClampSettingField
    ''' keys used by WritePropertiesToDictionary. LockOnPipe carries LoockOn and UpDiameter carries
    ''' AutoBigDiameter.
    ''' </summary>
    Private Sub CreateFieldsCollection()
        Me._FieldsCollection = New Collection(Of SettingClampField)
        With Me._FieldsCollection
            .Add(New SettingClampField(FieldName:="DefaultFamilyName", FieldType:=GetType(String).ToString,
                                        DefaultValue:=Me.DefaulFamilyName))
            .Add(New SettingClampField(FieldName:="DefaultFamilyId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.DefaultFamilyId))
            .Add(New SettingClampField(FieldName:="DefaultFamilySymbolName", FieldType:=GetType(String).ToString,
                                        DefaultValue:=Me.DefaultFamilySymbolName))
            .Add(New SettingClampField(FieldName:="DefaultFamilySymbolId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.DefaultFamilySymbolId))
            .Add(New SettingClampField(FieldName:="LockOnPipe", FieldType:=GetType(Boolean).ToString,
                                        DefaultValue:=Me.LoockOn))
            .Add(New SettingClampField(FieldName:="AutoDiameterUpFamilyId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.AutoDiameterUpFamilyId))
            .Add(New SettingClampField(FieldName:="AutoDiameterDwFamilyId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.AutoDiameterDwFamilyId))
            .Add(New SettingClampField(FieldName:="AutoDiameterUpFamilySymbolId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.AutoDiameterUpFamilySymbolId))
            .Add(New SettingClampField(FieldName:="AutoDiameterDwFamilySymbolId", FieldType:=GetType(Integer).ToString,
                                        DefaultValue:=Me.AutoDiameterDwFamilySymbolId))
            .Add(New SettingClampField(FieldName:="AutoDiameterOn", FieldType:=GetType(Boolean).ToString,
                                        DefaultValue:=Me.AutoDiameterOn))
            .Add(New SettingClampField(FieldName:="UpDiameter", FieldType:=GetType(Double).ToString,
                                        DefaultValue:=Me.AutoBigDiameter))
        End With
    End Sub
    ''' <summary>
    ''' Finds the public property by reflection with a case-sensitive name match, so a name with no
    ''' property of that exact spelling returns False and sets nothing. A read-only property shows
    ''' an error message box before returning False. SetValue does no conversion, so it throws if
    ''' Value does not fit the property's type.
    ''' </summary>
    Private Function SetPropertyValueByName(PropertyName As String, Value As Object) As Boolean
        Dim propInfo As Reflection.PropertyInfo = Me.GetType.GetProperty(PropertyName)
        If propInfo Is Nothing Then
            Return False
        End If
        If Not propInfo.CanWrite Then
            System.Windows.Forms.MessageBox.Show("La Propriété " + PropertyName + " n'est pas en écriture !.", "Erreur", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error)
            Return False
        End If
        propInfo.SetValue(Me, Value, Nothing)
        Return True
    End Function
    ''' <summary>
    ''' Starts a new dictionary, adds each field's default as text, and pushes the same default into
    ''' the property of that name. Add throws on a repeated field name.
    ''' </summary>
    Private Sub CreateFieldsDictionary()
        Me._FieldsDictionary = New Dictionary(Of String, String)
        For Each Field As SettingClampField In Me.FieldsCollection
            Me._FieldsDictionary.Add(Field.FieldName, Field.FieldDefaultValue.ToString)
            Me.SetPropertyValueByName(Field.FieldName, Field.FieldDefaultValue)
        Next
    End Sub
    ''' <summary>
    ''' Adds to the held dictionary only the fields it lacks, using their default text, and sets the
    ''' matching properties, leaving values already present untouched. The ContainsKey check keeps
    ''' Add from throwing on existing keys, and the held dictionary must not be Nothing.
    ''' </summary>
    Private Sub AddFieldsDictionary()
        For Each Field As SettingClampField In Me._FieldsCollection
            With Me._FieldsDataStoreDictionary
                If Not .ContainsKey(Field.FieldName) Then
                    .Add(Field.FieldName, Field.FieldDefaultValue.ToString)
                    Me.SetPropertyValueByName(Field.FieldName, Field.FieldDefaultValue)
                    Console.WriteLine(String.Format("Le Champ {0} a été ajouté", Field.FieldName))
                End If
            End With
        Next
    End Sub
    ''' <summary>
    ''' Linear search that returns the first position whose name matches, or -1 if none does. Under
    ''' Option Compare Text, "defaultfamilyid" finds "DefaultFamilyId" at 1.
    ''' </summary>
    Private Function IndexOfKey(ByVal FieldName As String) As Integer
        For i As Integer = 0 To Me.FieldsCollection.Count - 1
            If Me.FieldsCollection(i).FieldName = FieldName Then
                Return i
            End If
        Next
        Return -1
    End Function
    ''' <summary>
    ''' Same case-insensitive scan as IndexOfKey, giving True exactly where IndexOfKey gives 0 or
    ''' more.
    ''' </summary>
    Private Function ExistKey(ByVal FieldName As String) As Boolean
        For i As Integer = 0 To Me.FieldsCollection.Count - 1
            If Me.FieldsCollection(i).FieldName = FieldName Then
                Return True
            End If
        Next
        Return False
    End Function
    ''' <summary>
    ''' Appends a field described by name, type name text and default without checking for
    ''' duplicates, so IndexOfKey still finds an earlier field of the same name first.
    ''' </summary>
    Private Function AddField(ByVal FieldName As String, ByVal FieldType As Type, ByVal DefaultValue As Object) As SettingClampField
        Dim NewField As New SettingClampField(FieldName, FieldType.ToString, DefaultValue)
        Me.FieldsCollection.Add(New SettingClampField(FieldName, FieldType.ToString, DefaultValue))
        Return NewField
    End Function
    ''' <summary>
    ''' Adopts the given dictionary as the held one, then adds or overwrites each of the eleven keys
    ''' through Item with the property as text. Booleans become "True" or "False" and ids such as -1
    ''' become "-1"; keys outside these eleven are left as they are.
    ''' </summary>
    Public Sub WritePropertiesToDictionary(ByVal DataStoreDictionary As IDictionary(Of String, String))
        Me._FieldsDataStoreDictionary = DataStoreDictionary
        ' When Nothing is passed, the held dictionary becomes Nothing and nothing is written.
        If Me._FieldsDataStoreDictionary IsNot Nothing Then
            With Me._FieldsDataStoreDictionary
                .Item(ClampSettingField.DefaultFamilyName.ToString) = Me.DefaulFamilyName
                .Item(ClampSettingField.DefaultFamilyId.ToString) = Me.DefaultFamilyId.ToString
                .Item(ClampSettingField.DefaultFamilySymbolName.ToString) = Me.DefaultFamilySymbolName
                .Item(ClampSettingField.DefaultFamilySymbolId.ToString) = Me.DefaultFamilySymbolId.ToString
                .Item(ClampSettingField.LockOnPipe.ToString) = Me.LoockOn.ToString
                .Item(ClampSettingField.AutoDiameterUpFamilyId.ToString) = Me.AutoDiameterUpFamilyId.ToString
                .Item(ClampSettingField.AutoDiameterDwFamilyId.ToString) = Me.AutoDiameterDwFamilyId.ToString
                .Item(ClampSettingField.AutoDiameterUpFamilySymbolId.ToString) = Me.AutoDiameterUpFamilySymbolId.ToString
                .Item(ClampSettingField.AutoDiameterDwFamilySymbolId.ToString) = Me.AutoDiameterDwFamilySymbolId.ToString
                .Item(ClampSettingField.AutoDiameterOn.ToString) = Me.AutoDiameterOn.ToString
                ' Doubles are written as text in the invariant format, for example 35.5 as "35.5"
                ' under any culture, so the document reads back the same on every machine.
                .Item(ClampSettingField.UpDiameter.ToString) = Me.AutoBigDiameter.ToString(Globalization.CultureInfo.InvariantCulture)
            End With
        End If
    End Sub
    ''' <summary>
    ''' Makes sure a dictionary exists before filling it, so after this call the held dictionary is
    ''' never Nothing.
    ''' </summary>
    Public Sub WritePropertiesToDictionary()
        If Me._FieldsDataStoreDictionary Is Nothing Then
            Me._FieldsDataStoreDictionary = New Dictionary(Of String, String)
        End If
        WritePropertiesToDictionary(Me._FieldsDataStoreDictionary)
    End Sub
    ''' <summary>
    ''' All eleven keys must be present: a missing key throws KeyNotFoundException, and text that
    ''' does not convert to the property's type throws InvalidCastException (FormatException for
    ''' the diameter). The held dictionary must not be Nothing.
    ''' </summary>
    Public Sub ReadPropertiesFromDictionary()
        ' An empty dictionary leaves every property unchanged.
        If Me._FieldsDataStoreDictionary.Count > 0 Then
            Me.DefaulFamilyName = Me.FieldsDataStoreDictionary.Item(ClampSettingField.DefaultFamilyName.ToString).ToString
            ' The text becomes an Integer by implicit conversion, so "-1" gives -1; the Boolean
            ' keys below read "True" or "False" the same way.
            Me.DefaultFamilyId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.DefaultFamilyId.ToString)
            Me.DefaultFamilySymbolName = Me.FieldsDataStoreDictionary.Item(ClampSettingField.DefaultFamilySymbolName.ToString).ToString
            Me.DefaultFamilySymbolId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.DefaultFamilySymbolId.ToString)
            Me.LoockOn = Me.FieldsDataStoreDictionary.Item(ClampSettingField.LockOnPipe.ToString)
            Me.AutoDiameterUpFamilyId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.AutoDiameterUpFamilyId.ToString)
            Me.AutoDiameterDwFamilyId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.AutoDiameterDwFamilyId.ToString)
            Me.AutoDiameterUpFamilySymbolId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.AutoDiameterUpFamilySymbolId.ToString)
            Me.AutoDiameterDwFamilySymbolId = Me.FieldsDataStoreDictionary.Item(ClampSettingField.AutoDiameterDwFamilySymbolId.ToString)
            Me.AutoDiameterOn = Me.FieldsDataStoreDictionary.Item(ClampSettingField.AutoDiameterOn.ToString)
            ' Text saved before in a comma-decimal culture, such as "35,5", reads as 35.5 too.
            Me.AutoBigDiameter = Double.Parse(Me.FieldsDataStoreDictionary.Item(ClampSettingField.UpDiameter.ToString).Replace(",", "."), Globalization.CultureInfo.InvariantCulture)
        End If
    End Sub
    ''' <summary>
    ''' Loads the stored dictionary for the type given at construction. When that is Nothing or
    ''' empty, defaults from InitDefaultValues are copied into a dictionary instead. This fills only
    ''' the in-memory dictionary, and nothing is written back until WriteSettings runs.
    ''' </summary>
    Public Sub ReadSettings()
        'get values 
        Me._FieldsDataStoreDictionary = SettingsStorage.ReadNamedTypeSetting(_Doc, _TypeBuiltInSettings)
        If _FieldsDataStoreDictionary IsNot Nothing AndAlso _FieldsDataStoreDictionary.Count > 0 Then
            ReadPropertiesFromDictionary()
        Else
            InitDefaultValues()
            WritePropertiesToDictionary()
        End If
    End Sub
    ''' <summary>
    ''' Reads another type's settings without changing _TypeBuiltInSettings, so a later
    ''' WriteSettings() still stores under the constructor's type.
    ''' </summary>
    Public Sub ReadSettings(ByVal TypeBuiltInSettings As BuiltInSettings)
        'get values 
        Me._FieldsDataStoreDictionary = SettingsStorage.ReadNamedTypeSetting(_Doc, TypeBuiltInSettings)
        If _FieldsDataStoreDictionary IsNot Nothing AndAlso _FieldsDataStoreDictionary.Count > 0 Then
            ReadPropertiesFromDictionary()
        Else
            ' Clearing first is needed because InitDefaultValues replaces only Nothing and zero.
            ' Without it, values from the previous read would survive as if they belonged to this
            ' type.
            Me.DefaulFamilyName = Nothing
            Me.DefaultFamilyId = 0
            Me.DefaultFamilySymbolName = Nothing
            Me.DefaultFamilySymbolId = 0
            Me.LoockOn = False
            Me.AutoDiameterUpFamilyId = 0
            Me.AutoDiameterDwFamilyId = 0
            Me.AutoDiameterUpFamilySymbolId = 0
            Me.AutoDiameterDwFamilySymbolId = 0
            Me.AutoDiameterOn = False
            Me.AutoBigDiameter = 0
            InitDefaultValues()
            WritePropertiesToDictionary()
        End If
    End Sub
    ''' <summary>
    ''' With a non-empty held dictionary, the properties are copied into it and it is passed to
    ''' WriteNamedTypeSetting, whose Boolean result is returned. Otherwise the stored dictionary is
    ''' read again first, carrying over any keys it holds besides the eleven. If that read gives
    ''' Nothing, the copy step does nothing and Nothing is passed on.
    ''' </summary>
    Public Function WriteSettings() As Boolean
        If Me._FieldsDataStoreDictionary IsNot Nothing AndAlso Me._FieldsDataStoreDictionary.Count > 0 Then
            WritePropertiesToDictionary(_FieldsDataStoreDictionary)
            Return SettingsStorage.WriteNamedTypeSetting(_Doc, _TypeBuiltInSettings, _FieldsDataStoreDictionary)
        Else
            Me._FieldsDataStoreDictionary = SettingsStorage.ReadNamedTypeSetting(_Doc, _TypeBuiltInSettings)
            WritePropertiesToDictionary(_FieldsDataStoreDictionary)
            Return SettingsStorage.WriteNamedTypeSetting(_Doc, _TypeBuiltInSettings, _FieldsDataStoreDictionary)
        End If
    End Function
    ''' <summary>
    ''' Stores under the given type, but the fallback read in the Else branch still uses the
    ''' constructor's type.
    ''' </summary>
    Public Function WriteSettings(ByVal TypeBuiltInSettings As BuiltInSettings) As Boolean
        If Me._FieldsDataStoreDictionary IsNot Nothing AndAlso Me._FieldsDataStoreDictionary.Count > 0 Then
            WritePropertiesToDictionary(_FieldsDataStoreDictionary)
            Return SettingsStorage.WriteNamedTypeSetting(_Doc, TypeBuiltInSettings, _FieldsDataStoreDictionary)
        Else
            Me._FieldsDataStoreDictionary = SettingsStorage.ReadNamedTypeSetting(_Doc, _TypeBuiltInSettings)
            WritePropertiesToDictionary(_FieldsDataStoreDictionary)
            Return SettingsStorage.WriteNamedTypeSetting(_Doc, TypeBuiltInSettings, _FieldsDataStoreDictionary)
        End If
    End Function
#End Region
End Class
