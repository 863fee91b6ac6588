' Bootstraps the add-in inside Revit. OnStartup reads the Revit version, the UI language and the
' licence, and builds the ribbon. Only with a Sucess or Trial licence does InitApplication
' register the two dockable panes, the document, view, selection and Idling handlers, and the
' clamp, pipe and duct updaters; RefreshLicence can run that same setup later, once a licence is
' entered. Selection changes fill the properties pane from one pipe or family instance, and Idling
' handlers run requests queued by that pane and by the modeless rotation dialog. Document open and
' create events build or migrate extensible-storage schemas, and Option Compare Text makes every
' string = and Select Case here case-insensitive.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class GravityApplication
    Implements Autodesk.Revit.UI.IExternalApplication

#Region "Fields and constants"
    ''' <summary>
    ''' File names that OnStartup joins to the folder of this assembly with the .dll extension; for
    ''' example m_AssemblyName_Gravity becomes &lt;folder&gt;\Gravity.API.dll.
    ''' </summary>
    Private Const m_DllExtension As String = ".dll"
    Private Const m_AssemblyName_Gravity As String = "Gravity.API"
    Private Const m_AssemblyName_Preference As String = "Gravity.API.RoutingPreference.Tools"
    Private Const m_AssemblyName_ParametersTools As String = "Gravity.API.Parameter.Tools"
    Private Const m_AssemblyName_UI_Dockable As String = "Gravity.API.UI.Dockable"

    ''' <summary>
    ''' The modeless rotation dialog opened by ShowRdfDlg; a new one is created only when this is
    ''' Nothing or already closed.
    ''' </summary>
    Private m_RdfDlg As Gravity.API.RotateDynamiclyFittings

    Public Shared m_RotateDynamiclyFitting As Gravity.API.RotateDynamiclyFittings

    ''' <summary>
    ''' Fixed identity of the add-in; AppId wraps it once as a Revit AddInId.
    ''' </summary>
    Private Shared m_AppGuid As New Guid("80e445dc-bcc3-4e7f-9c9c-365b41113edc")
    Private Shared ReadOnly m_AppId As AddInId = New AddInId(m_AppGuid)
    Private Shared ReadOnly m_ExecutingAssemblyPath As String = System.Reflection.Assembly.GetExecutingAssembly().Location


#Region "Dockable PaneProperties"
    ''' <summary>
    ''' Created in InitApplication before its pane is registered. OnSelectionChanged,
    ''' RetrieveParameters and IdlingHandler read it, and IdlingHandler treats Nothing as meaning
    ''' initialisation never happened.
    ''' </summary>
    Private Shared m_DockPage_Properties As Gravity.API.UI.Dockable.DockPageProperties
    Private Shared ReadOnly m_DockablePane_Properties As Autodesk.Revit.UI.DockablePane
#End Region
#Region "Dockable PaneExplorer"
    ''' <summary>
    ''' Built in InitApplication around an ExternalEvent and its handler; OnViewActivated refills
    ''' its family collection when another project document becomes active.
    ''' </summary>
    Private Shared m_DockPage_Explorer As FamilyBrowser.DockPageExplorer
    Private Shared ReadOnly m_DockablePane_Explorer As Autodesk.Revit.UI.DockablePane
#End Region
    Private m_Splash As SplashWindow

    ''' <summary>
    ''' Folder of the executing assembly, set first in OnStartup; the full assembly paths are built
    ''' from it and it is handed to the rotation dialog.
    ''' </summary>
    Public Shared m_DirAssembly As String
    Public Shared m_FullAssemblyName_Gravity As String
    Private m_FullAssemblyName_Preference As String
    Private m_FullAssemblyName_PipeConflicts As String
    Private m_FullAssemblyName_ParametersTools As String
    Private m_FullAssemblyName_UI_Dockable As String

    ''' <summary>
    ''' Created in InitApplication. OnSelectionChanged reads its Selection, and OnShutdown detaches
    ''' from it only when m_ApplicationInitiated is True, because before that it may not exist.
    ''' </summary>
    Private m_SelectionChangedWatcher As SelectionChangedWatcher
    ''' <summary>
    ''' Taken from the UI application at startup; InitApplication attaches the document events to
    ''' it, so OnStartup must set it before any call to InitApplication.
    ''' </summary>
    Public Shared m_CtrlApp As ControlledApplication
    ''' <summary>
    ''' Set to Me in OnStartup so that the Shared RefreshLicence can call the instance method
    ''' InitApplication.
    ''' </summary>
    Friend Shared m_GravityApp As GravityApplication
    ''' <summary>
    ''' Revit's version number string, for example "2024". It is the registry subkey for every
    ''' registry read and write in this class, so settings are kept apart per Revit version.
    ''' </summary>
    Private Shared m_AddinVersion As String
    ''' <summary>
    ''' Licence state shared by OnStartup, AboutGravity and RefreshLicence. m_LicenceOpen is True
    ''' only for the Sucess or Trial status, and it alone decides whether InitApplication runs.
    ''' </summary>
    Private Shared m_ObjLicenceManager As Gravity.WPF.Licence.Manager.CsLicenceManager
    Private Shared m_LicenceStatus As Gravity.WPF.Licence.Manager.LicStatus
    Private Shared m_LicenceOpen As Boolean
    Private Shared m_TypeLicence As Gravity.WIN.Common.Enumeration.TypeLicence

    Private m_UsersAddinsLocation As String


    ''' <summary>
    ''' Read from the registry at startup. When False, selection handling sets PreviewImage to
    ''' Nothing instead of rendering a 200 by 200 type preview.
    ''' </summary>
    Private Shared m_ShowPreviewImage As Boolean
    ''' <summary>
    ''' The three dynamic updaters registered by InitApplication; its catch checks whether each is
    ''' non-Nothing and registered before unregistering it.
    ''' </summary>
    Private Shared m_PipeUpdater As CsPipeUpdater
    Private Shared m_DuctUpdater As CsDuctUpdater
    Private Shared m_ClampUpdater As CsClampUpdater

    Public Shared m_AppFamilyBrowser As FamilyBrowser.Application
    ''' <summary>
    ''' Stored by OnStartup. Shared code uses it for the ribbon, the main-window handle, the
    ''' dockable panes and the active add-in id.
    ''' </summary>
    Friend Shared m_UicApp As UIControlledApplication = Nothing
    ''' <summary>
    ''' Becomes True only after InitApplication completes. OnShutdown and the ribbon refresh read
    ''' it, and RefreshLicence keeps retrying initialisation while it is False.
    ''' </summary>
    Private Shared m_ApplicationInitiated As Boolean
    ''' <summary>
    ''' Culture name read from the registry at startup; an empty value leaves Revit's UI culture as
    ''' it is.
    ''' </summary>
    Public Shared m_Lang As String
#End Region
#Region "Properties"
    Public Shared Property AddinVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal Value As String)
            m_AddinVersion = Value
        End Set
    End Property
    Public Shared ReadOnly Property CtrlApp As ControlledApplication
        Get
            Return m_CtrlApp
        End Get
    End Property
    Public Shared ReadOnly Property AppGuid As Guid
        Get
            Return m_AppGuid
        End Get
    End Property

    Public Shared ReadOnly Property AppId As AddInId
        Get
            Return m_AppId
        End Get
    End Property

    Public Shared ReadOnly Property DockPage_Properties() As Gravity.API.UI.Dockable.DockPageProperties
        Get
            Return m_DockPage_Properties
        End Get
    End Property
    Public Shared ReadOnly Property DockablePane_Properties() As Autodesk.Revit.UI.DockablePane
        Get
            Return m_DockablePane_Properties
        End Get
    End Property
    Public Shared ReadOnly Property DockPage_Explorer() As FamilyBrowser.DockPageExplorer
        Get
            Return m_DockPage_Explorer
        End Get
    End Property
    Public Shared ReadOnly Property DockablePane_Explorer() As Autodesk.Revit.UI.DockablePane
        Get
            Return m_DockablePane_Explorer
        End Get
    End Property
    Friend Shared ReadOnly Property ObjLicenceManager As Gravity.WPF.Licence.Manager.CsLicenceManager
        Get
            Return m_ObjLicenceManager
        End Get
    End Property
    Friend Shared Property LicenceStatus As Gravity.WPF.Licence.Manager.LicStatus
        Get
            Return m_LicenceStatus
        End Get
        Set(value As Gravity.WPF.Licence.Manager.LicStatus)
            m_LicenceStatus = value
        End Set
    End Property
    Public Shared ReadOnly Property LicenceOpen As Boolean
        Get
            Return m_LicenceOpen
        End Get
    End Property

    ''' <summary>
    ''' Converts the embedded resource through WPF's ImageSourceConverter on every read, so each
    ''' call yields a new ImageSource.
    ''' </summary>
    Public ReadOnly Property ImageSourceForImageControl As System.Windows.Media.ImageSource
        Get
            Dim c As New System.Windows.Media.ImageSourceConverter
            Return CType(c.ConvertFrom(My.Resources.Revit_Gravity), System.Windows.Media.ImageSource)
        End Get
    End Property

    Public Shared Property ShowPreviewImage() As Boolean
        Get
            Return m_ShowPreviewImage
        End Get
        Set(ByVal value As Boolean)
            m_ShowPreviewImage = value
        End Set
    End Property
    Public Shared ReadOnly Property PipeUpdater() As CsPipeUpdater
        Get
            Return m_PipeUpdater
        End Get
    End Property
    Public Shared ReadOnly Property DuctUpdater() As CsDuctUpdater
        Get
            Return m_DuctUpdater
        End Get
    End Property
    Public Shared ReadOnly Property ClampUpdater() As CsClampUpdater
        Get
            Return m_ClampUpdater
        End Get
    End Property


    Public Shared ReadOnly Property Lang As String
        Get
            Return m_Lang
        End Get
    End Property

