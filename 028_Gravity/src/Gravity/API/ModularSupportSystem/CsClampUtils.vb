Option Compare Text

Imports Autodesk.Revit.DB
Imports Gravity.API.Common
Imports Gravity.API.DataStorageSettings

Namespace Gravity.API.ModularSupportSystem
''' <summary>
''' The clamp settings of one kind (pipe, duct, formwork...) stored in the document, the clamp
''' types loaded in it (Api_Type "CLAMP"), and the loading of the clamp families. Status tells the
''' commands whether to go on (IsCanceled, SettingsError).
''' </summary>
Public Class CsClampUtils

    Private ReadOnly m_Doc As Document
    Private m_Status As ClampStatus = ClampStatus.NoFound
    Private m_Settings As SettingsClamps
    Private m_Clamps As CsListOfFamilySymbole

    Public Sub New(doc As Document, TypeSettings As BuiltInSettings)
        Me.New(doc, TypeSettings, False, False)
    End Sub

    ''' <summary>
    ''' With LoadFamilies the .rfa files of the clamp folder are loaded first; ReplaceFamilies also
    ''' reloads the families the document already holds.
    ''' </summary>
    Public Sub New(doc As Document, TypeSettings As BuiltInSettings, LoadFamilies As Boolean, ReplaceFamilies As Boolean)
        m_Doc = doc
        If LoadFamilies Then
            m_Status = LoadClampFamilies(ReplaceFamilies)
            If m_Status = ClampStatus.LoadError Then m_Status = ClampStatus.SettingsError : Return
        End If
        ReadSettings(TypeSettings)
    End Sub

    ''' <summary>
    ''' Writes the default settings of the kinds Init names (Alls: pipe, duct and formwork): the
    ''' default clamp of ClampsConstants when the document holds it, no auto diameter.
    ''' </summary>
    Public Sub New(doc As Document, Init As InitType)
        m_Doc = doc
        m_Clamps = New CsListOfFamilySymbole(doc, BuiltInCategory.OST_PipeAccessory, ClampsConstants.CLAMP_DEFAULT_APITYPE_NAME)
        m_Status = ClampStatus.Found
        If (Init = InitType.Alls OrElse Init = InitType.Pipe) AndAlso Not WriteDefault(BuiltInSettings.Pipe) Then m_Status = ClampStatus.SettingsError
        If (Init = InitType.Alls OrElse Init = InitType.Duct) AndAlso Not WriteDefault(BuiltInSettings.Duct) Then m_Status = ClampStatus.SettingsError
        If (Init = InitType.Alls OrElse Init = InitType.FormWork) AndAlso Not WriteDefault(BuiltInSettings.Formwork) Then m_Status = ClampStatus.SettingsError
    End Sub

    Public ReadOnly Property Status As ClampStatus
        Get
            Return m_Status
        End Get
    End Property

    Public ReadOnly Property IsCanceled As Boolean
        Get
            Return m_Status = ClampStatus.Canceled
        End Get
    End Property

    Public ReadOnly Property Settings As SettingsClamps
        Get
            Return m_Settings
        End Get
    End Property

    ''' <summary>The clamp types of the document (the same for every kind).</summary>
    Public ReadOnly Property ClampsCollection As List(Of FamilySymbolItem)
        Get
            Return m_Clamps.CollFamilySymbol
        End Get
    End Property

    ''' <summary>The clamp type to use: the default of the settings.</summary>
    Public ReadOnly Property FilterSymbol As FamilySymbol
        Get
            Return GetDefaultClamp()
        End Get
    End Property

    ''' <summary>No setting holds an angle: the commands turn the clamp toward its anchor (SetAngleClamp).</summary>
    Public ReadOnly Property AngleClamp As Double
        Get
            Return 0.0
        End Get
    End Property

    Public Function GetDefaultClamp() As FamilySymbol
        Return GetSymbol(m_Settings.DefaultFamilySymbolId)
    End Function

    ''' <summary>The clamp for diameters from AutoBigDiameter up.</summary>
    Public Function GetBigClamp() As FamilySymbol
        Return GetSymbol(m_Settings.AutoDiameterUpFamilySymbolId)
    End Function

    ''' <summary>The clamp for diameters under AutoBigDiameter.</summary>
    Public Function GetSmallClamp() As FamilySymbol
        Return GetSymbol(m_Settings.AutoDiameterDwFamilySymbolId)
    End Function

    ''' <summary>
    ''' True when the type's anchoring kinds (the Clamp_Type flags, ClampForTypeInking) hold Support.
    ''' </summary>
    Public Function IsForSupportage(Symbol As FamilySymbol) As Boolean
        If Symbol Is Nothing Then Return False
        Dim p As Parameter = Symbol.LookupParameter("Clamp_Type")
        If p Is Nothing Then Return False
        Return (CType(p.AsInteger, ClampForTypeInking) And ClampForTypeInking.Support) = ClampForTypeInking.Support
    End Function

    Private Function GetSymbol(Id As Integer) As FamilySymbol
        If Id = -1 OrElse Id = 0 Then Return Nothing
        Return TryCast(m_Doc.GetElement(New ElementId(Id)), FamilySymbol)
    End Function

    Private Sub ReadSettings(TypeSettings As BuiltInSettings)
        Try
            m_Settings = New SettingsClamps(m_Doc, TypeSettings)
        Catch ex As Exception
            m_Status = ClampStatus.SettingsError
            Return
        End Try
        m_Clamps = New CsListOfFamilySymbole(m_Doc, BuiltInCategory.OST_PipeAccessory, ClampsConstants.CLAMP_DEFAULT_APITYPE_NAME)
        If m_Status = ClampStatus.NoFound AndAlso m_Clamps.CollFamilySymbol.Count > 0 Then m_Status = ClampStatus.Found
    End Sub

    Private Function WriteDefault(TypeSettings As BuiltInSettings) As Boolean
        Dim FamilyName As String = ClampsConstants.PIPE_DEFAULT_FAMILY_NAME
        Dim SymbolName As String = ClampsConstants.PIPE_DEFAULT_FAMILY_SYMBOL_NAME_1
        If TypeSettings = BuiltInSettings.Duct Then
            FamilyName = ClampsConstants.DUCT_DEFAULT_FAMILY_NAME
            SymbolName = ClampsConstants.DUCT_DEFAULT_FAMILY_SYMBOL_NAME_1
        ElseIf TypeSettings = BuiltInSettings.Formwork Then
            FamilyName = ClampsConstants.FORMWORK_DEFAULT_FAMILY_NAME
            SymbolName = ClampsConstants.FORMWORK_DEFAULT_FAMILY_SYMBOL_NAME_1
        End If
        Try
            Dim Setting As New SettingsClamps(m_Doc, TypeSettings)
            Dim Item As FamilySymbolItem = m_Clamps.FindFamilySymbolItemByName(FamilyName, SymbolName)
            With Setting
                .DefaulFamilyName = String.Empty
                .DefaultFamilySymbolName = String.Empty
                .DefaultFamilyId = -1
                .DefaultFamilySymbolId = -1
                .AutoDiameterOn = False
                .AutoDiameterDwFamilyId = -1
                .AutoDiameterDwFamilySymbolId = -1
                .AutoDiameterUpFamilyId = -1
                .AutoDiameterUpFamilySymbolId = -1
                If Item IsNot Nothing Then
                    .DefaulFamilyName = Item.FamilyName
                    .DefaultFamilySymbolName = Item.FamilySymbolName
                    .DefaultFamilyId = Item.IdFamily.IntegerValue
                    .DefaultFamilySymbolId = Item.IdFamilySymbol.IntegerValue
                End If
            End With
            If m_Settings Is Nothing Then m_Settings = Setting
            Return Setting.WriteSettings()
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Loads the .rfa files of the clamp folder (registry GravityFamilyBasePath, else the add-in
    ''' folder; subfolder CLAMPS or MELRONO). NotLoaded: no folder or no file.
    ''' </summary>
    Private Function LoadClampFamilies(ReplaceFamilies As Boolean) As ClampStatus
        Dim AppVersion As String = m_Doc.Application.VersionNumber
        Dim CurrentFolder As String = System.IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)
        Dim FamiliesPath As String = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, AppVersion, "FAMILIES", "GravityFamilyBasePath", CurrentFolder, False)
        If Not System.IO.Directory.Exists(FamiliesPath) Then FamiliesPath = CurrentFolder
        Dim Folder As String = System.IO.Path.Combine(FamiliesPath, "CLAMPS")
        If Not System.IO.Directory.Exists(Folder) Then Folder = System.IO.Path.Combine(FamiliesPath, "MELRONO")
        If Not System.IO.Directory.Exists(Folder) Then Return ClampStatus.NotLoaded
        Dim Files() As String = System.IO.Directory.GetFiles(Folder, "*.rfa")
        If Files.Length = 0 Then Return ClampStatus.NotLoaded

        Dim Existing As New HashSet(Of String)(New FilteredElementCollector(m_Doc).OfClass(GetType(Family)).Select(Function(e) e.Name), StringComparer.OrdinalIgnoreCase)
        Using t As New Transaction(m_Doc, "Load clamps families")
            Try
                t.Start()
                For Each FileRfa As String In Files
                    Dim Exists As Boolean = Existing.Contains(System.IO.Path.GetFileNameWithoutExtension(FileRfa))
                    If Exists AndAlso Not ReplaceFamilies Then Continue For
                    Dim Loaded As Family = Nothing
                    If Exists Then
                        m_Doc.LoadFamily(FileRfa, New OverwriteFamilyOptions, Loaded)
                    Else
                        m_Doc.LoadFamily(FileRfa)
                    End If
                Next
                t.Commit()
            Catch ex As Exception
                t.RollBack()
                Return ClampStatus.LoadError
            End Try
        End Using
        Return ClampStatus.LoadSuccess
    End Function

    ''' <summary>Reloading replaces the family and its parameter values.</summary>
    Private Class OverwriteFamilyOptions
        Implements IFamilyLoadOptions

        Public Function OnFamilyFound(familyInUse As Boolean, ByRef overwriteParameterValues As Boolean) As Boolean Implements IFamilyLoadOptions.OnFamilyFound
            overwriteParameterValues = True
            Return True
        End Function

        Public Function OnSharedFamilyFound(sharedFamily As Family, familyInUse As Boolean, ByRef source As FamilySource, ByRef overwriteParameterValues As Boolean) As Boolean Implements IFamilyLoadOptions.OnSharedFamilyFound
            source = FamilySource.Family
            overwriteParameterValues = True
            Return True
        End Function
    End Class
End Class
End Namespace