#End Region
    Public Shared Property DragAndDropWPF As FamilyDragAndDropWPF
    Public Shared Property FamilyLoadedCount As Integer

    ''' <summary>
    ''' Runs as Revit loads the add-in, in a fixed order: paths and Shared fields, event hooks,
    ''' language, preview setting and licence, the ribbon, then InitApplication only for an open
    ''' licence. A Failed InitApplication result, or an exception from it, ends startup before
    ''' AboutGravity and LoadAssembly run. With a closed licence startup still returns Succeeded
    ''' with the ribbon in place, and RefreshLicence can finish initialisation later.
    ''' </summary>
    Public Function OnStartup(ByVal UicApp As UIControlledApplication) As Result Implements Autodesk.Revit.UI.IExternalApplication.OnStartup
        ' Every full assembly path below is this folder plus a constant name plus .dll.
        m_DirAssembly = IO.Path.GetDirectoryName(Reflection.Assembly.GetExecutingAssembly().Location)
        m_FullAssemblyName_Gravity = IO.Path.Combine(m_DirAssembly, m_AssemblyName_Gravity + m_DllExtension)
        m_FullAssemblyName_Preference = IO.Path.Combine(m_DirAssembly, m_AssemblyName_Preference + m_DllExtension)
        m_FullAssemblyName_ParametersTools = IO.Path.Combine(m_DirAssembly, m_AssemblyName_ParametersTools + m_DllExtension)
        m_FullAssemblyName_UI_Dockable = IO.Path.Combine(m_DirAssembly, m_AssemblyName_UI_Dockable + m_DllExtension)

        ' Must come before anything that can reach RefreshLicence, which depends on m_GravityApp
        ' and m_UicApp.
        m_GravityApp = Me
        m_UicApp = UicApp
        m_CtrlApp = m_UicApp.ControlledApplication
        m_UsersAddinsLocation = m_CtrlApp.CurrentUserAddinsLocation

        ' Created before the licence check, so the family browser object exists even when
        ' InitApplication is skipped; InitSchemas uses it for explorer data storage.
        m_AppFamilyBrowser = New Gravity.API.FamilyBrowser.Application(UicApp)

        Dim AID As AddInId = m_UicApp.ActiveAddInId
        Dim AddInGuid As Guid = AID.GetGUID()
        Dim AddInName As String = AID.GetAddInName()
        '----------------------------------------------------------------------------------------
        AddHandler UicApp.ControlledApplication.ApplicationInitialized, AddressOf ApplicationInitialized
        ' Attached whatever the licence, like the ApplicationInitialized hook. CheckWarnings
        ' filters connector warnings on every transaction, and AppDialogShowing answers one dialog
        ' automatically.
        AddHandler UicApp.ControlledApplication.FailuresProcessing, AddressOf CheckWarnings
        AddHandler UicApp.DialogBoxShowing, AddressOf AppDialogShowing
        '----------------------------------------------------------------------------------------
        m_AddinVersion = m_UicApp.ControlledApplication.VersionNumber

        Dim Version As String = m_UicApp.ControlledApplication.VersionBuild + vbLf + m_UicApp.ControlledApplication.VersionName + vbLf + m_UicApp.ControlledApplication.VersionNumber

        Dim CultureInfoDefault As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentCulture
        Dim CultureInfoUI As System.Globalization.CultureInfo = System.Threading.Thread.CurrentThread.CurrentUICulture

        ' Reads the Language value from the APPLICATION section under this Revit version in
        ' HKEY_CURRENT_USER, with an empty default.
        m_Lang = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "Language", "", False)

        ' Only the UI culture changes, so resource lookups follow the chosen language while number
        ' formatting keeps the current culture. The value must be a culture name .NET accepts: a
        ' bad one throws here, outside the Try below.
        If Not String.IsNullOrEmpty(m_Lang) Then
            Dim NewCultureInfo As New System.Globalization.CultureInfo(m_Lang)
            System.Threading.Thread.CurrentThread.CurrentUICulture = NewCultureInfo
        End If

        Dim ParameterLookup As New CsParameterLookup(AddinVersion)

        '----------------------------------------------------------------------------------------
        Dim PreviewValue As Boolean = False
        ' Each branch yields True, so the registry fallback is True for any Revit version; a
        ' stored SETTINGS ShowPreviewImage value still overrides it.
        Select Case m_AddinVersion
            Case "2022"
                PreviewValue = True
            Case "2023"
                PreviewValue = True
            Case "2024"
                PreviewValue = True
            Case Else
                PreviewValue = True
        End Select
        ShowPreviewImage = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, AddinVersion, "SETTINGS", "ShowPreviewImage", PreviewValue)
        '---------------------------------------------------------------------------------------
        m_ObjLicenceManager = New Gravity.WPF.Licence.Manager.CsLicenceManager(Gravity.WIN.Common.Enumeration.TypeAddin.GRAVITY, Gravity.WIN.Common.Enumeration.TypeLicence.Undefined, True, False, False)
        ' The status and licence type below are read only after GetValidLicence has run on this
        ' manager.
        m_ObjLicenceManager.GetValidLicence()

        m_LicenceStatus = m_ObjLicenceManager.LicenceStatus
        m_TypeLicence = m_ObjLicenceManager.DataLicence.TypeLicence

        ' Example: a Trial status gives True, while Error_signature_file gives False even though
        ' AboutGravity treats it like Sucess for its reminder.
        m_LicenceOpen = If(m_LicenceStatus = Gravity.WPF.Licence.Manager.LicStatus.Sucess Or m_LicenceStatus = Gravity.WPF.Licence.Manager.LicStatus.Trial, True, False)

        '--------------------------------------------------------------------------------------- 
        UIPanelMenus.AddUIPanels(UicApp, m_AddinVersion, m_TypeLicence)
        '--------------------------------------------------------------------------------------- 
        UIPanelMenus.RefreshUIPanels(UicApp, m_LicenceOpen, m_ApplicationInitiated)
        '--------------------------------------------------------------------------------------- 
        Try
            ' With a closed licence nothing is initialised, yet startup still returns Succeeded,
            ' so the ribbon and the About window stay available. At this point the ribbon has been
            ' refreshed with m_ApplicationInitiated still False.
            If m_LicenceOpen = True Then
                Dim ResultInitApplication As Result = InitApplication(UicApp)
                If ResultInitApplication = Result.Succeeded Then
                    m_ApplicationInitiated = True
                Else
                    ' A Failed result skips AboutGravity and LoadAssembly. InitApplication has
                    ' already shown its own error dialog and undone its handlers and updaters.
                    Return ResultInitApplication
                End If
            End If

        Catch ex As Exception
            ' Reached only if InitApplication throws out of its own catch; the startup message is
            ' shown and the add-in fails to load.
            OnStartupErrorMsg(ex)
            Return Result.Failed
        End Try
        '---------------------------------------------------------------------------------------
        ' Once the ribbon stands, so that a licence entered from the About window refreshes it.
        AboutGravity()

        ' Runs last, after the About window, and loads Gravity.WPF.Shared into the AppDomain if it
        ' is not there yet.
        LoadAssembly()

        Return Result.Succeeded
    End Function
    '-------------------------------------------------------------------------------------------------------------------

    Public Shared Sub LoadAssembly()
        ' Loading by simple name follows the normal .NET probing rules; if the assembly cannot be
        ' found, Assembly.Load throws and nothing here catches it.
        Dim WPFSharedAlreadyLoaded As Boolean = IsAssemblyLoaded("Gravity.WPF.Shared")

        If WPFSharedAlreadyLoaded = False Then
            Dim Asm As System.Reflection.Assembly = System.Reflection.Assembly.Load("Gravity.WPF.Shared")
        End If
    End Sub

    ''' <summary>
    ''' Scans the assemblies already in the current AppDomain, compares simple names and stops at
    ''' the first match. Under Option Compare Text the match ignores case, and an empty domain list
    ''' gives False.
    ''' </summary>
    Public Shared Function IsAssemblyLoaded(AssemblyName As String) As Boolean
        Dim isLoaded As Boolean = False
        ' Get the current appdomain.
        Dim appDomain As AppDomain = AppDomain.CurrentDomain
        ' Get the list of assemblies loaded in the current appdomain.
        Dim assemblies As System.Reflection.Assembly() = appDomain.GetAssemblies()
        Console.WriteLine("List of assemblies loaded in current appdomain:")
        For Each asm As System.Reflection.Assembly In assemblies
            If asm.GetName().Name = AssemblyName Then
                isLoaded = True
                Exit For
            End If
        Next
        Return isLoaded
    End Function

    Public Shared Sub GetAssemblies()
        ' Get the current appdomain.
        Dim appDomain As AppDomain = AppDomain.CurrentDomain
        ' Get the list of assemblies loaded in the current appdomain.
        Dim assemblies As System.Reflection.Assembly() = appDomain.GetAssemblies()
        Console.WriteLine("List of assemblies loaded in current appdomain:")
        For Each asm As System.Reflection.Assembly In assemblies
            Dim asmName As System.Reflection.AssemblyName = asm.GetName()
        Next
    End Sub

    '-------------------------------------------------------------------------------------------------------------------
    Public Function OnShutdown(ByVal UicApp As UIControlledApplication) As Result Implements Autodesk.Revit.UI.IExternalApplication.OnShutdown
        m_Splash = Nothing
        ' Handlers are detached only when InitApplication succeeded, since that is where they were
        ' attached. Each RemoveHandler builds a new delegate for the same method, and VB matches
        ' it against the attached one.
        If m_ApplicationInitiated Then
            RemoveHandler UicApp.ControlledApplication.DocumentChanged, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentChangedEventArgs)(AddressOf CtrlApp_DocumentChanged)
            RemoveHandler UicApp.ControlledApplication.DocumentOpened, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentOpenedEventArgs)(AddressOf CtrlApp_DocumentOpened)
            RemoveHandler UicApp.ControlledApplication.DocumentCreated, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentCreatedEventArgs)(AddressOf CtrlApp_DocumentCreated)
            RemoveHandler m_SelectionChangedWatcher.SelectionChanged, AddressOf OnSelectionChanged
            RemoveHandler UicApp.ViewActivated, New System.EventHandler(Of Autodesk.Revit.UI.Events.ViewActivatedEventArgs)(AddressOf OnViewActivated)
            RemoveHandler UicApp.Idling, AddressOf IdlingHandler
            RemoveHandler UicApp.DialogBoxShowing, AddressOf AppDialogShowing
        End If

        Return Result.Succeeded
    End Function
    '-------------------------------------------------------------------------------------------------------------------
    Private Sub CheckWarnings(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.FailuresProcessingEventArgs)
        ' Runs for every transaction that produces failures. Six connector and system-property
        ' warnings are deleted from the accessor, so Revit never shows them, and any other failure
        ' passes through untouched. Example: a transaction posting DisconnectedElements and one
        ' other warning shows the user only the other warning.
        Dim fa As FailuresAccessor = e.GetFailuresAccessor()
        Dim transactionName As String = fa.GetTransactionName()
        Dim failures As IList(Of FailureMessageAccessor) = New List(Of FailureMessageAccessor)()

        failures = fa.GetFailureMessages()
        ' The six If blocks test different ids, so each failure matches at most one of them and is
        ' deleted at most once.
        For Each failure As FailureMessageAccessor In failures
            Dim description As String = failure.GetDescriptionText()
            Dim failureId As FailureDefinitionId = failure.GetFailureDefinitionId()
            Dim failureDefinitionRegistry As FailureDefinitionRegistry = Autodesk.Revit.ApplicationServices.Application.GetFailureDefinitionRegistry()
            Dim failureDefinitionAccessor As FailureDefinitionAccessor = failureDefinitionRegistry.FindFailureDefinition(failureId)
            Dim listAllFailureDefinitions As IList(Of FailureDefinitionAccessor) = failureDefinitionRegistry.ListAllFailureDefinitions()

            '1)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.SystemsFailures.FamilyDoesntMatchSystemProperties Then
                fa.DeleteWarning(failure)
            End If

            '2)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.SystemsFailures.FamilyDoesntMatchSystemPropertiesWasDisconnected Then
                fa.DeleteWarning(failure)
            End If

            '3)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.ConnectorFailures.DisconnectedElements Then
                fa.DeleteWarning(failure)
            End If

            '4)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.ConnectorFailures.ElementsAreDisconnected Then
                fa.DeleteWarning(failure)
            End If

            '5)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.ConnectorFailures.ElementsNeedToBeDisconnected Then
                fa.DeleteWarning(failure)
            End If

            '6)-------------------------------------------------------------------------------------------
            If failureId = BuiltInFailures.ConnectorFailures.MultipleNetwork Then
                fa.DeleteWarning(failure)
            End If


        Next
    End Sub
    'Return all warnings in Revit in one table
    Public Sub RetrieveAllWarnings()
        ' Collects the description of every failure definition whose severity is Warning into one
        ' text, each entry followed by a blank line, for the desktop file All Warnings.txt.
        Dim sb As New Text.StringBuilder
        Dim mylist As List(Of FailureDefinitionAccessor) = TryCast(Autodesk.Revit.ApplicationServices.Application.GetFailureDefinitionRegistry.ListAllFailureDefinitions, List(Of FailureDefinitionAccessor))
        Dim path As String
        For Each FDefinition As FailureDefinitionAccessor In mylist
            If FDefinition.GetSeverity = FailureSeverity.Warning Then
                sb.AppendLine(FDefinition.GetDescriptionText & vbNewLine)
            End If
        Next
        path = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\" & "All Warnings.txt"
        ' An existing file is never overwritten; in that case only a dialog is shown and nothing
        ' is written.
        If IO.File.Exists(path) = False Then
            Using outfile As New IO.StreamWriter(path)
                outfile.Write(sb.ToString)
            End Using
        Else
            TaskDialog.Show("Error", "File already exist")
        End If


    End Sub

#Region "Form Dockable Panel"


    ''' <summary>
    ''' Sets up everything that needs an open licence: two dockable panes; the document, view,
    ''' selection and Idling handlers; and the clamp, pipe and duct updaters with their triggers.
    ''' Panes are registered only when Revit does not know their id yet. On any exception the catch
    ''' detaches every handler and unregisters any updater that was registered, so a retry from
    ''' RefreshLicence does not meet an already registered updater; it then returns Failed.
    ''' </summary>
    Public Function InitApplication(ByVal UicApp As UIControlledApplication) As Result
        Try

            ''**********************************************************************
            m_DockPage_Properties = New Gravity.API.UI.Dockable.DockPageProperties
            ' The page object is always recreated, but the pane, its element name and its minimum
            ' size are set only when this id is neither existing nor registered.
            Dim dpid As Autodesk.Revit.UI.DockablePaneId = New Autodesk.Revit.UI.DockablePaneId(Gravity.WIN.Common.Constant.DockConstants.IdDpProperties)
            If Not Autodesk.Revit.UI.DockablePane.PaneExists(dpid) AndAlso Not Autodesk.Revit.UI.DockablePane.PaneIsRegistered(dpid) Then
                Dim dps As Autodesk.Revit.UI.DockablePaneState = New Autodesk.Revit.UI.DockablePaneState()
                dps.DockPosition = Autodesk.Revit.UI.DockPosition.Right

                Gravity.API.UI.Common.DockExtensions.RegisterDockablePane(UicApp, dpid, "Gravity Propriétés", DockPage_Properties, dps)

                With m_DockPage_Properties
                    .ElementName = "Gravity élément"
                    .MinHeight = 500
                    .MinWidth = 400
                End With
            End If

            ' The explorer page receives the ExternalEvent and its handler, and the handler is
            ' given the page back, so the two reference each other.
            Dim ExplorerEventHandler = New Gravity.API.FamilyBrowser.ExternalEvent_Explorer
            Dim ExplorerEvent = Autodesk.Revit.UI.ExternalEvent.Create(ExplorerEventHandler)


            m_DockPage_Explorer = New Gravity.API.FamilyBrowser.DockPageExplorer(ExplorerEvent, ExplorerEventHandler)
            ExplorerEventHandler.DockPageExplorer = m_DockPage_Explorer

            ' The same id check as for the properties pane. If the explorer pane is not registered
            ' here, ApplicationInitialized registers it through CmdRegisterFamilyExplorerDockPane.
            dpid = New DockablePaneId(Gravity.WIN.Common.Constant.DockConstants.IdDpExplorer)
            If Not Autodesk.Revit.UI.DockablePane.PaneExists(dpid) AndAlso Not Autodesk.Revit.UI.DockablePane.PaneIsRegistered(dpid) Then
                Dim dps As Autodesk.Revit.UI.DockablePaneState = New Autodesk.Revit.UI.DockablePaneState()
                dps.DockPosition = Autodesk.Revit.UI.DockPosition.Right
                Gravity.API.UI.Common.DockExtensions.RegisterDockablePane(UicApp, dpid, "Explorateur de familles", DockPage_Explorer, dps)
            End If

            ''************************************************************************************************************************************

            AddHandler m_CtrlApp.DocumentChanged, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentChangedEventArgs)(AddressOf CtrlApp_DocumentChanged)

            ' The document events are attached after both pages exist, because DocumentOpened
            ' looks up the properties pane and OnViewActivated fills the explorer page.
            AddHandler m_CtrlApp.DocumentCreated, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentCreatedEventArgs)(AddressOf CtrlApp_DocumentCreated)
            AddHandler m_CtrlApp.DocumentOpened, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentOpenedEventArgs)(AddressOf CtrlApp_DocumentOpened)
            ''************************************************************************************************************************************
            AddHandler m_UicApp.ViewActivated, New System.EventHandler(Of Autodesk.Revit.UI.Events.ViewActivatedEventArgs)(AddressOf OnViewActivated)
            '***************************************************************************************
            m_SelectionChangedWatcher = New SelectionChangedWatcher(UicApp)
            ' OnSelectionChanged uses m_DockPage_Properties without a check. That holds because
            ' the handler is attached only here, after the page has been created.
            AddHandler m_SelectionChangedWatcher.SelectionChanged, AddressOf OnSelectionChanged
            ' IdlingHandler carries out the requests posted by the properties pane.
            AddHandler m_UicApp.Idling, AddressOf IdlingHandler

            '*****************************************************************************************************************
            m_ClampUpdater = New CsClampUpdater(UicApp.ActiveAddInId)
            ' The clamp updater fires on any family instance whose type or family parameter
            ' changes, or whose geometry changes. Each AddTrigger adds one condition, and any one
            ' of them is enough.
            UpdaterRegistry.RegisterUpdater(m_ClampUpdater)
            Dim filter = New ElementClassFilter(GetType(FamilyInstance))

            UpdaterRegistry.AddTrigger(m_ClampUpdater.GetUpdaterId(), filter, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_TYPE_PARAM)))
            UpdaterRegistry.AddTrigger(m_ClampUpdater.GetUpdaterId(), filter, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_FAMILY_PARAM)))
            UpdaterRegistry.AddTrigger(m_ClampUpdater.GetUpdaterId(), filter, Element.GetChangeTypeGeometry())

            '*****************************************************************************************************************
            m_PipeUpdater = New CsPipeUpdater(UicApp.ActiveAddInId)
            ' The pipe triggers cover diameter, family and type, spool adjustment, length, parent
            ' spool and start offset, plus geometry changes and deletion; clamps have no deletion
            ' trigger.
            UpdaterRegistry.RegisterUpdater(m_PipeUpdater)
            Dim filter_pipes = New ElementClassFilter(GetType(Autodesk.Revit.DB.Plumbing.Pipe))

            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_ADJUSTMENTS_FROM_SPOOLS)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.CURVE_ELEM_LENGTH)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_PIPE_PARENT_SPOOL_ID_PARAM)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_START_OFFSET_PARAM)))
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeGeometry())
            UpdaterRegistry.AddTrigger(m_PipeUpdater.GetUpdaterId(), filter_pipes, Element.GetChangeTypeElementDeletion())

            '*****************************************************************************************************************
            m_DuctUpdater = New CsDuctUpdater(UicApp.ActiveAddInId)
            ' The duct triggers match the pipe ones except for the parent-spool parameter, and
            ' they watch RBS_CURVE_DIAMETER_PARAM for size.
            UpdaterRegistry.RegisterUpdater(m_DuctUpdater)
            Dim filter_duct = New ElementClassFilter(GetType(Autodesk.Revit.DB.Mechanical.Duct))

            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_CURVE_DIAMETER_PARAM)))
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.ELEM_FAMILY_AND_TYPE_PARAM)))
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.CURVE_ELEM_LENGTH)))
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_ADJUSTMENTS_FROM_SPOOLS)))
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeParameter(New ElementId(BuiltInParameter.RBS_START_OFFSET_PARAM)))
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeGeometry())
            UpdaterRegistry.AddTrigger(m_DuctUpdater.GetUpdaterId(), filter_duct, Element.GetChangeTypeElementDeletion())

        Catch ex As Exception
            ' Undo partial setup so a later call starts from a clean state.
            RemoveHandler m_CtrlApp.DocumentChanged, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentChangedEventArgs)(AddressOf CtrlApp_DocumentChanged)
            RemoveHandler m_CtrlApp.DocumentCreated, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentCreatedEventArgs)(AddressOf CtrlApp_DocumentCreated)
            RemoveHandler m_CtrlApp.DocumentOpened, New EventHandler(Of Autodesk.Revit.DB.Events.DocumentOpenedEventArgs)(AddressOf CtrlApp_DocumentOpened)
            RemoveHandler m_UicApp.ViewActivated, New System.EventHandler(Of Autodesk.Revit.UI.Events.ViewActivatedEventArgs)(AddressOf OnViewActivated)
            ' The watcher may not exist yet if the failure came before it was created.
            If m_SelectionChangedWatcher IsNot Nothing Then RemoveHandler m_SelectionChangedWatcher.SelectionChanged, AddressOf OnSelectionChanged
            RemoveHandler m_UicApp.Idling, AddressOf IdlingHandler
            ' IsUpdaterRegistered guards each unregister, because a failure can come after an
            ' updater is created but before it is registered.
            If m_ClampUpdater IsNot Nothing AndAlso UpdaterRegistry.IsUpdaterRegistered(m_ClampUpdater.GetUpdaterId()) Then UpdaterRegistry.UnregisterUpdater(m_ClampUpdater.GetUpdaterId())
            If m_PipeUpdater IsNot Nothing AndAlso UpdaterRegistry.IsUpdaterRegistered(m_PipeUpdater.GetUpdaterId()) Then UpdaterRegistry.UnregisterUpdater(m_PipeUpdater.GetUpdaterId())
            If m_DuctUpdater IsNot Nothing AndAlso UpdaterRegistry.IsUpdaterRegistered(m_DuctUpdater.GetUpdaterId()) Then UpdaterRegistry.UnregisterUpdater(m_DuctUpdater.GetUpdaterId())
            InitAppErrorMsg(ex)
            Return Result.Failed
        End Try
        ' Set here as well as by OnStartup, so RefreshLicence, which ignores the result, still
        ' sees success.
        m_ApplicationInitiated = True
        Return Result.Succeeded
    End Function
#End Region

#Region "Refresh Licence And Panel"

    ''' <summary>
    ''' Re-reads the licence data as OnStartup reads them (what the licence window saved) and
    ''' checks them. InitApplication runs here, as in OnStartup, only with an open licence and
    ''' when it has not yet succeeded. Its result is not checked, so a failure leaves
    ''' m_ApplicationInitiated False and the next refresh tries again. Depends on m_GravityApp
    ''' and m_UicApp and on the ribbon, so it must not be called before OnStartup has built it.
    ''' </summary>
    Public Shared Sub RefreshLicence()
        ' A fresh manager replaces the one from startup, so ObjLicenceManager and later checks see
        ' the licence as re-read.
        m_ObjLicenceManager = New Gravity.WPF.Licence.Manager.CsLicenceManager(Gravity.WIN.Common.Enumeration.TypeAddin.GRAVITY, Gravity.WIN.Common.Enumeration.TypeLicence.Undefined, True, False, False)
        m_ObjLicenceManager.GetValidLicence()
        m_LicenceStatus = m_ObjLicenceManager.LicenceStatus
        m_LicenceOpen = If(m_LicenceStatus = Gravity.WPF.Licence.Manager.LicStatus.Sucess Or m_LicenceStatus = Gravity.WPF.Licence.Manager.LicStatus.Trial, True, False)
        ' Example: startup with a closed licence skipped InitApplication; once a valid key is
        ' saved, the Sucess status makes m_LicenceOpen True and initialisation runs now.
        If m_ApplicationInitiated = False And m_LicenceOpen Then
            Dim ResultInitApplication As Result = m_GravityApp.InitApplication(m_UicApp)
        End If
        ' The ribbon is refreshed after any initialisation attempt, so it reflects the new licence
        ' and init state together.
        UIPanelMenus.RefreshUIPanels(m_UicApp, m_LicenceOpen, m_ApplicationInitiated)
    End Sub

    ''' <summary>
    ''' The About window's Licence button: opens 033's licence window over Revit's window and,
    ''' once it is closed, re-reads the licence so that keys entered there take effect at once.
    ''' </summary>
    Friend Shared Sub OpenLicenceManager(OwnerHandle As IntPtr)
        Dim LicenceWindow As New Gravity.WPF.Licence.MainLicence
        ' Setting the owner to Revit's main window keeps the modal licence window above Revit.
        Dim Help As New System.Windows.Interop.WindowInteropHelper(LicenceWindow) With {.Owner = OwnerHandle}
        LicenceWindow.ShowDialog()
        RefreshLicence()
    End Sub

#End Region

    ''' <summary>
    ''' Decides whether the About window opens at startup. Sucess, Error_signature_file and
    ''' Error_wrong_option use GetEndOfEcheanceDays, Trial uses GetEndOfTrialDays, and any other
    ''' status always shows it. Without a ShowMessageEcheance registry value it always shows;
    ''' otherwise it shows within 30 days when that value is True, and within 3 days whatever it
    ''' holds. Example: 20 days left with False shows nothing, 2 days left shows it, and 45 days
    ''' left never does.
    ''' </summary>
    Private Sub AboutGravity()
        Dim KeyExist As Boolean = Gravity.WIN.Common.RegistreUtils.CsRegistre.ExistValue(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "ShowMessageEcheance", False)
        Dim ShowMessageEcheance As Boolean = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "ShowMessageEcheance", True)

        ' Called again although OnStartup already did, so the status tested below is current.
        m_ObjLicenceManager.GetValidLicence()

        Dim ShowAboutGravity As Boolean
        Select Case m_ObjLicenceManager.LicenceStatus
            Case Gravity.WPF.Licence.Manager.LicStatus.Sucess, Gravity.WPF.Licence.Manager.LicStatus.Error_signature_file, Gravity.WPF.Licence.Manager.LicStatus.Error_wrong_option
                If Not KeyExist Then
                    ShowAboutGravity = True
                Else
                    Dim FinEcheance As Integer = m_ObjLicenceManager.GetEndOfEcheanceDays()
                    If (FinEcheance <= 30 And ShowMessageEcheance = True) Then
                        ShowAboutGravity = True
                    ElseIf (FinEcheance <= 3) Then
                        ShowAboutGravity = True
                    End If
                End If
            Case Gravity.WPF.Licence.Manager.LicStatus.Trial
                If Not KeyExist Then
                    ShowAboutGravity = True
                Else
                    Dim FinEcheance As Integer = m_ObjLicenceManager.GetEndOfTrialDays()
                    If (FinEcheance <= 30 And ShowMessageEcheance = True) Then
                        ShowAboutGravity = True
                    ElseIf (FinEcheance <= 3) Then
                        ShowAboutGravity = True
                    End If
                End If
            Case Else
                ShowAboutGravity = True
        End Select

        If ShowAboutGravity = True Then
            OpenAboutGravity(m_ObjLicenceManager)
        End If
    End Sub

    ''' <summary>
    ''' Shows the About window modally over Revit. Accepting it creates ShowMessageEcheance as True
    ''' if it does not exist, which switches AboutGravity from always showing to the days-left rule
    ''' on later starts. If the window asks for the licence manager, that opens next and re-reads
    ''' the licence. Errors are shown in a dialog, never rethrown.
    ''' </summary>
    Private Sub OpenAboutGravity(LicenceManager As Gravity.WPF.Licence.Manager.CsLicenceManager)
        Dim AddinVersion As String = GravityApplication.AddinVersion
        '************************************************************************************************
        Dim AboutGravity = New Gravity.WPF.Licence.AboutGravity(LicenceManager, False, AddinVersion, False)
        Dim Help = New System.Windows.Interop.WindowInteropHelper(AboutGravity)
        Help.Owner = m_UicApp.MainWindowHandle

        Try
            Dim window As System.Windows.Window = CType(AboutGravity, System.Windows.Window)
            window.ShowDialog()

            Dim currentValue As Boolean? = window.DialogResult
            ' A DialogResult of Nothing or False both end up False, so closing without accepting
            ' leaves the registry unchanged.
            Dim result As Boolean = If(currentValue.HasValue, currentValue, New Boolean?()).GetValueOrDefault()
            If result = True Then
                If Not Gravity.WIN.Common.RegistreUtils.CsRegistre.ExistValue(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "ShowMessageEcheance", False) Then
                    Gravity.WIN.Common.RegistreUtils.CsRegistre.SetRegBool(Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "ShowMessageEcheance", True, False)
                End If
            End If
            If AboutGravity.OpenLicenseManager Then OpenLicenceManager(m_UicApp.MainWindowHandle)
        Catch ex As Exception
            ShowErrorDialog("OpenAboutGravity", "Une erreur c'est produite lors de l'ouverture de la boîte de dialogue About !." & vbCrLf & vbCrLf & ex.Message)
        End Try
    End Sub


#Region "Gestion Elementsselect"

    ''' <summary>
    ''' Fills the properties pane from the current selection. Only Pipe and FamilyInstance elements
    ''' count: none shows a no-element status, exactly one fills the pane, and two or more show
    ''' counts. Example: a wall plus one pipe counts as one and fills in the pipe, while two pipes
    ''' and three fittings give a status with 2 Conduite(x) and 3 Elément(s). The pane is reset with
    ''' its events off first, so every path starts from a blank, disabled pane.
    ''' </summary>
    Private Sub OnSelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim ElementParam As Gravity.API.Parameter.Tools.ElementParameters = Nothing
        With m_DockPage_Properties
            .ElementSelected = False
            .SetEnabled(.ElementSelected)
            .Clear()
            .EnabledEvents = False
        End With

        ' A Nothing selection stops here, leaving the pane blank.
        If m_SelectionChangedWatcher.Selection Is Nothing Then
            ShowInfo("Aucune Sélection")
            Exit Sub
        End If

        If m_SelectionChangedWatcher.Selection.Count > 0 Then


            Dim firstElement As Element = m_SelectionChangedWatcher.Selection.Item(0)

            If firstElement.Category IsNot Nothing Then
                Dim cat_id As ElementId = firstElement.Category.[Id]
                Dim cat_idv As Long = cat_id.Value
                Dim cat_name As String = BuiltInCategory.OST_PipeCurves.GetType.Name
            End If

            Dim ListPipes As List(Of Autodesk.Revit.DB.Plumbing.Pipe) = New List(Of Autodesk.Revit.DB.Plumbing.Pipe) _
                (m_SelectionChangedWatcher.Selection.OfType(Of Autodesk.Revit.DB.Plumbing.Pipe)())

            Dim ListFis As List(Of Autodesk.Revit.DB.FamilyInstance) = New List(Of Autodesk.Revit.DB.FamilyInstance) _
                (m_SelectionChangedWatcher.Selection.OfType(Of Autodesk.Revit.DB.FamilyInstance)())

            ' The status texts are set only when the page exists; otherwise control falls through
            ' to the end with the cleared pane.
            If ListPipes.Count + ListFis.Count = 0 Then

                ShowInfo("Aucun élément sélectionné")
                If m_DockPage_Properties IsNot Nothing Then
                    m_DockPage_Properties.ElementName = "Aucun élément sélectionné"
                    m_DockPage_Properties.Status = "Aucun élément sélectionné"
                    Exit Sub
                End If
            ElseIf ListPipes.Count + ListFis.Count = 1 Then

                ' ElementSelected is set before the type branches, and the later SetEnabled calls
                ' read it to enable the pane.
                m_DockPage_Properties.ElementSelected = True
                If ListPipes.Count = 1 Then
                    ShowInfo($"Element <{ListPipes(0).Category.Name}> sélectionné")
                    '8)-------------------------------------------------------------------------------------------
                    If m_DockPage_Properties IsNot Nothing Then

                        ' These values come from the pipe's type, since RetrieveBuiltInParameters
                        ' reads pipe parameters from its ElementType.
                        Dim TypeString As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.ALL_MODEL_TYPE_NAME)
                        Dim modelString As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.ALL_MODEL_MODEL)
                        Dim modelCode As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.ALL_MODEL_INSTANCE_COMMENTS)
                        Dim description As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.ALL_MODEL_DESCRIPTION)
                        Dim markValue As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.ALL_MODEL_MARK)
                        Dim markFunc As String = RetrieveBuiltInParameters(ListPipes(0), BuiltInParameter.FUNCTION_PARAM)

                        ' The label is the category name with underscores turned into spaces,
                        ' followed by the diameter converted from internal units to millimetres.
                        ' Example: a 110 mm pipe in a category named Pipes gives "Pipes 110mm".
                        Dim ElementName As String = ListPipes(0).Category.Name.Replace("_", " ") & " " & Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(CType(ListPipes(0), MEPCurve).Diameter, Common.UnitDisplayType.Millimeter).ToString() & "mm"
                        Dim eType As ElementType = DirectCast(ListPipes(0).Document.GetElement(ListPipes(0).GetTypeId()), ElementType)

                        m_DockPage_Properties.ElementName = ElementName
                        m_DockPage_Properties.ElementType = TypeString
                        ' The article text is chosen by GetPipeNoArticle from the comments
                        ' parameter and the diameter.
                        m_DockPage_Properties.NoArticle = "No Article :  " & GetPipeNoArticle(ListPipes(0), modelCode)

                        If m_ShowPreviewImage Then
                            ' Renders the type's preview at 200 by 200 pixels, only when
                            ' ShowPreviewImage is True.
                            m_DockPage_Properties.PreviewImage = eType.GetPreviewImage(New System.Drawing.Size(200, 200)).ToBitmapImage
                        Else
                            m_DockPage_Properties.PreviewImage = Nothing
                        End If

                        m_DockPage_Properties.SetEnabled(m_DockPage_Properties.ElementSelected)

                    End If
                End If

                ' Because the total is one, exactly one of the two lists holds the element, so
                ' only one of these branches runs.
                If ListFis.Count = 1 Then


                    ' The lookup table and the current diameter are stored before the category
                    ' check, so a non-model family instance still sets them before the handler
                    ' exits.
                    Dim LUT = New Common.CsLookupTableDim(ListFis(0), True)

                    With LUT
                        m_DockPage_Properties.LookupTableDim = LUT
                        m_DockPage_Properties.CurrentDiameter = LUT.CurrentDiameter
                        m_DockPage_Properties.HoldSelectedDiameter = m_DockPage_Properties.Diameters_SelectedIndex
                    End With

                    With ListFis(0).Category
                        ' Non-model categories exit here with the pane still disabled and its
                        ' events off, because SetEnabled is called again only further down.
                        If .CategoryType <> CategoryType.Model Then
                            Exit Sub
                        End If
                    End With

                    Dim FisCategory As Category = ListFis(0).Category
                    ElementParam = RetrieveParameters(m_DockPage_Properties, ListFis(0))
                    m_DockPage_Properties.Category = FisCategory
                    ' The category name is the BuiltInCategory enum name for the category id, for
                    ' example OST_PipeFitting.
                    m_DockPage_Properties.CategoryName = CType(FisCategory.[Id].Value, BuiltInCategory).ToString()

                    Dim Typefiting As PartType = PartType.Undefined
                    Dim mep As Autodesk.Revit.DB.MEPModel = ListFis(0).MEPModel

                    If mep IsNot Nothing Then
                        Dim MEPFit As Autodesk.Revit.DB.Mechanical.MechanicalFitting

                        ' A MechanicalFitting passes on its own PartType. Other MEP models,
                        ' or none, leave Undefined.
                        If TypeOf mep Is Autodesk.Revit.DB.Mechanical.MechanicalFitting Then
                            MEPFit = CType(mep, Autodesk.Revit.DB.Mechanical.MechanicalFitting)
                            Typefiting = MEPFit.PartType
                        End If
                    End If

                    m_DockPage_Properties.Partype = Typefiting
                    m_DockPage_Properties.SetListDiameters()
                    ' The union options come from the parameters collected by RetrieveParameters,
                    ' with TypesUnion.NA as the third argument.
                    m_DockPage_Properties.SetListUnions(ElementParam.AsUnionsMayBe, ElementParam.UnionsMayBe, Gravity.WIN.Common.Enumeration.CsFittingParameterEnum.TypesUnion.NA)

                    Dim lc As ConnectorManager = If(mep IsNot Nothing, mep.ConnectorManager, Nothing)

                    Dim FisConnectors = If(mep IsNot Nothing, Common.CsConnectorUtils.GetFisConnectors(ListFis(0)), Nothing)

                    m_DockPage_Properties.SetEnabled(m_DockPage_Properties.ElementSelected)
                    ' Events are switched back on only at the end of the family instance path; the
                    ' pipe path leaves them off.
                    m_DockPage_Properties.EnabledEvents = True
                End If
            Else

                ShowInfo("Multiples éléments sélectionnés")

                If m_DockPage_Properties IsNot Nothing Then
                    m_DockPage_Properties.ElementName = "Multiples éléments sélectionnés"
                    m_DockPage_Properties.Status = "Multiples éléments sélectionnés : " & vbNewLine & ListPipes.Count.ToString & " Conduite(x)" & vbNewLine & ListFis.Count.ToString & " Elément(s)"
                    Exit Sub
                End If
            End If
        Else
            ShowInfo("Aucune Sélection")
        End If

    End Sub




    ''' <summary>
    ''' Reads the family instance's parameters through ElementParametersUtils and copies them into
    ''' the pane, with the family name, type name, preview and article text. The same
    ''' ElementParameters is returned whether or not copying succeeded: an exception during copying
    ''' is shown in a dialog, and the pane keeps whatever was set before it.
    ''' </summary>
    Private Function RetrieveParameters(dp As Gravity.API.UI.Dockable.DockPageProperties, Fis As FamilyInstance) As Parameter.Tools.ElementParameters
        Dim ElementParametersUtils As New Parameter.Tools.ElementParametersUtils(Fis)
        Dim ElementParam As Parameter.Tools.ElementParameters = ElementParametersUtils.ElementParameters

        Try
            If dp IsNot Nothing Then

                With dp

                    .ElementParameters = ElementParam

                    Dim Name As String = DirectCast(Fis.Symbol, ElementType).FamilyName.Replace("_", " ")
                    .ElementName = Name

                    Dim TypeString As String = RetrieveBuiltInParameters(Fis, BuiltInParameter.ALL_MODEL_TYPE_NAME)
                    .ElementType = TypeString

                    Dim markValue As String = RetrieveBuiltInParameters(Fis, BuiltInParameter.ALL_MODEL_MARK)
                    Dim markFunc As String = RetrieveBuiltInParameters(Fis, BuiltInParameter.FUNCTION_PARAM)

                    If m_ShowPreviewImage Then
                        .PreviewImage = DirectCast(Fis.Symbol, ElementType).GetPreviewImage(New System.Drawing.Size(200, 200)).ToBitmapImage
                    Else
                        .PreviewImage = Nothing
                    End If

                    .NoArticle = "No Article : " & ElementParam.NoArticle_Text

                    .Angle = ElementParam.Angle
                    .AsAngle = ElementParam.AsAngle

                    .AsIdent = ElementParam.AsApiIdent
                    .ApiIdent = ElementParam.ApiIdent

                    .Inverse = ElementParam.Inverse
                    .AsInverse = ElementParam.AsInverse

                    .TypeFitting = ElementParam.TypeFitting
                    .AsTypeFitting = ElementParam.AsTypeFitting
                    ' The label stays empty unless the element has a fitting type.
                    .TypeFittingLabel = IIf(ElementParam.AsTypeFitting = True, ElementParam.TypeFittingLabel, String.Empty).ToString

                    ' Branches count as present exactly when BranchCount is above zero.
                    .AsBranch = ElementParam.BranchCount > 0

                    .BranchCount = ElementParam.BranchCount
                    .BranchColl = ElementParam.BranchColl
                    .AsKValues = GetAsKVAlues(ElementParam.BranchColl)

                    ' ScaleFactor_K is the number of millimetres in one document length unit.
                    ' Example: a project displaying metres gives 1000, feet gives 304.8 and
                    ' millimetres gives 1.
                    Dim unitTypeId As ForgeTypeId = Fis.Document.GetUnits.GetFormatOptions(SpecTypeId.Length).GetUnitTypeId()
                    Dim SymbolString As String = unitTypeId.TypeId
                    .ScaleFactor_K = UnitUtils.Convert(1.0, unitTypeId, Autodesk.Revit.DB.UnitTypeId.Millimeters)

                    .SetBranchXamUserControl()

                End With
            End If
        Catch ex As Exception
            TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
        End Try
        Return ElementParametersUtils.ElementParameters
    End Function

    ''' <summary>
    ''' Returns a type parameter's AsString value: from the symbol for a family instance, and from
    ''' the pipe type for a pipe. Any other element, or a missing parameter, gives an empty string.
    ''' Only AsString is kept, so a numeric parameter does not return its displayed value.
    ''' </summary>
    Private Function RetrieveBuiltInParameters(ByVal e As Element, ByVal Bip As BuiltInParameter) As String
        Dim str As String = String.Empty
        If TypeOf e Is FamilyInstance Then
            Dim fi As FamilyInstance = TryCast(e, FamilyInstance)
            Dim p As Autodesk.Revit.DB.Parameter = fi.Symbol.Parameter(Bip)
            If p IsNot Nothing Then
                Dim s As String = p.AsValueString()
                str = p.AsString()
            End If
            ' The symbol and its family first pass through CsDiverseUtils.ElementDesign, then the
            ' parameter is read again; this second read replaces the first.
            If fi.Symbol IsNot Nothing Then
                CsDiverseUtils.ElementDesign(fi.Symbol, False)
                CsDiverseUtils.ElementDesign(fi.Symbol.Family, False)
                Dim p2 As Autodesk.Revit.DB.Parameter = fi.Symbol.Parameter(Bip)
                ' => it's ok we get the right value
                If p2 IsNot Nothing Then
                    Dim s As String = p2.AsValueString()
                    str = p2.AsString()
                End If

            End If
        End If
        If TypeOf e Is Autodesk.Revit.DB.Plumbing.Pipe Then
            Dim elem As ElementId = e.GetTypeId()
            If elem IsNot Nothing Then
                Dim pipeType As ElementType = TryCast(e.Document.GetElement(elem), ElementType)
                Dim typeparam As Autodesk.Revit.DB.Parameter = pipeType.Parameter(Bip)
                If typeparam IsNot Nothing Then
                    Dim typeParamValue As String = typeparam.AsValueString()
                    str = typeparam.AsString()
                End If
            End If
        End If
        Return str
    End Function


    ''' <summary>
    ''' True when at least one branch has K_Max above zero; an empty collection gives False.
    ''' Example: K_Max values 0, 0 and 1.5 give True.
    ''' </summary>
    Private Function GetAsKVAlues(BranchColl As List(Of Parameter.Tools.ElementBranchItem)) As Boolean
        Dim res As Boolean = False
        If BranchColl.Count > 0 Then
            For Each item As Parameter.Tools.ElementBranchItem In BranchColl
                If item.K_Max > 0 Then
                    res = True
                End If
            Next
        End If
        Return res
    End Function


    Private Sub ShowInfo(ByVal p As String)
    End Sub

    ''' <summary>
    ''' Value is not changed despite ByRef; only the returned copy has underscores replaced by
    ''' spaces.
    ''' </summary>
    Private Function ConvertString(ByRef Value As String) As String
        Return Value.Replace("_", " ")
    End Function

    ''' <summary>
    ''' Maps the pipe model text, in either listed spelling, and the diameter in millimetres to a
    ''' fixed article string. Diameters match exactly as Doubles, so a converted value that is not
    ''' exactly a listed number gives an empty string, as does an unlisted model. Under Option
    ''' Compare Text, "pehd" matches "PEHD". Example: model PE-HD with a 110 mm pipe returns the
    ''' entry listed under 110 in the first table.
    ''' </summary>
    Private Function GetPipeNoArticle(eElement As Autodesk.Revit.DB.Plumbing.Pipe, Model As String) As String
        Dim Res As String = String.Empty
        Dim Diameter As Double = Common.CsConvertUnitUtils.ConvertValueFromInternalUnits(CType(eElement, MEPCurve).Diameter, Common.UnitDisplayType.Millimeter)

        Select Case Model
            Case "PEHD", "PE-HD"
                Select Case Diameter
                    Case 32
                        Res = "379.000.16.0"
                    Case 40
                        Res = "360.000.16.0"
                    Case 48
                        Res = "362.000.16.0"
                    Case 50
                        Res = "361.000.16.0"
                    Case 56
                        Res = "363.000.16.0"
                    Case 63
                        Res = "364.000.16.0"
                    Case 75
                        Res = "365.000.16.0"
                    Case 90
                        Res = "366.000.16.0"
                    Case 110
                        Res = "367.000.16.0"
                    Case 125
                        Res = "368.000.16.0"
                    Case 160
                        Res = "369.000.16.0"
                    Case 200
                        Res = "370.000.16.0"
                    Case 250
                        Res = "371.000.16.0"
                    Case 315
                        Res = "372.000.16.0"
                End Select
            Case "PEDB20", "PE-DB20"
                Select Case Diameter
                    Case 56
                        Res = "305.000.14.1"
                    Case 63
                        Res = "306.000.14.1"
                    Case 75
                        Res = "307.000.14.1"
                    Case 90
                        Res = "308.000.14.1"
                    Case 110
                        Res = "310.000.14.1"
                    Case 135
                        Res = "312.000.14.1"
                    Case 160
                        Res = "315.000.14.1"
                End Select
            Case "FTEC", "FT-EC"
                Select Case Diameter
                    Case 48
                        Res = "156342"
                    Case 58
                        Res = "156361"
                    Case 83
                        Res = "156550"
                    Case 110
                        Res = "156561"
                    Case 135
                        Res = "156734"
                    Case 160
                        Res = "156825"
                    Case 210
                        Res = "156949"
                    Case 274
                        Res = "157048"
                    Case 326
                        Res = "157113"
                End Select
            Case "SANIPEX MT", "SANIPEX MT 4604"
                Select Case Diameter
                    Case 12
                        Res = ""
                    Case 16
                        Res = "4604.016"
                    Case 20
                        Res = "4604.020"
                    Case 26
                        Res = "4604.026"
                    Case 32
                        Res = "4604.032"
                End Select
            Case "MAPRESS INOX 1.4401", "MAPRESS INOX"
                Select Case Diameter
                    Case 15
                    Case 18
                    Case 22
                    Case 28
                    Case 35
                    Case 42
                    Case 54
                    Case 76.1
                    Case 88.9
                    Case 108
                End Select



            Case "MAPRESS INOX 1.4521"
                Select Case Diameter
                    Case 15
                    Case 18
                    Case 22
                    Case 28
                    Case 35
                    Case 42
                End Select

        End Select

        Return Res
    End Function


#End Region

    ''' <summary>
    ''' Answers one Revit task dialog automatically. When the dialog id is
    ''' TaskDialog_Really_Print_Or_Export_Temp_View_Modes, OverrideResult(1002) closes it without
    ''' user input; any other dialog, or a non-task dialog, is left to Revit.
    ''' </summary>
    Private Sub AppDialogShowing(sender As Object, args As Autodesk.Revit.UI.Events.DialogBoxShowingEventArgs)
        Dim TaskDialogEventArgs As Autodesk.Revit.UI.Events.TaskDialogShowingEventArgs = TryCast(args, Autodesk.Revit.UI.Events.TaskDialogShowingEventArgs)
        If TaskDialogEventArgs IsNot Nothing Then
            If TaskDialogEventArgs.DialogId = "TaskDialog_Really_Print_Or_Export_Temp_View_Modes" Then
                args.OverrideResult(1002)
                Return
            End If
        End If
    End Sub
#Region "** Application Events **"
    Private Sub CtrlApp_DocumentChanged(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.DocumentChangedEventArgs)

    End Sub

    ''' <summary>
    ''' After a document with an active view opens successfully, sets the show/hide pane button to
    ''' match the properties pane, refreshes the view and prepares storage. For writable,
    ''' non-workshared documents, old schemas and entities are erased first and their count is
    ''' reported. InitSchemas then runs with Update True, so V1 clamp and pipe data are migrated.
    ''' Exceptions are shown with the startup message instead of reaching Revit's open.
    ''' </summary>
    Public Shared Sub CtrlApp_DocumentOpened(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.DocumentOpenedEventArgs)
        If e.Status = Autodesk.Revit.DB.Events.RevitAPIEventStatus.Succeeded Then
            Dim v As View = e.Document.ActiveView
            If v IsNot Nothing Then
                Dim ui As UIDocument
                Try
                    Dim D As AddInId = m_UicApp.ActiveAddInId
                    'Get ribbon items
                    Dim ri As PushButton = Gravity.API.UI.Common.RibbonExtensions.GetRibbonItem(Of PushButton)(m_UicApp, "Gravity™", "Rbp_ParametersUiDockablePanel", "BtnShowHideDock")
                    Dim dk As DockablePane = m_UicApp.GetDockablePane(New DockablePaneId(Gravity.WIN.Common.Constant.DockConstants.IdDpProperties))
                    ' The button reads Afficher with the show image while the pane is hidden, and
                    ' Caché with the hide image while it is shown.
                    If dk IsNot Nothing And ri IsNot Nothing Then
                        Dim State As Boolean = dk.IsShown()
                        If State = False Then
                            ri.ItemText = "Afficher"
                            ri.LargeImage = My.Resources.ShowPanelProperties.ToBitmapImage
                        Else
                            ri.ItemText = "Caché"
                            ri.LargeImage = My.Resources.HideProperties.ToBitmapImage
                        End If

                    End If
                    '**********************************************************************************************
                    Dim ActiveView As View = e.Document.ActiveView
                    ui = New UIDocument(e.Document)
                    ui.RefreshActiveView()

                    If e.Document.IsReadOnly = False And e.Document.IsWorkshared = False Then
                        Dim EraseHoldSchemaAndAllEntities As Integer = DataExtention.CsSchemaUtils.EraseHoldSchemaAndAllEntities(e.Document, False)
                        If EraseHoldSchemaAndAllEntities > 0 Then
                            TaskDialog.Show(My.Resources.Com_MsgInfoTitle, (EraseHoldSchemaAndAllEntities.ToString() & " anciens schémas et entités supprimés."))
                        End If
                    End If

                    ' Runs for read-only and workshared documents too, so their schemas exist in
                    ' the session; InitSchemas itself skips data storage for them.
                    InitSchemas(e.Document, True)

                Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
                    OnStartupErrorMsg(ex)
                Catch ex As Exception
                    OnStartupErrorMsg(ex)
                End Try
            End If
        End If
    End Sub

    ''' <summary>
    ''' New documents go through InitSchemas with Update False, so no V1 migration is attempted, but
    ''' schemas and data storage are still ensured.
    ''' </summary>
    Private Sub CtrlApp_DocumentCreated(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.DocumentCreatedEventArgs)

        If e.Status = Autodesk.Revit.DB.Events.RevitAPIEventStatus.Succeeded Then
            Try
                InitSchemas(e.Document, False)

            Catch ex As Autodesk.Revit.Exceptions.InvalidOperationException
                OnStartupErrorMsg(ex)
            Catch ex As Exception
                OnStartupErrorMsg(ex)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Keeps the family explorer in step with the active document. With no previous view, as for
    ''' the first view shown, the explorer is filled for this document. Otherwise it is cleared and
    ''' refilled only when the new view belongs to another project document. Example: moving between
    ''' two views of one project, or into a family document, leaves the explorer as it is.
    ''' </summary>
    Private Sub OnViewActivated(ByVal sender As Object, ByVal e As Autodesk.Revit.UI.Events.ViewActivatedEventArgs)

        If e.PreviousActiveView Is Nothing Then 'Document First Init
            FamilyBrowser.ExploreAndSetFamily.ExploreFamily(e.Document, DockPage_Explorer)
            Exit Sub
        End If

        Dim PreviousView As Autodesk.Revit.DB.View = e.PreviousActiveView

        If e.CurrentActiveView.Document.Equals(PreviousView.Document) = False AndAlso e.Document.IsFamilyDocument = False Then
            'Document2 is openned
            DockPage_Explorer.ActiveDocument = e.Document
            DockPage_Explorer.CollectionDataFamily.Clear()
            FamilyBrowser.ExploreAndSetFamily.ExploreFamily(e.Document, DockPage_Explorer)
        End If

    End Sub


    ''' <summary>
    ''' When Revit finishes starting, registers the explorer pane through
    ''' CmdRegisterFamilyExplorerDockPane if InitApplication has not, for example because the
    ''' licence was closed at startup. The sender is cast to the Revit Application to build the
    ''' UIApplication the command needs.
    ''' </summary>
    Private Sub ApplicationInitialized(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.ApplicationInitializedEventArgs)
        Dim dpid As Autodesk.Revit.UI.DockablePaneId = New Autodesk.Revit.UI.DockablePaneId(Gravity.WIN.Common.Constant.DockConstants.IdDpExplorer)
        If Not Autodesk.Revit.UI.DockablePane.PaneExists(dpid) AndAlso Not Autodesk.Revit.UI.DockablePane.PaneIsRegistered(dpid) Then
            Dim obCmd = New CmdRegisterFamilyExplorerDockPane
            Dim uiapp = New UIApplication(TryCast(sender, Autodesk.Revit.ApplicationServices.Application))
            obCmd.Execute(uiapp)
        End If

    End Sub

#End Region

#Region "Static Methods"
    ''' <summary>
    ''' Makes sure the three V2 schemas exist in the session: each is looked up by its GUID and, if
    ''' missing, built by SchemaV2Constructor under the active add-in id, also when the session has
    ''' no schemas at all. With Update True, V1 clamp or pipe data on elements is migrated. The V1
    ''' schema is deleted only when migration reports success with zero errors. Last, writable
    ''' non-workshared project documents get their settings and explorer data storage.
    ''' </summary>
    Private Shared Sub InitSchemas(ByVal Doc As Autodesk.Revit.DB.Document, ByVal Update As Boolean)

        Dim SessionSchemas As IList(Of Autodesk.Revit.DB.ExtensibleStorage.Schema) = Autodesk.Revit.DB.ExtensibleStorage.Schema.ListSchemas
        Dim clampSchema As Autodesk.Revit.DB.ExtensibleStorage.Schema = Nothing
        Dim pipeSchema As Autodesk.Revit.DB.ExtensibleStorage.Schema = Nothing
        Dim BranchByOutletSchema As Autodesk.Revit.DB.ExtensibleStorage.Schema = Nothing
        Dim SchemaUpdater As New DataExtention.SchemaV1Updater(Doc, m_UicApp)

        If SessionSchemas.Count <> 0 Then
            clampSchema = Autodesk.Revit.DB.ExtensibleStorage.Schema.Lookup(New System.Guid(Gravity.API.DataExtention.SchemaGuid.SchemaV2_ClampFull))
            pipeSchema = Autodesk.Revit.DB.ExtensibleStorage.Schema.Lookup(New System.Guid(Gravity.API.DataExtention.SchemaGuid.SchemaV2_PipeFull))
            BranchByOutletSchema = Autodesk.Revit.DB.ExtensibleStorage.Schema.Lookup(New System.Guid(Gravity.API.DataExtention.SchemaGuid.SchemaV2_BranchByOutletFull))
        End If

        If clampSchema Is Nothing Then clampSchema = (New Gravity.API.DataExtention.SchemaV2Constructor(Doc.Application.ActiveAddInId.GetGUID.ToString, Gravity.API.DataExtention.SchemaType.ClampSchema)).Schema
        If pipeSchema Is Nothing Then pipeSchema = (New Gravity.API.DataExtention.SchemaV2Constructor(Doc.Application.ActiveAddInId.GetGUID.ToString, Gravity.API.DataExtention.SchemaType.PipeSchema)).Schema
        If BranchByOutletSchema Is Nothing Then BranchByOutletSchema = (New Gravity.API.DataExtention.SchemaV2Constructor(Doc.Application.ActiveAddInId.GetGUID.ToString, Gravity.API.DataExtention.SchemaType.BranchByOutletSchema)).Schema

        '*****************************************************************************************************************************
        Dim ClampError As Integer
        Dim PipeError As Integer

        Dim Schema_Clamp = SchemaUpdater.ClampSchemaV1
        Dim Schema_Pipe = SchemaUpdater.PipeSchemaV1

        If Update Then

            '**Update Clamps if it's necessary*******************************************************************************************
            If SchemaUpdater.ExistClampSchemaV1 AndAlso SchemaUpdater.ClampWithV1Schema.Count > 0 Then
                'We find Schema_Clamp_V1 then we update to schema v2
                Dim UpdateClampWithoutError As Boolean = SchemaUpdater.UpdateClamps(ClampError)
                ' Example: UpdateClamps returning True with ClampError 2 keeps the V1 schema for a
                ' later open.
                If UpdateClampWithoutError = True AndAlso ClampError = 0 Then
                    'Clean from previous schema v1
                    SchemaUpdater.DeleteSchema(Schema_Clamp)
                End If
            End If
            '*****************************************************************************************************************************
            '**Update Pipes if it's necessary********************************************************************************************
            If SchemaUpdater.ExistPipeSchemaV1 AndAlso SchemaUpdater.PipeWithV1Schema.Count > 0 Then
                'We find Schema_Pipe_V1 then we update to schema v2
                Dim UpdatePipeWithoutError = SchemaUpdater.UpdatePipes(PipeError)
                If UpdatePipeWithoutError = True AndAlso PipeError = 0 Then
                    'Clean from previous schema v1
                    SchemaUpdater.DeleteSchema(Schema_Pipe)
                End If
            End If
            '*****************************************************************************************************************************
        End If

        ' Family, read-only and workshared documents get no settings storage; the explorer storage
        ' below uses the same three conditions.
        If (Not Doc.IsFamilyDocument And Not Doc.IsReadOnly And Not Doc.IsWorkshared) Then
            Gravity.API.DataStorageSettings.SettingsStorage.CreateDataStorageSettingsDocument(Doc)
        End If

        '*****************************************************************************************************************************
        'Creation uniquement pour le model
        If (Not Doc.IsFamilyDocument And Not Doc.IsReadOnly And Not Doc.IsWorkshared) Then
            m_AppFamilyBrowser.CreateDataStorageExplorerDocument(Doc)
        End If
    End Sub

    ''' <summary>
    ''' Shared by startup and the document events. The text is the resource message, then the
    ''' exception message, then its source, one per line.
    ''' </summary>
    Private Shared Sub OnStartupErrorMsg(ByVal ex As Exception)
        ShowErrorDialog((My.Resources.Msg_Error_OnStartup_Title), ((My.Resources.Msg_Error_OnStartup_Message & vbCrLf) _
        + (ex.Message & vbCrLf) _
        + ex.Source))
    End Sub

    Private Shared Sub InitAppErrorMsg(ByVal ex As Exception)
        ShowErrorDialog((My.Resources.Msg_Error_InitApp_Title), ((My.Resources.Msg_Error_InitApp_Message & vbCrLf) _
        + (ex.Message & vbCrLf) _
        + ex.Source))
    End Sub

    ''' <summary>
    ''' Builds an error task dialog whose title is shown as given, because TitleAutoPrefix False
    ''' stops Revit adding the add-in name in front.
    ''' </summary>
    Public Shared Sub ShowErrorDialog(ByVal title As String, ByVal message As String)
        Dim td As TaskDialog = New TaskDialog(title)
        td.MainInstruction = message
        td.TitleAutoPrefix = False
        td.MainIcon = TaskDialogIcon.TaskDialogIconError
        td.Show()
    End Sub

#End Region

    ' dockable panel event handlers
    Public Sub IdlingHandler(ByVal sender As Object, ByVal args As Autodesk.Revit.UI.Events.IdlingEventArgs)

        ' Idling's sender is the UIApplication, and Idling runs where the API may change the
        ' model, so requests posted by the modeless properties pane are carried out here.
        Dim uiapp As UIApplication = DirectCast(sender, UIApplication)

        ' Without a pane there is nothing to serve, so the handler detaches itself for good.
        If DockPage_Properties Is Nothing Then
            RemoveHandler uiapp.Idling, AddressOf IdlingHandler
            Exit Sub
        End If

        Dim rid As Gravity.API.UI.Dockable.RequestId_Properties = m_DockPage_Properties.Request.Take()
        ' Only a request other than None is executed. WakeUp sits in Finally, so it runs even when
        ' the request handler throws.
        If rid <> Gravity.API.UI.Dockable.RequestId_Properties.None Then
            Try
                GravityPropertiesRequesHandler.Execute(uiapp, rid)
            Finally
                m_DockPage_Properties.WakeUp()
            End Try
        End If
    End Sub

    '******************************************************************************************************************
    Public Sub ShowRdfDlg(ByVal uiapp As UIApplication)

        ' Only one rotation dialog exists at a time; while it is open, a second call does nothing.
        If m_RdfDlg Is Nothing OrElse m_RdfDlg.IsClosed Then

            m_RdfDlg = New RotateDynamiclyFittings

            Dim Help = New System.Windows.Interop.WindowInteropHelper(m_RdfDlg)
            Help.Owner = uiapp.MainWindowHandle

            With m_RdfDlg
                .ElementCount = 0
                .ConnectorRot = Nothing
                .ElementsIds = New List(Of ElementId)

                .DirAssembly = m_DirAssembly

                ' The dialog starts with the ids selected in the active document, or with an empty
                ' list and a count of zero when there is no active document.
                If uiapp.ActiveUIDocument IsNot Nothing Then
                    If uiapp.ActiveUIDocument.Selection IsNot Nothing Then

                        .ElementsIds = uiapp.ActiveUIDocument.Selection.GetElementIds.ToList
                        .ElementCount = Me.m_RdfDlg.ElementsIds.Count
                    End If
                End If

                m_RdfDlg.Show()
            End With

            ' Each new dialog gets its own Idling subscription, which IdlingHandlerRdf removes
            ' once that dialog is closed.
            AddHandler uiapp.Idling, AddressOf IdlingHandlerRdf
        End If

    End Sub

    ''' <summary>
    ''' Serves the rotation dialog from Idling. It detaches once the dialog is closed; otherwise it
    ''' passes any pending request to RotateFittingRequestHandler together with the dialog, and
    ''' wakes the dialog in Finally, even after an error.
    ''' </summary>
    Public Sub IdlingHandlerRdf(ByVal sender As Object, ByVal args As Autodesk.Revit.UI.Events.IdlingEventArgs)
        Dim uiapp As UIApplication = TryCast(sender, UIApplication)

        If m_RdfDlg.IsClosed Then
            RemoveHandler uiapp.Idling, AddressOf IdlingHandlerRdf
            Exit Sub
        End If

        Dim rid As RequestId_RotateFittings = m_RdfDlg.Request.Take

        If rid <> RequestId_RotateFittings.None Then
            Try
                RotateFittingRequestHandler.RdfExecute(uiapp, rid, Me.m_RdfDlg)
            Finally
                m_RdfDlg.WakeUp()
            End Try
        End If
    End Sub
    '******************************************************************************************************************

End Class
