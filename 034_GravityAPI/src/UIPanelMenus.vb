Option Compare Text

Imports Gravity.API.UI.Common
Imports Gravity.API.UI.Dockable
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Constant

Imports System.IO
Imports System.Reflection

Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Events

Imports AREL = Autodesk.Revit.ApplicationServices.Language
Imports AWIN = Autodesk.Windows


''' <summary>
''' Builds the add-in's ribbon tab and later switches its items on or off. Everything is Shared, and
''' the only state is the read-only paths computed when the type is first used. The tab name
''' "Gravity™" is written out in every call below and in RefreshUIPanels. All occurrences must stay
''' identical, trademark sign included, or panel creation and lookup fail.
''' </summary>
Public Class UIPanelMenus

    'path for assembly
    Private Shared ReadOnly m_DirAssembly As String = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly.Location)

    'me
    Private Shared ReadOnly m_FullAssemblyName_Gravity As String = Path.Combine(m_DirAssembly, "Gravity.API.dll")
    ''' <summary>
    ''' Each path is passed to PushButtonData together with a full class name, and Revit loads that
    ''' class from exactly this file. Moving a command to another DLL means changing both the path
    ''' field used and the class string. The paths are not checked while the ribbon is built.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_Preference As String = Path.Combine(m_DirAssembly, "Gravity.API.RoutingPreference.Tools.dll")
    ''' <summary>
    ''' Path of the DLL behind the five entries of AddPulldownButtonGroup_FamilyParameter. Each of
    ''' them has a class string under Gravity.API.Parameter.Tools. Like every path here, it is
    ''' computed once from m_DirAssembly when the type is first used. The file must therefore sit in
    ''' the same folder as the executing assembly. A copy anywhere else is never looked at, and
    ''' clicking one of those entries is the first moment a wrong location shows.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_ParametersTools As String = Path.Combine(m_DirAssembly, "Gravity.API.Parameter.Tools.dll")
    Private Shared ReadOnly m_FullAssemblyName_UI_Dockable As String = Path.Combine(m_DirAssembly, "Gravity.API.UI.Dockable.dll")
    ''' <summary>
    ''' Used by a single entry, CmdFileUpgrader in the various-utilities pulldown. That entry's
    ''' class string starts with Gravity.API.FileUpgrader, so here the file name and the namespace
    ''' agree. Compare the FilesUpgrader field below, where they differ. A maintainer adding another
    ''' command from this DLL passes this field as the assembly argument and writes the full class
    ''' name starting with that namespace.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_FileUpgrader As String = Path.Combine(m_DirAssembly, "Gravity.API.FileUpgrader.dll")
    ''' <summary>
    ''' File name and namespace differ here: the class strings used with this path start with
    ''' Gravity.API.FilesUpgrader. Revit looks the class up inside the given file by its full name,
    ''' so only the namespace inside the DLL has to match the string.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_FilesUpgrader As String = Path.Combine(m_DirAssembly, "Gravity.API.ExternalFilesUpgrader.dll")
    ''' <summary>
    ''' The field name is spelled Brower, while the file and the class namespace read
    ''' ExternalFamilyBrowser. Code refers to the field by its name as it stands, so a rename has to
    ''' touch all three uses in AddPulldownButtonGroup_LoadFamilies. The three entries there, the
    ''' external browser and two list commands, are the only ones loaded from this file.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_ExternalFamilyBrower As String = Path.Combine(m_DirAssembly, "Gravity.API.ExternalFamilyBrowser.dll")
    ''' <summary>
    ''' Every clamp command uses this path: the entries inside the clamps dropdown and the small
    ''' stacked buttons beside it. All of their class strings begin with
    ''' Gravity.API.ModularSupportSystem. A missing file would therefore disable the whole clamps
    ''' panel at click time, not while the ribbon is built.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_ModularSupportSystem As String = Path.Combine(m_DirAssembly, "Gravity.API.ModularSupportSystem.dll")
    ''' <summary>
    ''' Only the CmdPurgeSchemas entry of the various-utilities pulldown loads from this file.
    ''' Removing that entry would leave the field without any use in this class.
    ''' </summary>
    Private Shared ReadOnly m_FullAssemblyName_DataExtention As String = Path.Combine(m_DirAssembly, "Gravity.API.DataExtention.dll")

    ''' <summary>
    ''' Despite the field name, this is a folder on disk beside the assembly, not a resource inside
    ''' it. Tooltip videos are looked up here by file name, for example &lt;add-in
    ''' folder&gt;\Videos\CmdInsertPipe-low.mp4. A renamed or missing file goes unnoticed while the
    ''' ribbon is built.
    ''' </summary>
    Private Shared ReadOnly m_PathEmbeddedResource As String = Path.Combine(m_DirAssembly, "Videos")

    ''' <summary>
    ''' Enables or disables every item of the tab, except panels whose internal name is "Rbp_AboutPanel" (About and Language stay usable).
    ''' When ApplicationInitiated is True, it also hides the properties and explorer panes while
    ''' menus are disabled. It never shows them again when menus are re-enabled.
    ''' </summary>
    Public Shared Sub RefreshUIPanels(UicApp As UIControlledApplication, MenuEnabled As Boolean, ApplicationInitiated As Boolean)

        ' GetRibbonPanels throws when no tab with this exact name exists, so this method may only
        ' run after AddUIPanels has created the tab. This call sits outside the Try below, so that
        ' exception reaches the caller instead of the error dialog.
        Dim m_Panels As List(Of RibbonPanel) = UicApp.GetRibbonPanels("Gravity™")

        ' GetRibbonPanels returns only the panels of this one tab, so ribbon items of other tabs
        ' are never touched. AddUIPanels creates thirteen panels. With MenuEnabled False, twelve
        ' of them have their items greyed, and the About panel is skipped by the test below. The
        ' loop assigns Enabled from MenuEnabled rather than toggling it. Calling RefreshUIPanels
        ' twice with the same value therefore leaves the ribbon exactly as after the first call.
        For Each oPanel As RibbonPanel In m_Panels
            ' Compares against the internal panel name passed to CreateRibbonPanel, not the
            ' displayed Title. Option Compare Text makes this test ignore case.
            If (oPanel.Name = "Rbp_AboutPanel") Then Continue For
            ' GetItems is read fresh on each call, not cached. An item added to one of these
            ' panels after AddUIPanels would also be switched here. Each visited item receives the
            ' same Boolean whatever its kind: push button, pulldown or stacked button.
            For Each RbnItem As RibbonItem In oPanel.GetItems
                ' An item with Enabled False stays grey whatever its availability class says. Only
                ' top-level items are visited here, and a disabled pulldown blocks its whole menu.
                RbnItem.Enabled = MenuEnabled
            Next
        Next

        ' Ribbon items are switched on every call, but the panes are only touched when the caller
        ' passes ApplicationInitiated True.
        If (ApplicationInitiated) Then
            ' One Try covers both panes. If the properties part throws, the dialog is shown and
            ' the explorer pane is not hidden on that call.
            Try

                'properties
                Dim DckPageProperties As DockPageProperties = GravityApplication.DockPage_Properties
                ' Starts from the handle cached in GravityApplication. It is replaced below by a
                ' fresh lookup when the pane exists.
                Dim DckblePaneProperties As DockablePane = GravityApplication.DockablePane_Properties

                '----------------------------------------------------------
                'dock properties
                '----------------------------------------------------------------
                Dim dpIdProperties As DockablePaneId = New DockablePaneId(DockConstants.IdDpProperties)

                Call DockablePane.PaneExists(dpIdProperties)

                ' The two checks give three cases. First, the pane is absent and not registered:
                ' it gets registered, and the cached handle is kept. Second, the pane is absent
                ' but already registered: nothing happens here, and the cached handle is kept too.
                ' Third, the pane exists: the handle is refetched. In the first two cases the Hide
                ' further down acts on whatever GravityApplication.DockablePane_Properties held,
                ' and it is skipped when that is Nothing.
                If (DockablePane.PaneExists(dpIdProperties) = False) Then
                    ' This guard keeps this path from registering the same DockablePaneId a second
                    ' time. When the pane is registered but does not exist yet, the method neither
                    ' registers nor refetches. It only goes on to the visibility check with the
                    ' cached handle.
                    If Not DockablePane.PaneIsRegistered(dpIdProperties) Then
                        ' The state object carries only the starting dock side. It is passed to
                        ' the registration call together with DckPageProperties, the page taken
                        ' from GravityApplication at the top of this Try. Nothing else in this
                        ' method reads the state object afterwards.
                        Dim dockState As New DockablePaneState

                        ' Provide the initial position for this Dockable Pane.
                        dockState.DockPosition = DockPosition.Right

                        ' The pane title is a fixed French string, so it does not follow the
                        ' resource language the way the ribbon captions do. The registration call
                        ' returns nothing that is kept, so DckblePaneProperties is not updated by
                        ' it. The visibility check below still works on the cached handle for a
                        ' pane registered on this call.
                        Call UicApp.RegisterDockablePane(dpIdProperties, "Gravity Propriétés", DckPageProperties, dockState)
                    End If
                Else
                    ' When the pane exists, the handle comes from UicApp rather than the cache, so
                    ' the Hide below acts on the pane Revit currently holds.
                    DckblePaneProperties = UicApp.GetDockablePane(dpIdProperties)
                End If

                ' At this point the handle is either the cached one, in the two cases where the
                ' pane was absent, or the one just fetched from UicApp. The Nothing test covers a
                ' cache that was never filled. Without it, a pane registered on this very call
                ' would lead to a NullReferenceException, and the Catch would report that instead
                ' of carrying on to the explorer pane.
                If (DckblePaneProperties IsNot Nothing) Then
                    ' Panes are only ever hidden here. Re-enabling the menus leaves a hidden pane
                    ' hidden until something else shows it.
                    If (DckblePaneProperties.IsShown() = True) And (MenuEnabled = False) Then
                        ' Reached only when the pane is shown and menus are being disabled.
                        ' Example: MenuEnabled False with the pane visible hides it. MenuEnabled
                        ' False with the pane already hidden skips the call. MenuEnabled True
                        ' never reaches it, whatever the pane state. Because And, unlike AndAlso,
                        ' evaluates both operands, IsShown is queried even in that last case.
                        DckblePaneProperties.Hide()
                    End If
                End If

                '----------------------------------------------------------
                'dock explorer
                '----------------------------------------------------------------
                Dim dpExplorer As DockablePane = UicApp.GetDockablePane(New DockablePaneId(DockConstants.IdDpExplorer))
                ' GetDockablePane is called here without a PaneExists check. Anything it throws
                ' ends in the Catch below.
                If (dpExplorer IsNot Nothing) Then
                    ' Same rule as for the properties pane, with And evaluating IsShown even when
                    ' MenuEnabled is True. Example: explorer visible and MenuEnabled False gives
                    ' True And True, and the pane is hidden. Explorer visible and MenuEnabled True
                    ' gives True And False, and nothing happens.
                    If (dpExplorer.IsShown() = True) And (MenuEnabled = False) Then
                        ' Unlike the properties pane, the explorer pane is never registered in
                        ' this method. Only its visibility is changed, and only towards hidden.
                        ' Showing it again is left to other code, such as the explorer command
                        ' placed in AddPulldownButtonGroup_FamilyExplorer.
                        dpExplorer.Hide()
                    End If
                End If

            Catch ex As Exception
                ' The exception is not rethrown, so the dialog is the only trace of a failure. The
                ' ribbon state set above stays as it is.
                GravityApplication.ShowErrorDialog("RefreshUIPanels", "Une erreur c'est produite lors de de la mise à jour des menus" + vbCrLf + vbCrLf + ex.Message)
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Builds the whole tab. Panels appear left to right in the order they are created below, and
    ''' items appear in the order they are added, so reordering these calls reorders the ribbon.
    ''' AddinVersion selects the per-user registry key read for the language button and decides
    ''' whether the OPTI import entry is visible.
    ''' </summary>
    Public Shared Sub AddUIPanels(UicApp As UIControlledApplication, AddinVersion As String, eTypeLicence As Enumeration.TypeLicence)

        ' Revit refuses a second tab with the same name, so this method can run only once per
        ' session. A repeated call throws here, before any panel is created.
        UicApp.CreateRibbonTab("Gravity™")

        '-----------------------------------------
        'About
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_AboutPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_AboutPanel")
        ' The Title is the visible caption and follows the resource language. The internal name
        ' "Rbp_AboutPanel" stays fixed and is what RibbonPanel.Name returns in RefreshUIPanels.
        rbp_AboutPanel.Title = My.Resources.Resources.Rbp_InfosLanguages

        '-----------------------------------------
        'Réglages Dockable
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_ParametersUiDockablePanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_ParametersUiDockablePanel")
        rbp_ParametersUiDockablePanel.Title = My.Resources.Resources.Rbp_ParametersUiDockablePanel & vbCrLf & "NewLine"

        '-----------------------------------------
        'Gestion neutre des familles 
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_FamilyParameterPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_FamilyParameterPanel")
        ' Third panel from the left. Its resource key matches its internal name,
        ' Rbp_FamilyParameterPanel. AddPulldownButtonGroup_FamilyParameter fills it later with a
        ' single pulldown. Creation order here, not fill order, decides where it sits on the tab.
        rbp_FamilyParameterPanel.Title = My.Resources.Resources.Rbp_FamilyParameterPanel

        '-----------------------------------------
        'Divers 
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_UtilsDiversPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_UtilsDiversPanel")
        ' Fourth panel. It later receives only the various-utilities pulldown, so disabling it in
        ' RefreshUIPanels greys that one pulldown and with it every entry in its dropdown.
        rbp_UtilsDiversPanel.Title = My.Resources.Resources.Rbp_UtilsDiversPanel

        '-----------------------------------------------
        'dimensions tableaux
        '-----------------------------------------------
        Dim rbp_DimTable As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_DimTable")
        ' This caption is a fixed string, so unlike the other panel titles it does not change with
        ' the resource language.
        rbp_DimTable.Title = "Dimensions"

        '-----------------------------------------
        'Mise en service systéme
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_UtilsFittingPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_UtilsFittingPanel")
        ' Sixth panel. Its resource key is Rbp_UtilsSytemPanel while the internal name is
        ' Rbp_UtilsFittingPanel. Only the internal name matters to RefreshUIPanels, and the key
        ' only to the resource file. This panel receives the most items of the tab: four push
        ' buttons and six pulldowns, ten top-level items in all.
        rbp_UtilsFittingPanel.Title = My.Resources.Resources.Rbp_UtilsSytemPanel

        '-----------------------------------------------
        'importation des réglages systèmes
        '-----------------------------------------------
        Dim rbp_ImportSystemPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_ImportSystemPanel")
        ' Seventh panel. Three pulldowns are added to it later, in this order from left to right:
        ' system imports, import utilities, then family loading. Each of the three calls receives
        ' AddinVersion.
        rbp_ImportSystemPanel.Title = My.Resources.Resources.Rbp_ImportSystemPanel

        '-----------------------------------------
        'Connecteurs de systèmes 
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_ConnectorsPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_ConnectorsPanel")
        ' Eighth panel, holding only the connectors pulldown. All of its entries run classes from
        ' m_FullAssemblyName_Gravity.
        rbp_ConnectorsPanel.Title = My.Resources.Resources.Rbp_ConnectorsPanel

        '-----------------------------------------
        'Outils de degauchissement DN>150 
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_RollingPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_RollingPanel")
        ' Ninth panel, filled by AddPulldownButtonGroup_Rolling with one pulldown of four commands
        ' split by separators.
        rbp_RollingPanel.Title = My.Resources.Resources.Rbp_RollingPanel

        '-----------------------------------------
        'Outils de nappe
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_NappeToolsPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_NappeToolsPanel")
        ' Tenth panel, holding the offset pulldown built by AddPulldownButtonGroup_Nappe.
        rbp_NappeToolsPanel.Title = My.Resources.Resources.Rbp_NappeToolsPanel

        '-----------------------------------------
        'colliers
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_ClampsToolsPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_ClampsToolsPanel")
        ' Eleventh panel. Besides its pulldown it receives panel-level separators and a stack of
        ' small buttons. It is the only panel of this tab where AddStackedItems is used.
        rbp_ClampsToolsPanel.Title = My.Resources.Resources.Rbp_ClampsToolsPanel

        '-----------------------------------------
        'Outils d'import famille et explorateur
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_ExplorersPanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_ExplorersPanel")
        ' Twelfth panel, with three pulldowns from left to right: the family explorer, the
        ' drag-and-drop explorer, then the folders.
        rbp_ExplorersPanel.Title = My.Resources.Resources.Rbp_ExplorersPanel

        '-----------------------------------------
        'Réglages Logiciel
        '-----------------------------------------
        '-----------------------------------------
        Dim rbp_SettingsUiDockablePanel As RibbonPanel = UicApp.CreateRibbonPanel("Gravity™", "Rbp_SettingsUiDockablePanel")
        ' Thirteenth and rightmost panel. It holds only the settings button added at the very end
        ' of this method, after every pulldown group has been built.
        rbp_SettingsUiDockablePanel.Title = My.Resources.Resources.Rbp_SettingsUiDockablePanel

        '-----------------------------------------
        'About
        '-----------------------------------------
        Dim cmdAboutItem As PushButtonData = New PushButtonData("BtnAboutGravity", My.Resources.Resources.Rb_CmdAboutGravity_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAboutGravity")
        ' AddItem returns a RibbonItem, and this assignment to PushButton relies on an implicit
        ' narrowing conversion. It succeeds because a PushButtonData always yields a PushButton.
        Dim cmdAboutButton As PushButton = rbp_AboutPanel.AddItem(cmdAboutItem)
        ' LargeImage is what a button placed directly on a panel shows at full size. No small
        ' Image is set for these buttons.
        cmdAboutButton.LargeImage = My.Resources.Resources.Gravity.ToBitmapImage
        ' A plain string tooltip, enough for buttons that need no title, expanded text or video.
        cmdAboutButton.ToolTip = My.Resources.Resources.Rb_CmdAboutGravity_ToolTip
        ' Enabled True is only the start state. RefreshUIPanels later overwrites it on every panel
        ' it visits, and the availability class still decides per context.
        cmdAboutButton.Enabled = True
        ' Revit instantiates this type from the same assembly as the command to decide
        ' availability. The class named here is the command class itself, so that class has to
        ' implement IExternalCommandAvailability as well. The same holds for every
        ' AvailabilityClassName in this file.
        cmdAboutButton.AvailabilityClassName = "Gravity.API.CmdAboutGravity"

        ' Second button of the About panel, placed to the right of the About button because it is
        ' added after it. It runs CmdLanguage from m_FullAssemblyName_Gravity, the same file as
        ' the About command.
        Dim cmdLanguageItem As PushButtonData = New PushButtonData("BtnLanguage", My.Resources.Resources.Rb_CmdLanguage_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdLanguage")
        ' The button is created and placed before its Visible flag is set below. A hidden button
        ' still exists on the panel and keeps its position; it simply is not drawn.
        Dim cmdLanguageButton As PushButton = rbp_AboutPanel.AddItem(cmdLanguageItem)
        ' Large image only, like the About button. These two buttons are always drawn at full size
        ' on their panel.
        cmdLanguageButton.LargeImage = My.Resources.Resources.Languages.ToBitmapImage
        cmdLanguageButton.ToolTip = My.Resources.Resources.Rb_CmdLanguage_ToolTip
        cmdLanguageButton.Enabled = True
        ' Visible only when GetRegBool reads ShowLanguage as True under HKEY_CURRENT_USER for this
        ' AddinVersion. The value is read only here, while the ribbon is built.
        cmdLanguageButton.Visible = RegistreUtils.CsRegistre.GetRegBool(RegistreUtils.RegRootKey.HKEY_CURRENT_USER, AddinVersion, "APPLICATION", "ShowLanguage", False)
        ' RefreshUIPanels skips the About panel. After startup, this availability class alone
        ' decides whether the language button can be clicked in a given context.
        cmdLanguageButton.AvailabilityClassName = "Gravity.API.CmdLanguage"

        '-----------------------------------------
        'Réglages Dockable
        '-----------------------------------------
        Dim cmdShowHideDockItem As PushButtonData = New PushButtonData("BtnShowHideDock", My.Resources.Resources.Rb_CmdShowHideDock_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdShowHideDock")
        ' No AvailabilityClassName is set, so Revit applies its default rule and keeps this button
        ' disabled while no document is open.
        Dim cmdShowHideDockButton As PushButton = rbp_ParametersUiDockablePanel.AddItem(cmdShowHideDockItem)
        ' This button is the only item on the second panel. Its image, ShowPanelProperties,
        ' matches the properties pane that RefreshUIPanels may hide.
        cmdShowHideDockButton.LargeImage = My.Resources.Resources.ShowPanelProperties.ToBitmapImage
        cmdShowHideDockButton.ToolTip = My.Resources.Resources.Rb_CmdShowHideDock_ToolTip
        ' Unlike the About buttons, this one is switched by RefreshUIPanels, since its panel's
        ' internal name is not Rbp_AboutPanel. The True here only lasts until the first refresh.
        cmdShowHideDockButton.Enabled = True

        '-----------------------------------------
        'préférences de routage
        '-----------------------------------------
        Dim cmdChangePreferenceItem As PushButtonData = New PushButtonData("BtnChangePreference", My.Resources.Resources.Rb_CmdChangePreference_Btn & vbCrLf & My.Resources.Resources.Rb_CmdChangePreference_Btn_1, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdChangePreferenceElbow")
        ' Added first to rbp_UtilsFittingPanel, so it is the leftmost item of that panel.
        Dim cmdChangePreferenceButton As PushButton = rbp_UtilsFittingPanel.AddItem(cmdChangePreferenceItem)
        ' The caption passed to PushButtonData above is two resources joined by vbCrLf. It is
        ' split over two lines under the large image, a pattern repeated for most multi-word
        ' captions in this class.
        cmdChangePreferenceButton.LargeImage = My.Resources.Resources.RoutingPreference.ToBitmapImage
        cmdChangePreferenceButton.ToolTip = My.Resources.Resources.Rb_CmdChangePreference_ToolTip
        ' Enabled True is the start state. As a top-level item of the sixth panel, this button is
        ' later switched by RefreshUIPanels along with the rest of the panel.
        cmdChangePreferenceButton.Enabled = True
        ' The class lives in the RoutingPreference.Tools DLL, so both the assembly path and this
        ' string point there.
        cmdChangePreferenceButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdChangePreferenceElbow"

        '-----------------------------------------
        'alignement des raccords
        '-----------------------------------------
        Dim cmdAlignInstancesItem As PushButtonData = New PushButtonData("BtnAlignInstances", My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignTwoPipeFitting")
        ' Kept as a RibbonItem because SetRibbonItemToolTip takes that type. The PushButton below
        ' is the same object, used for the image and availability settings.
        Dim cmdAlignInstancesRibbonItem As RibbonItem = rbp_UtilsFittingPanel.AddItem(cmdAlignInstancesItem)
        ' Implicit narrowing from RibbonItem to PushButton. It holds because AddItem with a
        ' PushButtonData returns a PushButton.
        Dim cmdAlignInstancesButton As PushButton = cmdAlignInstancesRibbonItem
        ' The image and availability settings go through the PushButton view of the item, and the
        ' tooltip through the RibbonItem view. Both variables refer to the one button on the
        ' panel.
        cmdAlignInstancesButton.LargeImage = My.Resources.Resources.AlignRaccords.ToBitmapImage
        cmdAlignInstancesButton.Enabled = True
        ' The class named here is the one the same button runs. The availability check therefore
        ' depends on the same DLL being found at m_FullAssemblyName_Gravity.
        cmdAlignInstancesButton.AvailabilityClassName = "Gravity.API.CmdAlignTwoPipeFitting"
        ' The Revit API only offers string tooltips. This Autodesk.Windows tooltip carries the
        ' title, expanded text and video, and it is attached after the item exists.
        Dim toolTip As AWIN.RibbonToolTip = New AWIN.RibbonToolTip
        ' The title spans two lines from two resources. Content is the short text; ExpandedContent
        ' is the longer text shown when the tooltip stays open, also built from two lines.
        toolTip.Title = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Title_1
        toolTip.Content = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Content
        toolTip.ExpandedContent = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ExpandedContent & vbCrLf & My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ExpandedContent_1
        ' Path.Combine on the absolute folder gives an absolute path, which New Uri turns into a
        ' file URI; a relative path would make the constructor throw. The same video is used by
        ' the AlignTwoPipeFitting entry in the alignment pulldown.
        toolTip.ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignTwoPipeFitting-low.mp4"))
        ' This is the only call to SetRibbonItemToolTip; every other rich tooltip goes through
        ' SetRibbonButtonToolTip.
        SetRibbonItemToolTip(cmdAlignInstancesRibbonItem, toolTip)

        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''
        '                                                                Ajout des Groupes d'items
        ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

        '-----------------------------
        'dimensions tableaux
        '-----------------------------
        AddPulldownButtonGroup_DimTable(rbp_DimTable)

        '-----------------------------
        'mise en service système
        '-----------------------------
        AddPulldownButtonGroup_PlaceFittings(rbp_UtilsFittingPanel)
        ' These pulldowns share rbp_UtilsFittingPanel with the two buttons added above and the two
        ' added after them. They appear in exactly this call order.
        AddPulldownButtonGroup_PlaceDucts(rbp_UtilsFittingPanel)
        ' Third pulldown on this panel, to the right of the place-fittings and place-ducts groups.
        ' Moving this call changes its position among the six pulldowns.
        AddPulldownButtonGroup_PipeUtils(rbp_UtilsFittingPanel)
        ' Fourth pulldown, the duct counterpart of the pipe tools added just before it.
        AddPulldownButtonGroup_DuctUtils(rbp_UtilsFittingPanel)
        ' Fifth pulldown, with the fitting tools.
        AddPulldownButtonGroup_FittingsUtils(rbp_UtilsFittingPanel)
        ' Sixth and last pulldown. The two rotate buttons added next follow it on the panel.
        AddPulldownButtonGroup_AlignementUtils(rbp_UtilsFittingPanel)

        '-----------------------------
        'rotation dynamique des raccords
        '-----------------------------
        Dim cmdRotateDynamiclyFittingsItem As PushButtonData = New PushButtonData("BtnRotateDynamiclyFittings", My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdRotateDynamiclyFittings")
        ' Added after the six pulldowns, so this button sits to their right in the panel.
        Dim cmdRotateDynamiclyFittingsButton As PushButton = rbp_UtilsFittingPanel.AddItem(cmdRotateDynamiclyFittingsItem)
        ' No plain ToolTip string is set for this button. The rich tooltip attached below is its
        ' only tooltip.
        cmdRotateDynamiclyFittingsButton.LargeImage = My.Resources.Resources.RotateFitting.ToBitmapImage
        cmdRotateDynamiclyFittingsButton.Enabled = True
        ' The availability class names the same command class given to PushButtonData above.
        cmdRotateDynamiclyFittingsButton.AvailabilityClassName = "Gravity.API.CmdRotateDynamiclyFittings"
        ' Each button gets a new RibbonToolTip; reusing the previous instance would attach the
        ' same object to both buttons.
        toolTip = New AWIN.RibbonToolTip
        ' The title here comes from a single resource, whereas the align button above builds its
        ' title from two lines.
        toolTip.Title = My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_Title
        toolTip.Content = My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_Content
        ' ExpandedContent joins four resources with vbCrLf, giving four lines of expanded text.
        toolTip.ExpandedContent = My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_2 & vbCrLf & My.Resources.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_3
        ' No ExpandedVideo here, unlike the pipe and duct tools; only the title and texts are
        ' shown.
        SetRibbonButtonToolTip(cmdRotateDynamiclyFittingsButton, toolTip)

        '-----------------------------
        'rotation d'un élément
        '-----------------------------
        Dim cmdRotateElementItem As PushButtonData = New PushButtonData("BtnRotateElement", My.Resources.Resources.Rb_CmdRotateElement_Btn & vbCrLf & My.Resources.Resources.Rb_CmdRotateElement_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdRotateElement")
        ' Last item added to the fittings panel, so it is the rightmost one. It comes after the
        ' dynamic-rotation button.
        Dim cmdRotateElementButton As PushButton = rbp_UtilsFittingPanel.AddItem(cmdRotateElementItem)
        cmdRotateElementButton.LargeImage = My.Resources.Resources.RotateXYZ.ToBitmapImage
        ' A plain string tooltip is enough here: no title, expanded text or video is attached to
        ' this button.
        cmdRotateElementButton.ToolTip = My.Resources.Resources.Rb_CmdRotateElement_ToolTip
        cmdRotateElementButton.Enabled = True
        cmdRotateElementButton.AvailabilityClassName = "Gravity.API.CmdRotateElement"

        '----------------------------------------------
        'gestion neutre des familles (Parameter Tools)
        '----------------------------------------------
        AddPulldownButtonGroup_FamilyParameter(rbp_FamilyParameterPanel, eTypeLicence)

        '-----------------------------
        'Imports 
        '-----------------------------
        AddPulldownButtonGroup_ImportSystem(rbp_ImportSystemPanel, AddinVersion)

        '-----------------------------
        'Imports utils
        '-----------------------------
        AddPulldownButtonGroup_ImportSystemUtils(rbp_ImportSystemPanel, AddinVersion)

        '---------------------------
        'Import Families Manager
        '--------------------------
        AddPulldownButtonGroup_LoadFamilies(rbp_ImportSystemPanel, AddinVersion)

        '-----------------------------
        ' Utils divers
        '-----------------------------
        AddPulldownButtonGroup_VariousUtility(rbp_UtilsDiversPanel)


        '-----------------------------
        ' Utils explorateur de famille
        '-----------------------------
        AddPulldownButtonGroup_FamilyExplorer(rbp_ExplorersPanel)

        '-----------------------------
        ' Utils explorateur de famille W.P.F
        '-----------------------------
        AddPulldownButtonGroup_DragAndDropExplorer(rbp_ExplorersPanel)

        '-----------------------------
        ' Utils dossiers
        '-----------------------------
        AddPulldownButtonGroup_FoldersExplorer(rbp_ExplorersPanel)

        '-----------------------------
        ' Connecteurs 
        '-----------------------------
        AddPulldownButtonGroup_Connectors(rbp_ConnectorsPanel)

        '-----------------------------------------
        'degauchir
        '-----------------------------------------
        AddPulldownButtonGroup_Rolling(rbp_RollingPanel)

        '-----------------------------------------
        'offset nappes
        '-----------------------------------------
        AddPulldownButtonGroup_Nappe(rbp_NappeToolsPanel)

        '-----------------------------
        ' Colliers
        '-----------------------------
        AddPulldownButtonGroup_Clamps(rbp_ClampsToolsPanel)

        '-----------------------------------------
        'Réglages Logiciel
        '-----------------------------------------
        Dim cmdParametersItem As PushButtonData = New PushButtonData("BtnSettings", My.Resources.Resources.Rb_CmdSettings_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdSettings")
        ' Like the dock toggle, this button has no availability class, so Revit's default keeps it
        ' disabled until a document is open.
        Dim cmdParametersButton As PushButton = rbp_SettingsUiDockablePanel.AddItem(cmdParametersItem)
        ' The Setting image is shared with the two import-settings entries built in
        ' AddPulldownButtonGroup_ImportSystem and AddPulldownButtonGroup_ImportSystemUtils.
        cmdParametersButton.LargeImage = My.Resources.Resources.Setting.ToBitmapImage
        cmdParametersButton.ToolTip = My.Resources.Resources.Rb_CmdSettings_ToolTip
        ' As the only item of the last panel, this button is switched by RefreshUIPanels together
        ' with the others.
        cmdParametersButton.Enabled = True

    End Sub

    ''' <summary>
    ''' Rolling-offset pulldown: two pipe elbow tools, then the tee, then the duct elbow. Separators
    ''' inside the dropdown split these groups.
    ''' </summary>
    Private Shared Sub AddPulldownButtonGroup_Rolling(panel As RibbonPanel)

        'degauchir
        Dim grpRollingOffset_Data As PulldownButtonData = New PulldownButtonData("GrpRollingOffset", My.Resources.Resources.Rb_Degauchir)
        ' The pulldown itself shows RollingOffset at large size. Each entry inside the dropdown
        ' carries its own image and tooltip, set after AddPushButton.
        grpRollingOffset_Data.LargeImage = My.Resources.Resources.RollingOffset.ToBitmapImage
        ' This tooltip belongs to the pulldown as a whole and is shown when hovering over it
        ' before the dropdown opens.
        grpRollingOffset_Data.ToolTip = My.Resources.Resources.Rb_Degauchir_ToolTip

        ' TryCast yields Nothing if AddItem returns anything other than a PulldownButton. The
        ' AddPushButton calls below would then fail with a NullReferenceException, so the data
        ' object here must stay a PulldownButtonData. The same holds for every pulldown group in
        ' this class.
        Dim grpRollingOffset As PulldownButton = TryCast(panel.AddItem(grpRollingOffset_Data), PulldownButton)

        'Elbow
        Dim cmdRollingPipe_ElbowItem As PushButtonData = New PushButtonData("BtnRollingPipeElbow", My.Resources.Resources.Rb_CmdRollingPipe_Elbow, m_FullAssemblyName_Gravity, "Gravity.API.CmdRollingPipe_Elbow")
        ' AddPushButton puts the command inside the dropdown list, and the first one added becomes
        ' the top entry.
        Dim cmdRollingPipe_ElbowButton As PushButton = grpRollingOffset.AddPushButton(cmdRollingPipe_ElbowItem)
        ' The tooltip resource key contains Elbow45 while the label key is
        ' Rb_CmdRollingPipe_Elbow. They are separate resources and are edited separately.
        cmdRollingPipe_ElbowButton.LargeImage = My.Resources.Resources.RollingPipe_Elbow.ToBitmapImage
        cmdRollingPipe_ElbowButton.ToolTip = My.Resources.Resources.Rb_CmdRollingPipe_Elbow45_ToolTip
        cmdRollingPipe_ElbowButton.Enabled = True
        ' The availability class names the command class given to the data object above, both from
        ' m_FullAssemblyName_Gravity.
        cmdRollingPipe_ElbowButton.AvailabilityClassName = "Gravity.API.CmdRollingPipe_Elbow"

        ' A ContextualHelp object is created here for the top entry. Each entry of this pulldown
        ' gets its own instance, so no two buttons share one help object.
        Dim contextHelp As New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        ' The help is set on the live button after AddPushButton. Elsewhere, pulldown containers
        ' get their help on the data object before AddItem.
        cmdRollingPipe_ElbowButton.SetContextualHelp(contextHelp)

        'dialogue
        Dim cmdRollingPipe_DialogueItem As PushButtonData = New PushButtonData("BtnRollingPipeDialogue", My.Resources.Resources.Rb_CmdRollingPipe_Dialogue, m_FullAssemblyName_Gravity, "Gravity.API.CmdRollingPipe_Dialogue")
        ' Second entry, directly under the elbow entry with no separator. These two pipe commands
        ' form the first group of the dropdown.
        Dim cmdRollingPipe_DialogueButton As PushButton = grpRollingOffset.AddPushButton(cmdRollingPipe_DialogueItem)
        cmdRollingPipe_DialogueButton.LargeImage = My.Resources.Resources.RollingPipe_Dialogue.ToBitmapImage
        cmdRollingPipe_DialogueButton.ToolTip = My.Resources.Resources.Rb_CmdRollingPipe_Dialogue_ToolTip
        cmdRollingPipe_DialogueButton.Enabled = True
        ' The availability class matches the command class of this entry, CmdRollingPipe_Dialogue.
        cmdRollingPipe_DialogueButton.AvailabilityClassName = "Gravity.API.CmdRollingPipe_Dialogue"

        ' contextHelp is pointed at a new object, so the instance already attached to the elbow
        ' button is not reused.
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        cmdRollingPipe_DialogueButton.SetContextualHelp(contextHelp)

        'separator
        grpRollingOffset.AddSeparator()

        'tee
        Dim cmdRollingPipe_TeeItem As PushButtonData = New PushButtonData("BtnRollingPipeTee", My.Resources.Resources.Rb_CmdRollingPipe_Tee, m_FullAssemblyName_Gravity, "Gravity.API.CmdRollingPipe_Tee")
        ' Third entry. It sits alone between the two separators of this dropdown.
        Dim cmdRollingPipe_TeeButton As PushButton = grpRollingOffset.AddPushButton(cmdRollingPipe_TeeItem)
        cmdRollingPipe_TeeButton.LargeImage = My.Resources.Resources.RollingPipe_Tee.ToBitmapImage
        cmdRollingPipe_TeeButton.ToolTip = My.Resources.Resources.Rb_CmdRollingPipe_Tee_ToolTip
        cmdRollingPipe_TeeButton.Enabled = True
        cmdRollingPipe_TeeButton.AvailabilityClassName = "Gravity.API.CmdRollingPipe_Tee"

        ' Another fresh help object, this time for the tee entry.
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        cmdRollingPipe_TeeButton.SetContextualHelp(contextHelp)

        ' Separator
        grpRollingOffset.AddSeparator()

        'duct
        Dim cmdRollingDuctItem As PushButtonData = New PushButtonData("BtnRollingDuctElbow", My.Resources.Resources.Rb_CmdRollingDuct_Elbow, m_FullAssemblyName_Gravity, "Gravity.API.CmdRollingDuct_Elbow")
        ' Bottom entry and the only duct command in this dropdown. Like the three pipe commands
        ' above, it comes from m_FullAssemblyName_Gravity.
        Dim cmdRollingDuctButton As PushButton = grpRollingOffset.AddPushButton(cmdRollingDuctItem)
        cmdRollingDuctButton.LargeImage = My.Resources.Resources.RollingDuct_Elbow.ToBitmapImage
        ' The tooltip key uses Elbow45, the same naming as the pipe elbow entry's tooltip key.
        cmdRollingDuctButton.ToolTip = My.Resources.Resources.Rb_CmdRollingDuct_Elbow45_ToolTip
        cmdRollingDuctButton.Enabled = True
        cmdRollingDuctButton.AvailabilityClassName = "Gravity.API.CmdRollingDuct_Elbow"

        ' The last of the four help objects created in this method, one per entry.
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        cmdRollingDuctButton.SetContextualHelp(contextHelp)

    End Sub

    ''' <summary>
    ''' Two sheet-offset commands, both from the main Gravity assembly, with no separator between
    ''' them.
    ''' </summary>
    Private Shared Sub AddPulldownButtonGroup_Nappe(panel As RibbonPanel)

        'offset nappes
        Dim grpNappeTools_Data As PulldownButtonData = New PulldownButtonData("GrpNappeTools", My.Resources.Resources.Rb_Offset_GrpData)
        ' NappeTools is the large image of the pulldown. The two entries use NappeTools_Standard
        ' and NappeTools_Dialogue.
        grpNappeTools_Data.LargeImage = My.Resources.Resources.NappeTools.ToBitmapImage
        grpNappeTools_Data.ToolTip = My.Resources.Resources.Rb_Offset_GrpData_ToolTip
        ' Only item on the tenth panel. When RefreshUIPanels disables it, both offset commands
        ' inside become unreachable.
        Dim grpNappeTools As PulldownButton = TryCast(panel.AddItem(grpNappeTools_Data), PulldownButton)

        'standard
        Dim cmdNappeTools_StandardItem As PushButtonData = New PushButtonData("BtnNappeStandard", My.Resources.Resources.Rb_CmdNappeTools_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdNappeTools")
        ' Top entry. Its class string and its availability class both name CmdNappeTools.
        Dim cmdNappeTools_StandardButton As PushButton = grpNappeTools.AddPushButton(cmdNappeTools_StandardItem)
        cmdNappeTools_StandardButton.LargeImage = My.Resources.Resources.NappeTools_Standard.ToBitmapImage
        cmdNappeTools_StandardButton.ToolTip = My.Resources.Resources.Rb_CmdNappeTools_ToolTip
        cmdNappeTools_StandardButton.Enabled = True
        cmdNappeTools_StandardButton.AvailabilityClassName = "Gravity.API.CmdNappeTools"

        ' Declared with Dim and no As clause. Under the project's inference the type comes from
        ' New, so contextHelp is a ContextualHelp like in the rolling method.
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        cmdNappeTools_StandardButton.SetContextualHelp(contextHelp)

        'dialogue
        Dim cmdNappeTools_DialogueItem As PushButtonData = New PushButtonData("BtnNappeDialogue", My.Resources.Resources.Rb_CmdNappeTools_Dialogue_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdNappeTools_Dialogue")
        ' Second and last entry, with no separator before it.
        Dim cmdNappeTools_DialogueButton As PushButton = grpNappeTools.AddPushButton(cmdNappeTools_DialogueItem)
        cmdNappeTools_DialogueButton.LargeImage = My.Resources.Resources.NappeTools_Dialogue.ToBitmapImage
        cmdNappeTools_DialogueButton.ToolTip = My.Resources.Resources.Rb_CmdNappeTools_Dialogue_ToolTip
        cmdNappeTools_DialogueButton.Enabled = True
        cmdNappeTools_DialogueButton.AvailabilityClassName = "Gravity.API.CmdNappeTools_Dialogue"

        ' A new help object for the second entry, leaving the first entry's help unchanged.
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        cmdNappeTools_DialogueButton.SetContextualHelp(contextHelp)

    End Sub

    '---------------------------------------------------------------------
    'famille
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_FamilyParameter(panel As RibbonPanel, eTypeLicence As Enumeration.TypeLicence)

        ' Family-parameter pulldown. All five entries come from the Parameter.Tools DLL.
        Dim grpFamilyParameter_Data As PulldownButtonData = New PulldownButtonData("GrpFamilyParameter", My.Resources.Resources.Rb_FamilyParameter_GrpData & vbCrLf & My.Resources.Resources.Rb_FamilyParameter_GrpData_1)
        ' Image is the small icon Revit uses when the pulldown is drawn at small size; LargeImage
        ' is used at full size.
        grpFamilyParameter_Data.Image = My.Resources.Resources.ParameterUtils.ToBitmapImage
        ' The pulldown's large image is AddParameterToFamilies, the same resource as the second
        ' entry below. The small image set above comes from ParameterUtils.
        grpFamilyParameter_Data.LargeImage = My.Resources.Resources.AddParameterToFamilies.ToBitmapImage
        grpFamilyParameter_Data.ToolTip = My.Resources.Resources.Rb_FamilyParameter_ToolTip

        ' The only item of the family-parameter panel. RefreshUIPanels therefore switches all five
        ' entries through this one pulldown.
        Dim grpFamilyParameter As PulldownButton = TryCast(panel.AddItem(grpFamilyParameter_Data), PulldownButton)

        'btn ajouter parameter aux famille
        Dim cmdAddParametersToFamilyItem As PushButtonData = New PushButtonData("BtnAddFamilyParameters", My.Resources.Resources.Rb_CmdAddParametersToFamily_Btn & vbCrLf & My.Resources.Resources.Rb_CmdAddParametersToFamily_Btn_1, m_FullAssemblyName_ParametersTools, "Gravity.API.Parameter.Tools.CmdAddParametersToFamily")
        ' Top entry. The labels of all five entries in this dropdown are two resources joined by
        ' vbCrLf.
        Dim cmdAddParametersToFamilyButton As PushButton = grpFamilyParameter.AddPushButton(cmdAddParametersToFamilyItem)
        ' Image resource AddParameterToFamiliy, a different resource from AddParameterToFamilies
        ' used by the pulldown and the next entry.
        cmdAddParametersToFamilyButton.LargeImage = My.Resources.Resources.AddParameterToFamiliy.ToBitmapImage
        cmdAddParametersToFamilyButton.ToolTip = My.Resources.Resources.Rb_CmdAddParametersToFamily_ToolTip
        cmdAddParametersToFamilyButton.Enabled = True
        cmdAddParametersToFamilyButton.AvailabilityClassName = "Gravity.API.Parameter.Tools.CmdAddParametersToFamily"

        'btn ajouter parameter à un ensemble de famille
        Dim cmdAddParametersToFamiliesItem As PushButtonData = New PushButtonData("BtnAddFamiliesParameters", My.Resources.Resources.Rb_CmdAddParameterToFamilies_Btn & vbCrLf & My.Resources.Resources.Rb_CmdAddParameterToFamilies_Btn_1, m_FullAssemblyName_ParametersTools, "Gravity.API.Parameter.Tools.CmdAddParametersToFamilies")
        ' Second entry. Its internal name BtnAddFamiliesParameters differs from the first entry's
        ' BtnAddFamilyParameters by a single letter, so both need care when edited.
        Dim cmdAddParametersToFamiliesButton As PushButton = grpFamilyParameter.AddPushButton(cmdAddParametersToFamiliesItem)
        cmdAddParametersToFamiliesButton.LargeImage = My.Resources.Resources.AddParameterToFamilies.ToBitmapImage
        cmdAddParametersToFamiliesButton.ToolTip = My.Resources.Resources.Rb_CmdAddParameterToFamilies_ToolTip
        cmdAddParametersToFamiliesButton.Enabled = True
        cmdAddParametersToFamiliesButton.AvailabilityClassName = "Gravity.API.Parameter.Tools.CmdAddParametersToFamilies"

        'btn Assigner parameter à une classification
        Dim cmdXcUnionParameterAssignerItem As PushButtonData = New PushButtonData("BtnXcUnionParameterAssigner", My.Resources.Resources.Rb_CmdXcUnionParameterAssigner_Btn & vbCrLf & My.Resources.Resources.Rb_CmdXcUnionParameterAssigner_Btn_1, m_FullAssemblyName_ParametersTools, "Gravity.API.Parameter.Tools.CmdXcUnionParameterAssigner")
        ' Third entry, running CmdXcUnionParameterAssigner from the same DLL.
        Dim cmdXcUnionParameterAssignerButton As PushButton = grpFamilyParameter.AddPushButton(cmdXcUnionParameterAssignerItem)
        cmdXcUnionParameterAssignerButton.LargeImage = My.Resources.Resources.XcUnionParameterAssigner.ToBitmapImage
        cmdXcUnionParameterAssignerButton.ToolTip = My.Resources.Resources.Rb_CmdXcUnionParameterAssigner_ToolTip
        cmdXcUnionParameterAssignerButton.Enabled = True
        cmdXcUnionParameterAssignerButton.AvailabilityClassName = "Gravity.API.Parameter.Tools.CmdXcUnionParameterAssigner"

        'btn Assigner des X à partir d'une classification
        Dim cmdXParameterAssignerItem As PushButtonData = New PushButtonData("BtnXParameterAssigner", My.Resources.Resources.Rb_CmdXParameterAssigner_Btn & vbCrLf & My.Resources.Resources.Rb_CmdXParameterAssigner_Btn_1, m_FullAssemblyName_ParametersTools, "Gravity.API.Parameter.Tools.CmdXParameterAssigner")
        ' Fourth entry. Its tooltip resource key ends in TooTip. My.Resources properties are
        ' generated from the resource names, so the key must be written exactly as it stands or
        ' the project will not compile.
        Dim cmdXParameterAssignerButton As PushButton = grpFamilyParameter.AddPushButton(cmdXParameterAssignerItem)
        cmdXParameterAssignerButton.LargeImage = My.Resources.Resources.XParameterAssigner.ToBitmapImage
        cmdXParameterAssignerButton.ToolTip = My.Resources.Resources.Rb_CmdXParameterAssigner_TooTip
        cmdXParameterAssignerButton.Enabled = True
        cmdXParameterAssignerButton.AvailabilityClassName = "Gravity.API.Parameter.Tools.CmdXParameterAssigner"

        'btn Assigner des X à partir d'une classification avec index
        Dim cmdXcIndexAssignerItem As PushButtonData = New PushButtonData("BtnXcIndexAssigner", My.Resources.Resources.Rb_CmdAssignXcIndex_Btn & vbCrLf & My.Resources.Resources.Rb_CmdAssignXcIndex_Btn_1, m_FullAssemblyName_ParametersTools, "Gravity.API.Parameter.Tools.CmdAssignXcIndex")
        ' Fifth and last entry. The class is CmdAssignXcIndex while the internal name is
        ' BtnXcIndexAssigner; only the class string decides what runs.
        Dim cmdXcIndexAssignerButton As PushButton = grpFamilyParameter.AddPushButton(cmdXcIndexAssignerItem)
        ' Same icon as the previous entry, so only the label and tooltip tell the two commands
        ' apart in the menu.
        cmdXcIndexAssignerButton.LargeImage = My.Resources.Resources.XParameterAssigner.ToBitmapImage
        cmdXcIndexAssignerButton.ToolTip = My.Resources.Resources.Rb_CmdAssignXcIndex_ToolTip
        cmdXcIndexAssignerButton.Enabled = True
        ' The availability class matches the command class given above, from
        ' m_FullAssemblyName_ParametersTools.
        cmdXcIndexAssignerButton.AvailabilityClassName = "Gravity.API.Parameter.Tools.CmdAssignXcIndex"

    End Sub

    '---------------------------------------------------------------------
    'connecteurs 
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_Connectors(panel As RibbonPanel)

        'group : connect Tools
        Dim grpConnectorsDisconnectors_Data As PulldownButtonData = New PulldownButtonData("GrpConnectorsTools", My.Resources.Resources.Rb_Connect_Grp & vbCrLf & My.Resources.Resources.Rb_Connect_Grp_1)
        ' Three connect and disconnect commands, then, after a separator, the connector
        ' information command.
        grpConnectorsDisconnectors_Data.LargeImage = My.Resources.Resources.ConnectTools.ToBitmapImage
        ' The group tooltip key ends in TooTip, and the generated resource property carries that
        ' exact spelling.
        grpConnectorsDisconnectors_Data.ToolTip = My.Resources.Resources.Rb_Connect_Grp_TooTip
        ' Only item of the connectors panel, so disabling it in RefreshUIPanels hides access to
        ' all four commands.
        Dim grpConnectorsDisconnectors As PulldownButton = TryCast(panel.AddItem(grpConnectorsDisconnectors_Data), PulldownButton)

        'Connect To...
        Dim cmdConnectToItem As PushButtonData = New PushButtonData("BtnConnectTo", My.Resources.Resources.Rb_CmdConnectTo_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdConnectTo")
        ' Top entry and first of the three connect and disconnect commands.
        Dim cmdConnectToButton As PushButton = grpConnectorsDisconnectors.AddPushButton(cmdConnectToItem)
        cmdConnectToButton.LargeImage = My.Resources.Resources.ConnectTo.ToBitmapImage
        cmdConnectToButton.ToolTip = My.Resources.Resources.Rb_CmdConnectTo_ToolTip
        cmdConnectToButton.Enabled = True
        cmdConnectToButton.AvailabilityClassName = "Gravity.API.CmdConnectTo"

        'DisConnect To...
        Dim cmsDisConnectToItem As PushButtonData = New PushButtonData("BtnDisConnectTo", My.Resources.Resources.Rb_CmdDisConnectTo_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdDisConnectTo")
        ' These local variable names begin with cms instead of cmd. They are not seen by Revit;
        ' only the internal name BtnDisConnectTo and the class string are.
        Dim cmsDisConnectToButton As PushButton = grpConnectorsDisconnectors.AddPushButton(cmsDisConnectToItem)
        cmsDisConnectToButton.LargeImage = My.Resources.Resources.DisConnectTo.ToBitmapImage
        cmsDisConnectToButton.ToolTip = My.Resources.Resources.Rb_CmdDisConnectTo_ToolTip
        cmsDisConnectToButton.Enabled = True
        cmsDisConnectToButton.AvailabilityClassName = "Gravity.API.CmdDisConnectTo"

        'disconnect element
        Dim cmdDisconnectSprinklerItem As PushButtonData = New PushButtonData("BtnDisconnectSprinkler", My.Resources.Resources.Rb_CmdDisconnectSprinkler_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdDisconnectSprinkler")
        ' Third entry and the last one above the separator.
        Dim cmdDisconnectSprinklerButton As PushButton = grpConnectorsDisconnectors.AddPushButton(cmdDisconnectSprinklerItem)
        cmdDisconnectSprinklerButton.LargeImage = My.Resources.Resources.DisconnectElementSprinkler.ToBitmapImage
        cmdDisconnectSprinklerButton.ToolTip = My.Resources.Resources.Rb_CmdDisconnectSprinkler_ToolTip
        cmdDisconnectSprinklerButton.Enabled = True
        cmdDisconnectSprinklerButton.AvailabilityClassName = "Gravity.API.CmdDisconnectSprinkler"

        ' Separator inside the dropdown, between the three connect commands and the information
        ' command.
        grpConnectorsDisconnectors.AddSeparator()

        'InfosConnector
        Dim cmdInfosConnectorItem As PushButtonData = New PushButtonData("BtnInfosConnector", My.Resources.Resources.Rb_CmdGetInfosConnector_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdGetInfosConnector")
        ' Added after the separator, so it is the bottom entry of the dropdown.
        Dim cmdInfosConnectorButton As PushButton = grpConnectorsDisconnectors.AddPushButton(cmdInfosConnectorItem)
        cmdInfosConnectorButton.LargeImage = My.Resources.Resources.InfosConnector.ToBitmapImage
        cmdInfosConnectorButton.ToolTip = My.Resources.Resources.Rb_CmdGetInfosConnector_ToolTip
        cmdInfosConnectorButton.Enabled = True
        cmdInfosConnectorButton.AvailabilityClassName = "Gravity.API.CmdGetInfosConnector"

    End Sub

    '---------------------------------------------------------------------
    'dossier 
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_FoldersExplorer(panel As RibbonPanel)

        ' Small and large folder icons are set for the pulldown itself; the entries carry their
        ' own large icons.
        Dim grpFolders_Data As PulldownButtonData = New PulldownButtonData("GrpFolders", My.Resources.Resources.Rb_Explorer_Grp & vbCrLf & My.Resources.Resources.Rb_Explorer_Grp_1)
        grpFolders_Data.Image = My.Resources.Resources.Folder_16x16.ToBitmapImage
        grpFolders_Data.LargeImage = My.Resources.Resources.Folder_32x32.ToBitmapImage
        grpFolders_Data.ToolTip = My.Resources.Resources.Rb_Explorer_Grp_ToolTip
        ' Added last on the explorers panel, so it sits to the right of the family explorer and
        ' the drag-and-drop explorer.
        Dim grpFolders As PulldownButton = TryCast(panel.AddItem(grpFolders_Data), PulldownButton)

        ' Top entry of five folder commands. None of them are separated inside the dropdown.
        Dim cmdGravityLibrariesFolderItem As PushButtonData = New PushButtonData("BtnGravityLibrariesFolder", My.Resources.Resources.Rb_CmdExploreGravityFamilyBasePath_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExploreGravityFamilyBasePath")
        Dim cmdGravityLibrariesFolderButton As PushButton = grpFolders.AddPushButton(cmdGravityLibrariesFolderItem)
        cmdGravityLibrariesFolderButton.LargeImage = My.Resources.Resources.FoldersRfa_32x32.ToBitmapImage
        cmdGravityLibrariesFolderButton.ToolTip = My.Resources.Resources.Rb_CmdExploreGravityFamilyBasePath_ToolTip
        cmdGravityLibrariesFolderButton.Enabled = True
        cmdGravityLibrariesFolderButton.AvailabilityClassName = "Gravity.API.CmdExploreGravityFamilyBasePath"

        ' Second entry, differing from the first in its class string and resource keys.
        Dim cmdRevitLibrariesFolderItem As PushButtonData = New PushButtonData("BtnRevitLibrariesFolder", My.Resources.Resources.Rb_CmdExploreRevitFamilyBasePath_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExploreRevitFamilyBasePath")
        Dim cmdRevitLibrariesFolderButton As PushButton = grpFolders.AddPushButton(cmdRevitLibrariesFolderItem)
        ' Same icon as the Gravity library entry above.
        cmdRevitLibrariesFolderButton.LargeImage = My.Resources.Resources.FoldersRfa_32x32.ToBitmapImage
        cmdRevitLibrariesFolderButton.ToolTip = My.Resources.Resources.Rb_CmdExploreRevitFamilyBasePath_ToolTip
        cmdRevitLibrariesFolderButton.Enabled = True
        cmdRevitLibrariesFolderButton.AvailabilityClassName = "Gravity.API.CmdExploreRevitFamilyBasePath"

        ' Third entry, the first with the FoldersTemplate_32x32 image.
        Dim cmdGravityTemplateFolderItem As PushButtonData = New PushButtonData("BtnGravityTemplateFolder", My.Resources.Resources.Rb_CmdExploreGravityTemplateBasePath_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExploreGravityTemplateBasePath")
        Dim cmdGravityTemplateFolderButton As PushButton = grpFolders.AddPushButton(cmdGravityTemplateFolderItem)
        cmdGravityTemplateFolderButton.LargeImage = My.Resources.Resources.FoldersTemplate_32x32.ToBitmapImage
        cmdGravityTemplateFolderButton.ToolTip = My.Resources.Resources.Rb_CmdExploreGravityTemplateBasePath_ToolTip
        cmdGravityTemplateFolderButton.Enabled = True
        cmdGravityTemplateFolderButton.AvailabilityClassName = "Gravity.API.CmdExploreGravityTemplateBasePath"

        ' Fourth entry, with the FoldersRvt_32x32 image.
        Dim cmdGravitySamplesFolderItem As PushButtonData = New PushButtonData("BtnGravitySamplesFolder", My.Resources.Resources.Rb_CmdSamplesFolder_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdSamplesFolder")
        Dim cmdGravitySamplesFolderButton As PushButton = grpFolders.AddPushButton(cmdGravitySamplesFolderItem)
        cmdGravitySamplesFolderButton.LargeImage = My.Resources.Resources.FoldersRvt_32x32.ToBitmapImage
        cmdGravitySamplesFolderButton.ToolTip = My.Resources.Resources.Rb_CmdSamplesFolder_ToolTip
        cmdGravitySamplesFolderButton.Enabled = True
        cmdGravitySamplesFolderButton.AvailabilityClassName = "Gravity.API.CmdSamplesFolder"

        ' Fifth and last entry. Its image, ExploreDocFolder_32x32, is the only one of this group
        ' without the Folders prefix.
        Dim cmdGravityExploreCurrentDocumentItem As PushButtonData = New PushButtonData("BtnGravityExploreCurrentDocument", My.Resources.Resources.Rb_CmdExploreCurrentDocument_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExploreCurrentDocument")
        Dim cmdGravityExploreCurrentDocumentButton As PushButton = grpFolders.AddPushButton(cmdGravityExploreCurrentDocumentItem)
        cmdGravityExploreCurrentDocumentButton.LargeImage = My.Resources.Resources.ExploreDocFolder_32x32.ToBitmapImage
        cmdGravityExploreCurrentDocumentButton.ToolTip = My.Resources.Resources.Rb_CmdExploreCurrentDocument_ToolTip
        cmdGravityExploreCurrentDocumentButton.Enabled = True
        cmdGravityExploreCurrentDocumentButton.AvailabilityClassName = "Gravity.API.CmdExploreCurrentDocument"

    End Sub

    '---------------------------------------------------------------------
    'explorer (dock)
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_FamilyExplorer(panel As RibbonPanel)

        ' A pulldown holding a single command.
        Dim grpFamilyExplorer_Data As PulldownButtonData = New PulldownButtonData("GrpFamilyExplorer", My.Resources.Resources.Rb_FamiliesExplorer_Grp & vbCrLf & My.Resources.Resources.Rb_FamiliesExplorer_Grp_1)
        ' The pulldown's image resource is named Rb_CmdPlaceElements, but here it decorates the
        ' pulldown, not a command.
        grpFamilyExplorer_Data.LargeImage = My.Resources.Resources.Rb_CmdPlaceElements.ToBitmapImage
        grpFamilyExplorer_Data.ToolTip = My.Resources.Resources.Rb_FamiliesExplorer_ToolTip
        ' First pulldown of the explorers panel, added before the drag-and-drop and folders
        ' groups.
        Dim grpFamilyExplorer As PulldownButton = TryCast(panel.AddItem(grpFamilyExplorer_Data), PulldownButton)

        ' The sole entry. The user still has to open the dropdown to reach it.
        Dim cmdShowDockPanel_ExplorerItem As PushButtonData = New PushButtonData("BtnShowDockPanel_Explorer", My.Resources.Resources.Rb_CmdShowDockPanel_Explorer_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdShowDockPanel_Explorer")
        Dim cmdShowDockPanel_ExplorerButton As PushButton = grpFamilyExplorer.AddPushButton(cmdShowDockPanel_ExplorerItem)
        cmdShowDockPanel_ExplorerButton.LargeImage = My.Resources.Resources.ShowPanelExplorer.ToBitmapImage
        cmdShowDockPanel_ExplorerButton.ToolTip = My.Resources.Resources.Rb_CmdShowDockPanel_Explorer_ToolTip
        cmdShowDockPanel_ExplorerButton.Enabled = True
        cmdShowDockPanel_ExplorerButton.AvailabilityClassName = "Gravity.API.CmdShowDockPanel_Explorer"

    End Sub

    '---------------------------------------------------------------------
    'explorer (wpf)
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_DragAndDropExplorer(panel As RibbonPanel)

        ' Label and tooltip are fixed French strings, so this pulldown does not follow the
        ' resource language.
        Dim grpDragAndDropExplorer_Data As PulldownButtonData = New PulldownButtonData("GrpFamiliesExplorer", "Explorateur" & vbCrLf & "de Familles")
        ' The pulldown uses FamiliesExplorer_32x32 and its entry uses FamiliesExplorer, so the two
        ' images are separate resources.
        grpDragAndDropExplorer_Data.LargeImage = My.Resources.Resources.FamiliesExplorer_32x32.ToBitmapImage
        grpDragAndDropExplorer_Data.ToolTip = "Explorateur de Familles (glisser-déposer)"
        ' The internal name GrpFamiliesExplorer differs from GrpFamilyExplorer, the pulldown to
        ' its left, by a few letters only.
        Dim grpDragAndDropExplorer As PulldownButton = TryCast(panel.AddItem(grpDragAndDropExplorer_Data), PulldownButton)

        ' Sole entry of this pulldown, with class CmdDragAndDropWPF.
        Dim cmdShowDragAndDropWPFItem As PushButtonData = New PushButtonData("BtnDragAndDropWPF", My.Resources.Resources.Rb_CmdDragAndDropWPF_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdDragAndDropWPF")
        Dim cmdShowDragAndDropWPFButton As PushButton = grpDragAndDropExplorer.AddPushButton(cmdShowDragAndDropWPFItem)
        cmdShowDragAndDropWPFButton.LargeImage = My.Resources.Resources.FamiliesExplorer.ToBitmapImage
        cmdShowDragAndDropWPFButton.ToolTip = My.Resources.Resources.Rb_CmdDragAndDropWPF_ToolTip
        cmdShowDragAndDropWPFButton.Enabled = True
        cmdShowDragAndDropWPFButton.AvailabilityClassName = "Gravity.API.CmdDragAndDropWPF"

        ' The help object is created once and attached only to this entry.
        Dim contextHelp As New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example/Help/Help-DragAndDropFamiliesExplorer-low.html")
        cmdShowDragAndDropWPFButton.SetContextualHelp(contextHelp)

    End Sub

    '---------------------------------------------------------------------
    'colliers 
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_Clamps(panel As RibbonPanel)

        ' Clamp tools: this pulldown, then a stack of three small buttons next to it on the panel.
        ' Every command comes from the ModularSupportSystem DLL.
        Dim grpPulldown As PulldownButtonData = New PulldownButtonData("GrpClamps", My.Resources.Resources.Rb_Clamp_Grp & vbCrLf & My.Resources.Resources.Rb_Clamp_Grp_1)
        ' The Clamps image is used on the pulldown, which shows only at large size.
        grpPulldown.LargeImage = My.Resources.Resources.Clamps.ToBitmapImage
        grpPulldown.ToolTip = My.Resources.Resources.Rb_Clamp_Grp_ToolTip
        ' Context Help on the pulldown container
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        ' Set on the PulldownButtonData before AddItem, so the created pulldown carries it.
        ' Changing the data object after AddItem would not reach the button.
        grpPulldown.SetContextualHelp(contextHelp)
        ' Added first, so the pulldown is the leftmost item of the clamps panel, before the panel
        ' separator and the stack.
        Dim pulldownButton As PulldownButton = TryCast(panel.AddItem(grpPulldown), PulldownButton)

        ' First dropdown entry. The same CmdListClamp class is also reachable from the small
        ' stacked button below.
        Dim cmdListClampItem As PushButtonData = New PushButtonData("BtnListClamps", My.Resources.Resources.Rb_CmdListClamp_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdListClamp")
        ' This entry uses the large image. The stacked copy of the same command below uses the
        ' 16-pixel ListClamp_16.
        Dim cmdListClampButton As PushButton = pulldownButton.AddPushButton(cmdListClampItem)
        cmdListClampButton.LargeImage = My.Resources.Resources.ListClamp.ToBitmapImage
        cmdListClampButton.ToolTip = My.Resources.Resources.Rb_CmdListClamp_ToolTip
        cmdListClampButton.Enabled = True
        cmdListClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdListClamp"

        ' Panel-level separator, drawn on the panel after the pulldown.
        ' pulldownButton.AddSeparator, further down, draws inside the dropdown instead.
        panel.AddSeparator()

        ' A second PushButtonData for the same command class under its own internal name, so the
        ' list command appears both in the dropdown and in the stack.
        Dim cmdListClampItem1 As PushButtonData = New PushButtonData("BtnListeColliers", My.Resources.Resources.Rb_CmdListClamp_Btn_1, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdListClamp")
        ' Uses the small Image because stacked buttons are drawn at small size. Properties go on
        ' the data object, since these items only become buttons inside AddStackedItems.
        cmdListClampItem1.Image = My.Resources.Resources.ListClamp_16.ToBitmapImage
        ' The stacked copy has its own tooltip resource, separate from the dropdown entry's
        ' Rb_CmdListClamp_ToolTip.
        cmdListClampItem1.ToolTip = My.Resources.Resources.Rb_CmdListClamp_Btn_1_ToolTip
        ' Set on the data object, so the stacked button created from it carries this availability
        ' class.
        cmdListClampItem1.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdListClamp"

        ' Second stacked button, set up on its data object like the first.
        Dim cmdLoadClampsItem As PushButtonData = New PushButtonData("BtnLoadClamps", My.Resources.Resources.Rb_CmdLoadClamps_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdLoadClamps")
        cmdLoadClampsItem.Image = My.Resources.Resources.LoadClamps_16.ToBitmapImage
        cmdLoadClampsItem.ToolTip = My.Resources.Resources.Rb_CmdLoadClamps_ToolTip
        cmdLoadClampsItem.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdLoadClamps"

        ' Third stacked button. AddStackedItems below receives exactly these three data objects,
        ' in this order from top to bottom.
        Dim cmdReloadClampsItem As PushButtonData = New PushButtonData("BtnReloadClamps", My.Resources.Resources.Rb_CmdReloadClamps_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdReloadClamps")
        cmdReloadClampsItem.Image = My.Resources.Resources.ReloadClamps_16.ToBitmapImage
        cmdReloadClampsItem.ToolTip = My.Resources.Resources.Rb_CmdReloadClamps_ToolTip
        cmdReloadClampsItem.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdReloadClamps"

        panel.AddSeparator()

        Dim cmdSetDefautSettingItem As PushButtonData = New PushButtonData("BtnSetDefautSettingsClamps", My.Resources.Resources.Rb_CmdSetDefautSettingsClamps_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdSetDefautSettingsClamps")
        cmdSetDefautSettingItem.Image = My.Resources.Resources.Settings_16.ToBitmapImage
        cmdSetDefautSettingItem.ToolTip = My.Resources.Resources.Rb_CmdSetDefautSettingsClamps_ToolTip
        cmdSetDefautSettingItem.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdSetDefautSettingsClamps"

        ' AddStackedItems accepts two or three items and stacks them vertically in one column, so
        ' a fourth button would need another call. The data objects must be fully set up before
        ' this line, because the buttons are created from them here.
        panel.AddStackedItems(cmdListClampItem1, cmdLoadClampsItem, cmdReloadClampsItem)

        ' The pulldown was placed on the panel before the stack, so entries added from here still
        ' go into its dropdown and not after the stacked buttons.
        pulldownButton.AddSeparator()

        ' First entry after the in-dropdown separator. The two automatic placement commands make
        ' up this group.
        Dim cmdPlaceAutoItem As PushButtonData = New PushButtonData("BtnPlacePipeClampAuto", My.Resources.Resources.Rb_CmdPlacePipeClampAuto_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlacePipeClampAuto")
        Dim cmdPlaceAutoButton As PushButton = pulldownButton.AddPushButton(cmdPlaceAutoItem)
        cmdPlaceAutoButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipeClampAuto.ToBitmapImage
        cmdPlaceAutoButton.ToolTip = My.Resources.Resources.Rb_CmdPlacePipeClampAuto_ToolTip
        cmdPlaceAutoButton.Enabled = True
        ' The availability class matches CmdPlacePipeClampAuto, the class given above.
        cmdPlaceAutoButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlacePipeClampAuto"

        ' Variables are reused here. Each New PushButtonData creates a separate entry, and the
        ' earlier button keeps its own settings.
        cmdPlaceAutoItem = New PushButtonData("BtnPlacePipeClampsAuto", My.Resources.Resources.Rb_PlaceColliersAuto_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlacePipeClampsAuto")
        ' This second automatic entry runs CmdPlacePipeClampsAuto. Its internal name differs from
        ' the previous one by one letter.
        cmdPlaceAutoButton = pulldownButton.AddPushButton(cmdPlaceAutoItem)
        cmdPlaceAutoButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipeClampsAuto.ToBitmapImage
        cmdPlaceAutoButton.ToolTip = My.Resources.Resources.Rb_PlaceColliersAuto_Btn_ToolTip
        cmdPlaceAutoButton.Enabled = True
        cmdPlaceAutoButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlacePipeClampsAuto"

        ' Separator closing the automatic-placement group.
        pulldownButton.AddSeparator()

        ' Face placement, alone between two separators.
        Dim cmdPlaceOnFaceClampItem As PushButtonData = New PushButtonData("BtnCmdPlacePipeClampFace", My.Resources.Resources.Rb_CmdPlacePipeClampFace_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlacePipeClampFace")
        Dim cmdPlaceOnFaceClampButton As PushButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipeClampFace.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdPlacePipeClampFace_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlacePipeClampFace"

        ' Separator before the pair of on-face and on-support entries.
        pulldownButton.AddSeparator()

        ' Two entries follow with no separator between them. Both use rich tooltips without a
        ' video.
        Dim cmdPlaceOnFaceClamp2Item As PushButtonData = New PushButtonData("BtnCmdPlaceOnFaceClamp", My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlaceOnFaceClamp")
        ' No plain ToolTip is set, so the rich tooltip below is the only one and depends on
        ' SetRibbonButtonToolTip finding the underlying button.
        Dim cmdPlaceOnFaceClamp2Button As PushButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClamp2Item)
        ' Image Rb_CmdPlaceOnFacePipeClamp, distinct from the Rb_CmdPlacePipeClampFace image of
        ' the face-placement entry above.
        cmdPlaceOnFaceClamp2Button.LargeImage = My.Resources.Resources.Rb_CmdPlaceOnFacePipeClamp.ToBitmapImage
        cmdPlaceOnFaceClamp2Button.Enabled = True
        cmdPlaceOnFaceClamp2Button.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlaceOnFaceClamp"
        ' A fresh local tooltip. No ExpandedVideo is set, so the Videos folder is not involved.
        Dim toolTip As AWIN.RibbonToolTip = New AWIN.RibbonToolTip
        toolTip.Title = My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_Title
        toolTip.Content = My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_Content
        ' Three resources joined with vbCrLf give three lines of expanded text.
        toolTip.ExpandedContent = My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_2
        SetRibbonButtonToolTip(cmdPlaceOnFaceClamp2Button, toolTip)

        ' Second entry of the pair. Like the one above, it has no plain ToolTip string.
        Dim cmdPlaceOnSupportClampItem As PushButtonData = New PushButtonData("BtnCmdPlaceOnSupportClamp", My.Resources.Resources.Rb_CmdPlaceOnSupportClamp_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlaceOnSupportClamp")
        Dim cmdPlaceOnSupportClampButton As PushButton = pulldownButton.AddPushButton(cmdPlaceOnSupportClampItem)
        cmdPlaceOnSupportClampButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceOnSupportageClamp.ToBitmapImage
        cmdPlaceOnSupportClampButton.Enabled = True
        cmdPlaceOnSupportClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlaceOnSupportClamp"
        ' A fresh instance for this button. Written with parentheses, it is equivalent to the form
        ' without them.
        toolTip = New AWIN.RibbonToolTip()
        toolTip.Title = My.Resources.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_Title
        toolTip.Content = My.Resources.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_Content
        toolTip.ExpandedContent = My.Resources.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_ExpandContent
        ' Attaches the tooltip built just above to the on-support entry.
        SetRibbonButtonToolTip(cmdPlaceOnSupportClampButton, toolTip)


        ' Separator before the free-placement entry.
        pulldownButton.AddSeparator()

        ' cmdPlaceOnFaceClampItem is reused for a different command. Only the class string and
        ' internal name decide what this entry runs.
        cmdPlaceOnFaceClampItem = New PushButtonData("BtnCmdPlacePipeClamp", My.Resources.Resources.Rb_CmdPlacePipeClamp_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdPlacePipeClamp")
        ' The button variable is reassigned to the new entry. Its image is
        ' Rb_CmdPlacePipeClampFree.
        cmdPlaceOnFaceClampButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipeClampFree.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdPlacePipeClamp_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdPlacePipeClamp"

        ' Separator before the entry that moves a clamp onto a face.
        pulldownButton.AddSeparator()

        'coller to face
        cmdPlaceOnFaceClampItem = New PushButtonData("BtnCmdReplaceClampToFace", My.Resources.Resources.Rb_CmdReplaceClampToFace_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdReplaceClampToFace")
        ' Runs CmdReplaceClampToFace, alone between two separators.
        cmdPlaceOnFaceClampButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.ReplaceClampToFace.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdReplaceClampToFace_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdReplaceClampToFace"

        ' Separator before the three update entries.
        pulldownButton.AddSeparator()

        ' Single-clamp update, first of the three update entries at the bottom of the dropdown.
        cmdPlaceOnFaceClampItem = New PushButtonData("BtnCmdUpdateClamp", My.Resources.Resources.Rb_CmdUpdateClamp_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdUpdateClamp")
        cmdPlaceOnFaceClampButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.UpdateClamps.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdUpdateClamp_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdUpdateClamp"


        ' No separator before the two update-all entries, so they stay grouped with the
        ' single-clamp update above.
        cmdPlaceOnFaceClampItem = New PushButtonData("BtnCmdUpdateAllPipe", My.Resources.Resources.Rb_CmdUpdateAllPipe_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdUpdateAllPipe")
        cmdPlaceOnFaceClampButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.UpdateAllPipe.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdUpdateAllPIpe_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdUpdateAllPipe"

        ' Last entry of the clamps dropdown, the duct counterpart of the entry above.
        cmdPlaceOnFaceClampItem = New PushButtonData("BtnCmdUpdateAllDuct", My.Resources.Resources.Rb_CmdUpdateAllDuct_Btn, m_FullAssemblyName_ModularSupportSystem, "Gravity.API.ModularSupportSystem.CmdUpdateAllDuct")
        cmdPlaceOnFaceClampButton = pulldownButton.AddPushButton(cmdPlaceOnFaceClampItem)
        cmdPlaceOnFaceClampButton.LargeImage = My.Resources.Resources.UpdateAllDuct.ToBitmapImage
        cmdPlaceOnFaceClampButton.ToolTip = My.Resources.Resources.Rb_CmdUpdateAllDuct_ToolTip
        cmdPlaceOnFaceClampButton.Enabled = True
        cmdPlaceOnFaceClampButton.AvailabilityClassName = "Gravity.API.ModularSupportSystem.CmdUpdateAllDuct"

    End Sub

    'import system (preference + fitting + pipe segement)
    '------------------------------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_ImportSystem(panel As RibbonPanel, AddinVersion As String)

        ' System imports: one settings entry, a separator, then one entry per product range. All
        ' of them come from the RoutingPreference.Tools DLL.
        Dim grpImportSystem_Data As PulldownButtonData = New PulldownButtonData("GrpImportSystem", My.Resources.Resources.Rb_ImportSystem_Grp & vbCrLf & My.Resources.Resources.Rb_ImportSystem_Grp_1)
        ' The pulldown is drawn with the ImportSystem image at large size.
        grpImportSystem_Data.LargeImage = My.Resources.Resources.ImportSystem.ToBitmapImage
        ' The tooltip key ends in TooTip, spelled the same as the generated property.
        grpImportSystem_Data.ToolTip = My.Resources.Resources.Rb_ImportSystem_Grp_TooTip
        ' Context Help on the pulldown container
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        ' Set on the data object before AddItem, as in the clamps method, so the created pulldown
        ' carries it.
        grpImportSystem_Data.SetContextualHelp(contextHelp)
        ' First of three pulldowns on the import panel.
        Dim grpImportSystem As PulldownButton = TryCast(panel.AddItem(grpImportSystem_Data), PulldownButton)

        '---------------------------------
        'settings
        '---------------------------------
        Dim cmdPreferenceImportSystemSettingsItem As PushButtonData = New PushButtonData("BtnPreferenceImportSystem", My.Resources.Resources.Rb_CmdPreferenceImportSystem_Settings_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdPreferenceImportSystem")
        ' Top entry. It runs CmdPreferenceImportSystem, the same class as the top entry of the
        ' import utilities pulldown, so the settings command can be reached from both.
        Dim cmdPreferenceImportSystemSettingsButton As PushButton = grpImportSystem.AddPushButton(cmdPreferenceImportSystemSettingsItem)
        cmdPreferenceImportSystemSettingsButton.LargeImage = My.Resources.Resources.Setting.ToBitmapImage
        cmdPreferenceImportSystemSettingsButton.ToolTip = My.Resources.Resources.Rb_CmdPreferenceImportSystem_Settings_ToolTip
        cmdPreferenceImportSystemSettingsButton.Enabled = True
        cmdPreferenceImportSystemSettingsButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdPreferenceImportSystem"

        '------------------------------------------------------------------
        'separator 
        grpImportSystem.AddSeparator()
        'pipes
        '------------------------------------------------------------------
        'PEHD
        Dim cmdImportPEHDItem As PushButtonData = New PushButtonData("BtnImportPEHD", My.Resources.Resources.Rb_CmdImportPEHD_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportPEHD")
        ' First product entry below the separator.
        Dim cmdImportPEHDButton As PushButton = grpImportSystem.AddPushButton(cmdImportPEHDItem)
        cmdImportPEHDButton.LargeImage = My.Resources.Resources.PE_HD_32x32.ToBitmapImage
        cmdImportPEHDButton.ToolTip = My.Resources.Resources.Rb_CmdImportPEHD_ToolTip
        cmdImportPEHDButton.Enabled = True
        cmdImportPEHDButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportPEHD"

        'pedb20
        Dim cmdImportPEDB20Item As PushButtonData = New PushButtonData("BtnImportDB20", My.Resources.Resources.Rb_CmdImportDB20_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportPEDB20")
        ' The internal name is BtnImportDB20 while the class is CmdImportPEDB20. Revit loads by
        ' the class string.
        Dim cmdImportPEDB20Button As PushButton = grpImportSystem.AddPushButton(cmdImportPEDB20Item)
        cmdImportPEDB20Button.LargeImage = My.Resources.Resources.PE_DB20_32x32.ToBitmapImage
        cmdImportPEDB20Button.ToolTip = My.Resources.Resources.Rb_CmdImportDB20_ToolTip
        cmdImportPEDB20Button.Enabled = True
        cmdImportPEDB20Button.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportPEDB20"

        'HDPE
        Dim cmdImportHDPEItem As PushButtonData = New PushButtonData("BtnImportHDPE", My.Resources.Resources.Rb_CmdImportHDPE_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportHDPE")
        ' Third product entry, with class CmdImportHDPE.
        Dim cmdImportHDPEButton As PushButton = grpImportSystem.AddPushButton(cmdImportHDPEItem)
        cmdImportHDPEButton.LargeImage = My.Resources.Resources.HDPE_32x32.ToBitmapImage
        cmdImportHDPEButton.ToolTip = My.Resources.Resources.Rb_CmdImportHDPE_ToolTip
        cmdImportHDPEButton.Enabled = True
        cmdImportHDPEButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportHDPE"

        'FTEC
        Dim cmdImportFTECItem As PushButtonData = New PushButtonData("BtnImportFTEC", My.Resources.Resources.Rb_CmdImportFTEC_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportFTEC")
        ' Fourth product entry, CmdImportFTEC.
        Dim cmdImportFTECButton As PushButton = grpImportSystem.AddPushButton(cmdImportFTECItem)
        cmdImportFTECButton.LargeImage = My.Resources.Resources.FTEC_32x32.ToBitmapImage
        cmdImportFTECButton.ToolTip = My.Resources.Resources.Rb_CmdImportFTEC_ToolTip
        cmdImportFTECButton.Enabled = True
        cmdImportFTECButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportFTEC"

        'MAPI
        Dim cmdImportMAPIItem As PushButtonData = New PushButtonData("BtnImportMAPI", My.Resources.Resources.Rb_CmdImportMAPI_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportMAPI")
        ' Fifth product entry, CmdImportMAPI.
        Dim cmdImportMAPIButton As PushButton = grpImportSystem.AddPushButton(cmdImportMAPIItem)
        cmdImportMAPIButton.LargeImage = My.Resources.Resources.MAPI_32x32.ToBitmapImage
        cmdImportMAPIButton.ToolTip = My.Resources.Resources.Rb_CmdImportMAPI_ToolTip
        cmdImportMAPIButton.Enabled = True
        cmdImportMAPIButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportMAPI"

        'MAPC
        Dim cmdImportMAPCItem As PushButtonData = New PushButtonData("BtnImportMAPC", My.Resources.Resources.Rb_CmdImportMAPC_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportMAPC")
        ' Sixth product entry, CmdImportMAPC.
        Dim cmdImportMAPCButton As PushButton = grpImportSystem.AddPushButton(cmdImportMAPCItem)
        cmdImportMAPCButton.LargeImage = My.Resources.Resources.MAPC_32x32.ToBitmapImage
        cmdImportMAPCButton.ToolTip = My.Resources.Resources.Rb_CmdImportMAPC_ToolTip
        cmdImportMAPCButton.Enabled = True
        cmdImportMAPCButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportMAPC"

        'OPTI
        Dim cmdImportOPTIItem As PushButtonData = New PushButtonData("BtnImportOPTI", My.Resources.Resources.Rb_CmdImportOPTI_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportOPTI")
        ' Added like the other entries. Its visibility alone depends on AddinVersion, set a few
        ' lines below.
        Dim cmdImportOPTIButton As PushButton = grpImportSystem.AddPushButton(cmdImportOPTIItem)
        cmdImportOPTIButton.LargeImage = My.Resources.Resources.OPTI_32x32.ToBitmapImage
        cmdImportOPTIButton.ToolTip = My.Resources.Resources.Rb_CmdImportOPTI_ToolTip
        cmdImportOPTIButton.Enabled = True
        cmdImportOPTIButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportOPTI"
        ' Visible only when AddinVersion is exactly "2022", "2023", "2024" or "2025"; any other
        ' string, for example "2021" or "2026", hides the entry. Inside the expression each = is a
        ' comparison and is evaluated before Or. The first = is the assignment.
        cmdImportOPTIButton.Visible = AddinVersion = "2022" Or AddinVersion = "2023" Or AddinVersion = "2024" Or AddinVersion = "2025"

        'GFC UIVRE CUIVRE UNIVRE
        Dim cmdImportGFCUIVREItem As PushButtonData = New PushButtonData("BtnImportGFCUIVRE", My.Resources.Resources.Rb_CmdImportGFCUIVRE_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportGFCUIVRE")
        ' The entry after the version-dependent one. It is always visible.
        Dim cmdImportGFCUIVREButton As PushButton = grpImportSystem.AddPushButton(cmdImportGFCUIVREItem)
        cmdImportGFCUIVREButton.LargeImage = My.Resources.Resources.Copper_32x32.ToBitmapImage
        cmdImportGFCUIVREButton.ToolTip = My.Resources.Resources.Rb_CmdImportGFCUIVRE_ToolTip
        cmdImportGFCUIVREButton.Enabled = True
        cmdImportGFCUIVREButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportGFCUIVRE"

        'PE100 PN10
        Dim cmdImportPE100PN10Item As PushButtonData = New PushButtonData("BtnImportPE100PN10", My.Resources.Resources.Rb_CmdImportPE100PN10_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportPE100PN10")
        ' PE100 PN10 entry, with the PE100_32x32 image.
        Dim cmdImportPE100PN10Button As PushButton = grpImportSystem.AddPushButton(cmdImportPE100PN10Item)
        cmdImportPE100PN10Button.LargeImage = My.Resources.Resources.PE100_32x32.ToBitmapImage
        cmdImportPE100PN10Button.ToolTip = My.Resources.Resources.Rb_CmdImportPE100PN10_ToolTip
        cmdImportPE100PN10Button.Enabled = True
        cmdImportPE100PN10Button.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportPE100PN10"

        'PE100 PN16
        Dim cmdImportPE100PN16Item As PushButtonData = New PushButtonData("BtnImportPE100PN16", My.Resources.Resources.Rb_CmdImportPE100PN16_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportPE100PN16")
        Dim cmdImportPE100PN16Button As PushButton = grpImportSystem.AddPushButton(cmdImportPE100PN16Item)
        ' Same icon as the PE100 PN10 entry; the label and tooltip distinguish the two.
        cmdImportPE100PN16Button.LargeImage = My.Resources.Resources.PE100_32x32.ToBitmapImage
        cmdImportPE100PN16Button.ToolTip = My.Resources.Resources.Rb_CmdImportPE100PN16_ToolTip
        cmdImportPE100PN16Button.Enabled = True
        cmdImportPE100PN16Button.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportPE100PN16"

        'SPX 
        Dim cmdImportSpxItem As PushButtonData = New PushButtonData("BtnImportSPX", My.Resources.Resources.Rb_CmdImportSANIPEX_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportSPX")
        ' The label and tooltip resources use SANIPEX while the class is CmdImportSPX. Only the
        ' class string decides what runs.
        Dim cmdImportSpxButton As PushButton = grpImportSystem.AddPushButton(cmdImportSpxItem)
        cmdImportSpxButton.LargeImage = My.Resources.Resources.SPX_32x32.ToBitmapImage
        cmdImportSpxButton.ToolTip = My.Resources.Resources.Rb_CmdImportSANIPEX_ToolTip
        cmdImportSpxButton.Enabled = True
        cmdImportSpxButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportSPX"

        'Spiro   R/S/U/M/V2
        Dim cmdImportSpiroItem As PushButtonData = New PushButtonData("BtnImportSpiro", My.Resources.Resources.Rb_CmdImportSPIRO_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportSPIRO")
        ' Last entry of the import pulldown.
        Dim cmdImportSpiroButton As PushButton = grpImportSystem.AddPushButton(cmdImportSpiroItem)
        cmdImportSpiroButton.LargeImage = My.Resources.Resources.Spiro_32x32.ToBitmapImage
        cmdImportSpiroButton.ToolTip = My.Resources.Resources.Rb_CmdImportSPIRO_ToolTip
        cmdImportSpiroButton.Enabled = True
        cmdImportSpiroButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportSPIRO"

    End Sub

    ''' <summary>
    ''' Import utilities pulldown on the same import panel, placed to the right of the import
    ''' pulldown.
    ''' </summary>
    Private Shared Sub AddPulldownButtonGroup_ImportSystemUtils(panel As RibbonPanel, AddinVersion As String)

        ' Second import pulldown, internal name GrpImportSystemUtils.
        Dim grpImportSystemUtils_Data As PulldownButtonData = New PulldownButtonData("GrpImportSystemUtils", My.Resources.Resources.Rb_ImportSystemUtils_Grp & vbCrLf & My.Resources.Resources.Rb_ImportSystemUtils_Grp_1)
        grpImportSystemUtils_Data.LargeImage = My.Resources.Resources.ImportSystemUtils.ToBitmapImage
        grpImportSystemUtils_Data.ToolTip = My.Resources.Resources.Rb_ImportSystemUtils_Grp_TooTip
        ' Help is set on the data object before AddItem.
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        grpImportSystemUtils_Data.SetContextualHelp(contextHelp)
        ' Placed to the right of the import pulldown because it is added after it.
        Dim grpImportSystemUtils As PulldownButton = TryCast(panel.AddItem(grpImportSystemUtils_Data), PulldownButton)

        'Setting
        Dim cmdPreferenceImportSystemSettingsItem As PushButtonData = New PushButtonData("BtnPreferenceImportSystem", My.Resources.Resources.Rb_CmdPreferenceImportSystem_Settings_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdPreferenceImportSystem")
        ' The same settings command as the top entry of the import pulldown, here as the top entry
        ' of the utilities dropdown.
        Dim cmdPreferenceImportSystemSettingsButton As PushButton = grpImportSystemUtils.AddPushButton(cmdPreferenceImportSystemSettingsItem)
        cmdPreferenceImportSystemSettingsButton.LargeImage = My.Resources.Resources.Setting.ToBitmapImage
        cmdPreferenceImportSystemSettingsButton.ToolTip = My.Resources.Resources.Rb_CmdPreferenceImportSystem_Settings_ToolTip
        cmdPreferenceImportSystemSettingsButton.Enabled = True
        cmdPreferenceImportSystemSettingsButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdPreferenceImportSystem"

        'ETI
        Dim cmdImport2DETIItem As PushButtonData = New PushButtonData("BtnImport2DETI", My.Resources.Resources.Rb_CmdImport2DETI_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImport2DETI")
        ' Second entry and the last one above the separator.
        Dim cmdImport2DETIButton As PushButton = grpImportSystemUtils.AddPushButton(cmdImport2DETIItem)
        cmdImport2DETIButton.LargeImage = My.Resources.Resources.Import2DETI.ToBitmapImage
        cmdImport2DETIButton.ToolTip = My.Resources.Resources.Rb_CmdImport2DETI_ToolTip
        cmdImport2DETIButton.Enabled = True
        cmdImport2DETIButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImport2DETI"

        'separator 
        grpImportSystemUtils.AddSeparator()

        'imports Jacob raccord Grip
        Dim cmdImportJRGItem As PushButtonData = New PushButtonData("BtnImportJRG", My.Resources.Resources.Rb_CmdImportJRG_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportJRG")
        ' First of the three entries after the separator.
        Dim cmdImportJRGButton As PushButton = grpImportSystemUtils.AddPushButton(cmdImportJRGItem)
        cmdImportJRGButton.LargeImage = My.Resources.Resources.Rb_CmdImportJRG.ToBitmapImage
        cmdImportJRGButton.ToolTip = My.Resources.Resources.Rb_CmdImportJRG_ToolTip
        cmdImportJRGButton.Enabled = True
        cmdImportJRGButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportJRG"

        'imports BELRIRIX
        Dim cmdImportBELRIRIXItem As PushButtonData = New PushButtonData("BtnImportBELRIRIX", My.Resources.Resources.Rb_CmdImportBELRIRIX_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportBELRIRIX")
        Dim cmdImportBELRIRIXButton As PushButton = grpImportSystemUtils.AddPushButton(cmdImportBELRIRIXItem)
        ' Uses the Rb_CmdPlumbingFixturePct image rather than a resource named after its command.
        cmdImportBELRIRIXButton.LargeImage = My.Resources.Resources.Rb_CmdPlumbingFixturePct.ToBitmapImage
        cmdImportBELRIRIXButton.ToolTip = My.Resources.Resources.Rb_CmdImportBELRIRIX_ToolTip
        cmdImportBELRIRIXButton.Enabled = True
        cmdImportBELRIRIXButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportBELRIRIX"

        'share
        Dim cmdImportSHAREItem As PushButtonData = New PushButtonData("BtnImportSHARED", My.Resources.Resources.Rb_CmdImportShared_Btn, m_FullAssemblyName_Preference, "Gravity.API.RoutingPreference.Tools.CmdImportShared")
        ' The local variable is named cmdImportSHAREddButton; the entry's class is
        ' CmdImportShared.
        Dim cmdImportSHAREddButton As PushButton = grpImportSystemUtils.AddPushButton(cmdImportSHAREItem)
        cmdImportSHAREddButton.LargeImage = My.Resources.Resources.Rb_CmdUpdateSharedFamilies.ToBitmapImage
        cmdImportSHAREddButton.ToolTip = My.Resources.Resources.Rb_CmdImportShared_ToolTip
        cmdImportSHAREddButton.Enabled = True
        cmdImportSHAREddButton.AvailabilityClassName = "Gravity.API.RoutingPreference.Tools.CmdImportShared"

    End Sub

    'external libraries browser
    '-----------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_LoadFamilies(panel As RibbonPanel, AddinVersion As String)

        ' Family-loading pulldown: the external browser, a separator, then two list commands. All
        ' three come from the ExternalFamilyBrowser DLL.
        Dim grpLoadFamilies_Data As PulldownButtonData = New PulldownButtonData("GrpLoadFamilies", My.Resources.Resources.Rb_LoadFamilies_Grp & vbCrLf & My.Resources.Resources.Rb_LoadFamilies_Grp_1)
        grpLoadFamilies_Data.LargeImage = My.Resources.Resources.LoadExternalFamilies.ToBitmapImage
        grpLoadFamilies_Data.ToolTip = My.Resources.Resources.Rb_LoadFamilies_Grp_ToolTip
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://www.addin-docs.example")
        grpLoadFamilies_Data.SetContextualHelp(contextHelp)
        ' Third and last pulldown of the import panel.
        Dim grpLoadFamilies As PulldownButton = TryCast(panel.AddItem(grpLoadFamilies_Data), PulldownButton)

        ' Built from m_FullAssemblyName_ExternalFamilyBrower, with a class string under
        ' Gravity.API.ExternalFamilyBrowser.
        Dim cmdOpenExternalFamilyExplorerItem As PushButtonData = New PushButtonData("BtnOpenExternalFamilyExplorer", My.Resources.Resources.Rb_CmdExternalFamilyBrowerLoadSystem_Btn, m_FullAssemblyName_ExternalFamilyBrower, "Gravity.API.ExternalFamilyBrowser.CmdOpenExternalFamilyExplorer")
        Dim cmdOpenExternalFamilyExplorerButton As PushButton = grpLoadFamilies.AddPushButton(cmdOpenExternalFamilyExplorerItem)
        cmdOpenExternalFamilyExplorerButton.LargeImage = My.Resources.Resources.ExternalExplorer.ToBitmapImage
        cmdOpenExternalFamilyExplorerButton.ToolTip = My.Resources.Resources.Rb_CmdExternalFamilyBrowerLoadSystem_ToolTip
        cmdOpenExternalFamilyExplorerButton.Enabled = True
        cmdOpenExternalFamilyExplorerButton.AvailabilityClassName = "Gravity.API.ExternalFamilyBrowser.CmdOpenExternalFamilyExplorer"

        ' Separates the external browser from the two list commands.
        grpLoadFamilies.AddSeparator()

        ' First list entry, CmdLoadTempList.
        Dim cmdLoadTempListItem As PushButtonData = New PushButtonData("BtnLoadTempList", My.Resources.Resources.Rb_CmdLoadTempListe_Btn, m_FullAssemblyName_ExternalFamilyBrower, "Gravity.API.ExternalFamilyBrowser.CmdLoadTempList")
        Dim cmdLoadTempListButton As PushButton = grpLoadFamilies.AddPushButton(cmdLoadTempListItem)
        cmdLoadTempListButton.LargeImage = My.Resources.Resources.LoadTempList.ToBitmapImage
        cmdLoadTempListButton.ToolTip = My.Resources.Resources.Rb_CmdLoadTempListe_ToolTip
        cmdLoadTempListButton.Enabled = True
        cmdLoadTempListButton.AvailabilityClassName = "Gravity.API.ExternalFamilyBrowser.CmdLoadTempList"

        ' Last entry, CmdLoadCustomList.
        Dim cmdLoadCustomListItem As PushButtonData = New PushButtonData("BtnLoadCustomList", My.Resources.Resources.Rb_CmdLoadCustomList_Btn, m_FullAssemblyName_ExternalFamilyBrower, "Gravity.API.ExternalFamilyBrowser.CmdLoadCustomList")
        Dim cmdLoadCustomListButton As PushButton = grpLoadFamilies.AddPushButton(cmdLoadCustomListItem)
        cmdLoadCustomListButton.LargeImage = My.Resources.Resources.LoadCustomList.ToBitmapImage
        cmdLoadCustomListButton.ToolTip = My.Resources.Resources.Rb_CmdLoadCustomList_ToolTip
        cmdLoadCustomListButton.Enabled = True
        cmdLoadCustomListButton.AvailabilityClassName = "Gravity.API.ExternalFamilyBrowser.CmdLoadCustomList"

    End Sub

    'various ulilities 
    '----------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_VariousUtility(panel As RibbonPanel)

        ' Miscellaneous tools. Entries come from four DLLs (FileUpgrader, ExternalFilesUpgrader,
        ' main Gravity and DataExtention), so each file must be deployed beside the main assembly.
        Dim grpPulldown As PulldownButtonData = New PulldownButtonData("GrpVariousUtility", My.Resources.Resources.Rb_VariousUtility_Grp & vbCrLf & My.Resources.Resources.Rb_VariousUtility_Grp1)
        grpPulldown.LargeImage = My.Resources.Resources.ToolsBox.ToBitmapImage
        grpPulldown.ToolTip = My.Resources.Resources.Rb_VariousUtility_Grp_ToolTip
        ' Only item on the utilities panel.
        Dim pulldownButton As PulldownButton = TryCast(panel.AddItem(grpPulldown), PulldownButton)

        ' Top entry, with a two-line label built from two resources.
        Dim cmdFileUpgraderItem As PushButtonData = New PushButtonData("BtnFileUpgrader", My.Resources.Resources.Rb_CmdFileUpgrader_Btn & vbCrLf & My.Resources.Resources.Rb_CmdFileUpgrader_Btn1, m_FullAssemblyName_FileUpgrader, "Gravity.API.FileUpgrader.CmdFileUpgrader")
        Dim cmdFileUpgraderButton As PushButton = pulldownButton.AddPushButton(cmdFileUpgraderItem)
        cmdFileUpgraderButton.LargeImage = My.Resources.Resources.FileUpgrader.ToBitmapImage
        cmdFileUpgraderButton.ToolTip = My.Resources.Resources.Rb_CmdFileUpgrader_ToolTip
        cmdFileUpgraderButton.Enabled = True
        cmdFileUpgraderButton.AvailabilityClassName = "Gravity.API.FileUpgrader.CmdFileUpgrader"
        ' Help is set on the live button after AddPushButton.
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://addin-docs.example/Help/Help-FilesUpgrade-low.html")
        cmdFileUpgraderButton.SetContextualHelp(contextHelp)

        ' The class namespace is Gravity.API.FilesUpgrader, although the file is
        ' Gravity.API.ExternalFilesUpgrader.dll.
        Dim cmdFilesUpgraderNewItem As PushButtonData = New PushButtonData("BtnFilesUpgrader", My.Resources.Resources.Rb_CmdFilesUpgrader_Btn & vbCrLf & My.Resources.Resources.Rb_CmdFilesUpgrader_Btn1, m_FullAssemblyName_FilesUpgrader, "Gravity.API.FilesUpgrader.CmdFilesUpgrader")
        ' Placed directly under CmdFileUpgrader, with no separator between the two upgrader
        ' entries.
        Dim cmdFilesUpgraderNewButton As PushButton = pulldownButton.AddPushButton(cmdFilesUpgraderNewItem)
        cmdFilesUpgraderNewButton.LargeImage = My.Resources.Resources.FilesUpgrader_32x32.ToBitmapImage
        cmdFilesUpgraderNewButton.ToolTip = My.Resources.Resources.Rb_CmdFilesUpgrader_ToolTip
        cmdFilesUpgraderNewButton.Enabled = True
        cmdFilesUpgraderNewButton.AvailabilityClassName = "Gravity.API.FilesUpgrader.CmdFilesUpgrader"
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://addin-docs.example/Help/Help-FilesUpgraderNew-low.html")
        cmdFilesUpgraderNewButton.SetContextualHelp(contextHelp)

        ' Separates the two upgrader entries from the image preview.
        pulldownButton.AddSeparator()

        ' Image preview entry, alone between two separators.
        Dim cmdPreviewImageNewItem As PushButtonData = New PushButtonData("BtnPreviewImage", My.Resources.Resources.Rb_CmdPreviewImage_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPreviewImage_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPreviewImage")
        Dim cmdPreviewImageNewButton As PushButton = pulldownButton.AddPushButton(cmdPreviewImageNewItem)
        cmdPreviewImageNewButton.LargeImage = My.Resources.Resources.ImagePreview.ToBitmapImage
        cmdPreviewImageNewButton.ToolTip = My.Resources.Resources.Rb_CmdPreviewImage_ToolTip
        cmdPreviewImageNewButton.Enabled = True
        cmdPreviewImageNewButton.AvailabilityClassName = "Gravity.API.CmdPreviewImage"

        ' Separator before the two cleanup entries.
        pulldownButton.AddSeparator()

        ' First cleanup entry, CmdFilesCleaner, taken from m_FullAssemblyName_Gravity.
        Dim cmdOpenFilesCleanerItem As PushButtonData = New PushButtonData("BtnOpenFilesCleaner", My.Resources.Resources.Rb_CmdFilesCleaner_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdFilesCleaner")
        Dim cmdOpenFilesCleanerButton As PushButton = pulldownButton.AddPushButton(cmdOpenFilesCleanerItem)
        cmdOpenFilesCleanerButton.LargeImage = My.Resources.Resources.FilesCleaner.ToBitmapImage
        cmdOpenFilesCleanerButton.ToolTip = My.Resources.Resources.Rb_CmdFilesCleaner_ToolTip
        cmdOpenFilesCleanerButton.Enabled = True
        cmdOpenFilesCleanerButton.AvailabilityClassName = "Gravity.API.CmdFilesCleaner"
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://addin-docs.example")
        cmdOpenFilesCleanerButton.SetContextualHelp(contextHelp)

        ' The only command of this tab taken from the DataExtention DLL.
        Dim cmdPurgeSchemasItem As PushButtonData = New PushButtonData("BtnPurgeSchemas", My.Resources.Resources.Rb_CmdPurgeSchemas_Btn, m_FullAssemblyName_DataExtention, "Gravity.API.DataExtention.CmdPurgeSchemas")
        Dim cmdPurgeSchemasButton As PushButton = pulldownButton.AddPushButton(cmdPurgeSchemasItem)
        cmdPurgeSchemasButton.LargeImage = My.Resources.Resources.SchemasCleaner.ToBitmapImage
        cmdPurgeSchemasButton.ToolTip = My.Resources.Resources.Rb_CmdPurgeSchemas_ToolTip
        cmdPurgeSchemasButton.Enabled = True
        cmdPurgeSchemasButton.AvailabilityClassName = "Gravity.API.DataExtention.CmdPurgeSchemas"

        ' Separator before the bottom entry.
        pulldownButton.AddSeparator()

        ' Bottom entry, the window-size command.
        Dim cmdWindowSizeItem As PushButtonData = New PushButtonData("BtnWindowSize", My.Resources.Resources.Rb_CmdWindowSize_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdWindowSize")
        Dim cmdWindowSizeButton As PushButton = pulldownButton.AddPushButton(cmdWindowSizeItem)
        cmdWindowSizeButton.LargeImage = My.Resources.Resources.WindowReSize.ToBitmapImage
        cmdWindowSizeButton.ToolTip = My.Resources.Resources.Rb_CmdWindowSize_ToolTip
        cmdWindowSizeButton.Enabled = True
        cmdWindowSizeButton.AvailabilityClassName = "Gravity.API.CmdWindowSize"

    End Sub

    'place fitting
    '-----------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_PlaceFittings(panel As RibbonPanel)

        ' Pipe fittings pulldown. Its caption resources are shared with the duct pulldown added
        ' next, so the two are told apart by icon and internal name.
        Dim grpPlaceFittings_Data As PulldownButtonData = New PulldownButtonData("GrpPlaceFittings", My.Resources.Resources.Rb_PlaceFittings_Grp & vbCrLf & My.Resources.Resources.Rb_PlaceFittings_Grp_1)
        ' The Rb_CmdPlaceFitting image marks the pipe pulldown; the duct pulldown uses
        ' Rb_CmdPlaceDuctFitting.
        grpPlaceFittings_Data.LargeImage = My.Resources.Resources.Rb_CmdPlaceFitting.ToBitmapImage
        grpPlaceFittings_Data.ToolTip = My.Resources.Resources.Rb_PlaceFittings_ToolTip
        ' First pulldown of the fittings panel, to the right of the two push buttons added earlier
        ' in AddUIPanels.
        Dim grpPlaceFittings As PulldownButton = TryCast(panel.AddItem(grpPlaceFittings_Data), PulldownButton)

        ' Top entry. It gets no plain ToolTip; the rich tooltip below covers it.
        Dim CmdPlaceFittingAndConnectItem As PushButtonData = New PushButtonData("BtnPlaceFittingAndConnect", My.Resources.Resources.Rb_CmdPlacePipeFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceFittingAndConnect")
        Dim CmdPlaceFittingAndConnectButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceFittingAndConnectItem)
        CmdPlaceFittingAndConnectButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceFittingAndConnect.ToBitmapImage
        CmdPlaceFittingAndConnectButton.Enabled = True
        CmdPlaceFittingAndConnectButton.AvailabilityClassName = "Gravity.API.CmdPlaceFittingAndConnect"
        ' The With block sets the four tooltip parts. ExpandedContent is five resources on five
        ' lines.
        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_3 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_4
            ' Each ExpandedVideo names a file in the Videos folder. The Uri is built even when the
            ' file is absent.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlaceFitting-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlaceFittingAndConnectButton, toolTip)


        ' Not-connected variant, second entry of the dropdown.
        Dim CmdPlaceFittingNotConnectItem As PushButtonData = New PushButtonData("BtnPlaceFittingNotConnect", My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceFittingNotConnect")
        Dim CmdPlaceFittingNotConnectButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceFittingNotConnectItem)
        CmdPlaceFittingNotConnectButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceFittingNotConnect.ToBitmapImage
        CmdPlaceFittingNotConnectButton.Enabled = True
        CmdPlaceFittingNotConnectButton.AvailabilityClassName = "Gravity.API.CmdPlaceFittingNotConnect"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content
            ' ExpandedContent uses the _Content_1 to _Content_5 resources, while Content uses the
            ' unsuffixed key.
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_2 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_3 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_4 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_5
            ' The not-connected variant has its own video, with the Nc suffix.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlaceFittingNc-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlaceFittingNotConnectButton, toolTip)

        ' Separator before the union, tee and cross entries.
        grpPlaceFittings.AddSeparator()

        ' The first of the four entries below the separator, with a two-line label.
        Dim CmdPlaceUnionFittingItem As PushButtonData = New PushButtonData("BtnPlaceUnionFitting", My.Resources.Resources.Rb_CmdPlacePipeUnionFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeUnionFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceUnionFitting")
        Dim CmdPlaceUnionFittingButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceUnionFittingItem)
        With CmdPlaceUnionFittingButton
            .LargeImage = My.Resources.Resources.Rb_CmdPlaceUnionFitting.ToBitmapImage
            ' Plain multi-line ToolTip: the double vbCrLf leaves a blank line between the first
            ' resource and the next two.
            .ToolTip = My.Resources.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip_2
            .Enabled = True
            .AvailabilityClassName = "Gravity.API.CmdPlaceUnionFitting"
        End With

        ' Plural unions entry.
        Dim CmdPlaceUnionsFittingItem As PushButtonData = New PushButtonData("BtnPlaceUnionsFitting", My.Resources.Resources.Rb_CmdPlaceUnionsFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceUnionsFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceUnionsFitting")
        Dim CmdPlaceUnionsFittingButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceUnionsFittingItem)
        CmdPlaceUnionsFittingButton.LargeImage = My.Resources.Resources.Rb_PlaceUnionsFitting.ToBitmapImage
        ' The double vbCrLf leaves a blank line between the two resources.
        CmdPlaceUnionsFittingButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceUnionsFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceUnionsFitting_ToolTip_1
        CmdPlaceUnionsFittingButton.Enabled = True
        CmdPlaceUnionsFittingButton.AvailabilityClassName = "Gravity.API.CmdPlaceUnionsFitting"

        ' The variable names say Branche, but the class is CmdPlaceTeeFitting.
        Dim CmdPlaceBrancheFittingItem As PushButtonData = New PushButtonData("BtnPlaceTeeFitting", My.Resources.Resources.Rb_CmdPlaceTeeFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceTeeFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceTeeFitting")
        Dim CmdPlaceBrancheFittingButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceBrancheFittingItem)
        CmdPlaceBrancheFittingButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceTeeFitting.ToBitmapImage
        CmdPlaceBrancheFittingButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceTeeFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceTeeFitting_ToolTip_1
        CmdPlaceBrancheFittingButton.Enabled = True
        CmdPlaceBrancheFittingButton.AvailabilityClassName = "Gravity.API.CmdPlaceTeeFitting"

        ' The second label resource is Rb_CmdPlaceCrossFitting_Btn1, with no underscore before the
        ' digit, and must be written exactly so.
        Dim CmdPlaceCrossFittingItem As PushButtonData = New PushButtonData("BtnPlaceCrossFitting", My.Resources.Resources.Rb_CmdPlaceCrossFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceCrossFitting_Btn1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceCrossFitting")
        Dim CmdPlaceCrossFittingButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceCrossFittingItem)
        CmdPlaceCrossFittingButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceCrossFitting.ToBitmapImage
        CmdPlaceCrossFittingButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceCrossFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceCrossFitting_ToolTip_1
        CmdPlaceCrossFittingButton.Enabled = True
        CmdPlaceCrossFittingButton.AvailabilityClassName = "Gravity.API.CmdPlaceCrossFitting"

    End Sub

    'place ducts
    '-----------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_PlaceDucts(panel As RibbonPanel)

        ' Duct counterpart of the fitting pulldown, with the same captions and tooltip but a
        ' different icon and the internal name GrpPlaceDucts.
        Dim grpPlaceFittings_Data As PulldownButtonData = New PulldownButtonData("GrpPlaceDucts", My.Resources.Resources.Rb_PlaceFittings_Grp & vbCrLf & My.Resources.Resources.Rb_PlaceFittings_Grp_1)
        grpPlaceFittings_Data.LargeImage = My.Resources.Resources.Rb_CmdPlaceDuctFitting.ToBitmapImage
        grpPlaceFittings_Data.ToolTip = My.Resources.Resources.Rb_PlaceFittings_ToolTip
        ' Second pulldown of the fittings panel.
        Dim grpPlaceFittings As PulldownButton = TryCast(panel.AddItem(grpPlaceFittings_Data), PulldownButton)

        ' The variable names keep the Fitting wording; the class is CmdPlaceDuctAndConnect.
        Dim CmdPlaceDuctFittingAndConnectItem As PushButtonData = New PushButtonData("BtnPlaceDuctAndConnect", My.Resources.Resources.Rb_CmdPlaceDuctFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceDuctAndConnect")
        Dim CmdPlaceDuctFittingAndConnectButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceDuctFittingAndConnectItem)
        CmdPlaceDuctFittingAndConnectButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceDuctAndConnect.ToBitmapImage
        CmdPlaceDuctFittingAndConnectButton.Enabled = True
        CmdPlaceDuctFittingAndConnectButton.AvailabilityClassName = "Gravity.API.CmdPlaceDuctAndConnect"

        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            ' The title key Rb_CmdPlaceDuct_ToolTip_Title is also used by the PlaceDuct entry in
            ' AddPulldownButtonGroup_DuctUtils, so editing that resource changes both tooltips.
            .Title = My.Resources.Resources.Rb_CmdPlaceDuct_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_3 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_4
            ' Same video file as the PlaceDuct entry in the duct utilities pulldown.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlaceDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlaceDuctFittingAndConnectButton, toolTip)

        Dim CmdPlaceDuctFittingNotConnectItem As PushButtonData = New PushButtonData("BtnPlaceDuctNotConnect", My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceDuctNotConnect")
        Dim CmdPlaceDuctFittingNotConnectButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceDuctFittingNotConnectItem)
        CmdPlaceDuctFittingNotConnectButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceDuctNotConnect.ToBitmapImage
        CmdPlaceDuctFittingNotConnectButton.Enabled = True
        CmdPlaceDuctFittingNotConnectButton.AvailabilityClassName = "Gravity.API.CmdPlaceDuctNotConnect"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_2 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_3 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_4 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_5
            ' The Nc video of the not-connected duct variant.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlaceDuctNc-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlaceDuctFittingNotConnectButton, toolTip)

        ' Separator before the union, tee and cross entries for ducts.
        grpPlaceFittings.AddSeparator()

        ' Union entry with its own duct label resources.
        Dim CmdPlaceUnionDuctItem As PushButtonData = New PushButtonData("BtnPlaceUnionDuct", My.Resources.Resources.Rb_CmdPlaceDuctUnionFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctUnionFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceUnionDuct")
        Dim CmdPlaceUnionDuctButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceUnionDuctItem)
        With CmdPlaceUnionDuctButton
            .LargeImage = My.Resources.Resources.Rb_CmdPlaceUnionDuct.ToBitmapImage
            .ToolTip = My.Resources.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip_1 & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip_2
            .Enabled = True
            .AvailabilityClassName = "Gravity.API.CmdPlaceUnionDuct"
        End With

        ' Duct entries reuse the pipe-fitting label and tooltip resources; only the class string
        ' and icon differ.
        Dim CmdPlaceUnionsDuctItem As PushButtonData = New PushButtonData("BtnPlaceUnionsDuct", My.Resources.Resources.Rb_CmdPlaceUnionsFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceUnionsFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceUnionsDuct")
        Dim CmdPlaceUnionsDuctButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceUnionsDuctItem)
        CmdPlaceUnionsDuctButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceUnionsDuct.ToBitmapImage
        CmdPlaceUnionsDuctButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceUnionsFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceUnionsFitting_ToolTip_1
        CmdPlaceUnionsDuctButton.Enabled = True
        CmdPlaceUnionsDuctButton.AvailabilityClassName = "Gravity.API.CmdPlaceUnionsDuct"

        Dim CmdPlaceBrancheDuctItem As PushButtonData = New PushButtonData("BtnPlaceTeeDuct", My.Resources.Resources.Rb_CmdPlaceTeeFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdPlaceTeeFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceTeeDuct")
        Dim CmdPlaceBrancheDuctButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceBrancheDuctItem)
        CmdPlaceBrancheDuctButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceTeeDuct.ToBitmapImage
        CmdPlaceBrancheDuctButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceTeeFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceTeeFitting_ToolTip_1
        CmdPlaceBrancheDuctButton.Enabled = True
        CmdPlaceBrancheDuctButton.AvailabilityClassName = "Gravity.API.CmdPlaceTeeDuct"

        ' The second label line is a fixed French string, so this caption line does not follow the
        ' resource language.
        Dim CmdPlaceCrossDuctItem As PushButtonData = New PushButtonData("BtnPlaceCrossDuct", My.Resources.Resources.Rb_CmdPlaceCrossFitting_Btn & vbCrLf & "Croix...", m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceCrossDuct")
        Dim CmdPlaceCrossDuctButton As PushButton = grpPlaceFittings.AddPushButton(CmdPlaceCrossDuctItem)
        CmdPlaceCrossDuctButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceCrossDuct.ToBitmapImage
        CmdPlaceCrossDuctButton.ToolTip = My.Resources.Resources.Rb_CmdPlaceCrossFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Resources.Rb_CmdPlaceCrossFitting_ToolTip_1
        CmdPlaceCrossDuctButton.Enabled = True
        CmdPlaceCrossDuctButton.AvailabilityClassName = "Gravity.API.CmdPlaceCrossDuct"

    End Sub

    '---------------------------------------------------------------------
    'outils de placement de tubulures (pipe)
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_PipeUtils(panel As RibbonPanel)

        ' Pipe tools: insert, insert between two pipes, place, extend and change length, each with
        ' a rich tooltip.
        Dim grpPipeUtils_Data As PulldownButtonData = New PulldownButtonData("GrpPipeUtils", My.Resources.Resources.Rb_PipeUtils_Grp & vbCrLf & My.Resources.Resources.Rb_PipeUtils_Grp_1)
        grpPipeUtils_Data.LargeImage = My.Resources.Resources.Rb_CmdPipesUtils.ToBitmapImage
        grpPipeUtils_Data.ToolTip = My.Resources.Resources.Rb_PipeUtils_ToolTip
        ' Third pulldown on the fittings panel.
        Dim grpPipeUtils As PulldownButton = TryCast(panel.AddItem(grpPipeUtils_Data), PulldownButton)

        'insert
        '------------------------------------------------
        Dim CmdInsertPipeItem As PushButtonData = New PushButtonData("BtnInsertPipe", My.Resources.Resources.Rb_CmdInsertPipe_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdInsertPipe")
        ' Top entry.
        Dim CmdInsertPipeButton As PushButton = grpPipeUtils.AddPushButton(CmdInsertPipeItem)
        CmdInsertPipeButton.LargeImage = My.Resources.Resources.InsertPipe.ToBitmapImage
        CmdInsertPipeButton.Enabled = True
        CmdInsertPipeButton.AvailabilityClassName = "Gravity.API.CmdInsertPipe"
        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            ' Two-line title built from two resources.
            .Title = My.Resources.Resources.Rb_CmdInsertPipe_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdInsertPipe_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdInsertPipe_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdInsertPipe_ToolTip_ExpandContent
            ' The file name must match a file in the Videos folder.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdInsertPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdInsertPipeButton, toolTip)

        '----------------------------------
        'insert between two pipe
        '-------------------------------
        Dim cmdInsertBetweenTwoPipeItem As PushButtonData = New PushButtonData("BtnInsertPipeTwoPipe", My.Resources.Resources.Rb_CmdInsertPipeBetweenTwoPipe_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdInsertPipeBetweenTwoPipe")
        ' Image resource Rb_CmdPlacePipeBetweenTwoPipe.
        Dim cmdInsertBetweenTwoPipeButton As PushButton = grpPipeUtils.AddPushButton(cmdInsertBetweenTwoPipeItem)
        cmdInsertBetweenTwoPipeButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipeBetweenTwoPipe.ToBitmapImage
        cmdInsertBetweenTwoPipeButton.Enabled = True
        cmdInsertBetweenTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdInsertPipeBetweenTwoPipe"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Content
            ' No ExpandedVideo for this entry, unlike its neighbours.
            .ExpandedContent = My.Resources.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_ExpandContent
        End With
        SetRibbonButtonToolTip(cmdInsertBetweenTwoPipeButton, toolTip)

        'PlacePipe
        '------------------------------------------------
        Dim CmdPlacePipeItem As PushButtonData = New PushButtonData("BtnPlacePipe", My.Resources.Resources.Rb_CmdPlacePipe_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlacePipe")
        Dim CmdPlacePipeButton As PushButton = grpPipeUtils.AddPushButton(CmdPlacePipeItem)
        CmdPlacePipeButton.LargeImage = My.Resources.Resources.Rb_CmdPlacePipe.ToBitmapImage
        CmdPlacePipeButton.Enabled = True
        CmdPlacePipeButton.AvailabilityClassName = "Gravity.API.CmdPlacePipe"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            ' The title keys are Rb_CmdPlacePipe_ToolTip and Rb_CmdPlacePipe_ToolTip_1, without
            ' the _Title suffix used by the other entries.
            .Title = My.Resources.Resources.Rb_CmdPlacePipe_ToolTip & vbCrLf & My.Resources.Resources.Rb_CmdPlacePipe_ToolTip_1
            .Content = My.Resources.Resources.Rb_CmdPlacePipe_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlacePipe_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlacePipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlacePipeButton, toolTip)

        'ExtendPipeToFitting
        Dim cmdExtendPipeToFittingItem As PushButtonData = New PushButtonData("BtnExtendPipeToFitting", My.Resources.Resources.Rb_CmdExtendPipeToFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExtendPipeToFitting")
        Dim cmdExtendPipeToFittingButton As PushButton = grpPipeUtils.AddPushButton(cmdExtendPipeToFittingItem)
        cmdExtendPipeToFittingButton.LargeImage = My.Resources.Resources.ExtendPipe.ToBitmapImage
        cmdExtendPipeToFittingButton.Enabled = True
        cmdExtendPipeToFittingButton.AvailabilityClassName = "Gravity.API.CmdExtendPipeToFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdExtendPipeToFitting_ToolTip_ExpandContent
            ' The extend entry uses the CmdAdjustPipe video, not a file named after its own class.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAdjustPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdExtendPipeToFittingButton, toolTip)

        'ChangeLengthPipeOrDuct
        Dim cmdChangeLengthPipeItem As PushButtonData = New PushButtonData("BtnChangeLengthPipe", My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdChangeLengthPipeOrDuct")
        Dim cmdChangeLengthPipeButton As PushButton = grpPipeUtils.AddPushButton(cmdChangeLengthPipeItem)
        cmdChangeLengthPipeButton.LargeImage = My.Resources.Resources.ChangeLengthPipe.ToBitmapImage
        cmdChangeLengthPipeButton.Enabled = True
        cmdChangeLengthPipeButton.AvailabilityClassName = "Gravity.API.CmdChangeLengthPipeOrDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdChangeLengthPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdChangeLengthPipeButton, toolTip)

    End Sub

    '---------------------------------------------------------------------
    'outils de placement de tubulures (duct)
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_DuctUtils(panel As RibbonPanel)

        ' Duct tools, mirroring the pipe pulldown entry for entry.
        Dim grpDuctUtils_Data As PulldownButtonData = New PulldownButtonData("GrpDuctUtils", My.Resources.Resources.Rb_DuctUtils_Grp & vbCrLf & My.Resources.Resources.Rb_DuctUtils_Grp_1)
        grpDuctUtils_Data.LargeImage = My.Resources.Resources.DuctsUtils.ToBitmapImage
        grpDuctUtils_Data.ToolTip = My.Resources.Resources.Rb_DuctUtils_ToolTip
        ' Fourth pulldown on the fittings panel.
        Dim grpDuctUtils As PulldownButton = TryCast(panel.AddItem(grpDuctUtils_Data), PulldownButton)

        'insert
        '------------------------------------------------
        Dim CmdInsertDuctItem As PushButtonData = New PushButtonData("BtnInsertDuct", My.Resources.Resources.Rb_CmdInsertDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdInsertDuct")
        Dim CmdInsertDuctButton As PushButton = grpDuctUtils.AddPushButton(CmdInsertDuctItem)
        CmdInsertDuctButton.LargeImage = My.Resources.Resources.InsertDuct.ToBitmapImage
        CmdInsertDuctButton.Enabled = True
        CmdInsertDuctButton.AvailabilityClassName = "Gravity.API.CmdInsertDuct"
        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdInsertDuct_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdInsertDuct_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdInsertDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdInsertDuct_ToolTip_ExpandContent
            ' The video for the duct insert entry.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdInsertDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdInsertDuctButton, toolTip)

        '----------------------------------
        'insert between two duct
        '-------------------------------
        Dim cmdInsertBetweenTwoDuctItem As PushButtonData = New PushButtonData("BtnInsertDuctTwoDuct", My.Resources.Resources.Rb_CmdInsertDuctBetweenTwoDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdInsertDuctBetweenTwoDuct")
        Dim cmdInsertBetweenTwoDuctButton As PushButton = grpDuctUtils.AddPushButton(cmdInsertBetweenTwoDuctItem)
        cmdInsertBetweenTwoDuctButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceDuctBetweenTwoPipe.ToBitmapImage
        cmdInsertBetweenTwoDuctButton.Enabled = True
        cmdInsertBetweenTwoDuctButton.AvailabilityClassName = "Gravity.API.CmdInsertDuctBetweenTwoDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_ExpandContent
        End With
        ' No video is set for this entry.
        SetRibbonButtonToolTip(cmdInsertBetweenTwoDuctButton, toolTip)

        'PlaceDuct
        '------------------------------------------------
        Dim CmdPlacePipeItem As PushButtonData = New PushButtonData("BtnPlaceDuct", My.Resources.Resources.Rb_CmdPlaceDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdPlaceDuct")
        Dim CmdPlacePipeButton As PushButton = grpDuctUtils.AddPushButton(CmdPlacePipeItem)
        CmdPlacePipeButton.LargeImage = My.Resources.Resources.Rb_CmdPlaceDuct.ToBitmapImage
        CmdPlacePipeButton.Enabled = True
        CmdPlacePipeButton.AvailabilityClassName = "Gravity.API.CmdPlaceDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdPlaceDuct_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdPlaceDuct_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdPlaceDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdPlaceDuct_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdPlaceDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(CmdPlacePipeButton, toolTip)

        'ExtendDuctToFitting
        Dim cmdExtendDuctToFittingItem As PushButtonData = New PushButtonData("BtnExtendDuctToFitting", My.Resources.Resources.Rb_CmdExtendDuctToFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdExtendDuctToFitting")
        Dim cmdExtendDuctToFittingButton As PushButton = grpDuctUtils.AddPushButton(cmdExtendDuctToFittingItem)
        cmdExtendDuctToFittingButton.LargeImage = My.Resources.Resources.ExtendDuct.ToBitmapImage
        cmdExtendDuctToFittingButton.Enabled = True
        cmdExtendDuctToFittingButton.AvailabilityClassName = "Gravity.API.CmdExtendDuctToFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdExtendDuctToFitting_ToolTip_ExpandContent
            ' As on the pipe side, the extend entry uses the CmdAdjustDuct video.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAdjustDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdExtendDuctToFittingButton, toolTip)

        'ChangeLengthPipeOrDuct
        Dim cmdChangeLengthPipeItem As PushButtonData = New PushButtonData("BtnChangeLengthPipe", My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdChangeLengthPipeOrDuct")
        Dim cmdChangeLengthPipeButton As PushButton = grpDuctUtils.AddPushButton(cmdChangeLengthPipeItem)
        cmdChangeLengthPipeButton.LargeImage = My.Resources.Resources.ChangeLengthDuct.ToBitmapImage
        cmdChangeLengthPipeButton.Enabled = True
        cmdChangeLengthPipeButton.AvailabilityClassName = "Gravity.API.CmdChangeLengthPipeOrDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title & vbCrLf & My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1
            .Content = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent
            ' Same video as the pipe change-length entry, since both entries run the same class.
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdChangeLengthPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdChangeLengthPipeButton, toolTip)

    End Sub

    '---------------------------------------------------------------------
    'outils de placement de raccords (fitting)
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_FittingsUtils(panel As RibbonPanel)

        ' Fitting tools: change union type, the analyser, cut several fittings and cut one
        ' fitting.
        Dim grpFittingsUtils_Data As PulldownButtonData = New PulldownButtonData("GrpFittingsUtils", My.Resources.Resources.Rb_FittingsUtils_Grp & vbCrLf & My.Resources.Resources.Rb_FittingsUtils_Grp_1)
        grpFittingsUtils_Data.LargeImage = My.Resources.Resources.FittingsUtils.ToBitmapImage
        grpFittingsUtils_Data.ToolTip = My.Resources.Resources.Rb_FittingsUtils_ToolTip
        ' Fifth pulldown on the fittings panel.
        Dim grpFittingsUtils As PulldownButton = TryCast(panel.AddItem(grpFittingsUtils_Data), PulldownButton)

        'change Type Union
        '-----------------------------------------
        Dim cmdChangeTypeUnionItem As PushButtonData = New PushButtonData("BtnChangeTypeUnion", My.Resources.Resources.Rb_CmdChangeTypeUnion_Btn & vbCrLf & My.Resources.Resources.Rb_CmdChangeTypeUnion_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdChangeTypeUnion")
        ' One variable pair serves all four entries; each AddPushButton call creates its own
        ' button.
        Dim cmdRepairUnionFittingDuctAndPipe As PushButton = grpFittingsUtils.AddPushButton(cmdChangeTypeUnionItem)
        cmdRepairUnionFittingDuctAndPipe.LargeImage = My.Resources.Resources.ChangeTypeUnion.ToBitmapImage
        cmdRepairUnionFittingDuctAndPipe.ToolTip = My.Resources.Resources.Rb_CmdChangeTypeUnion_ToolTip
        cmdRepairUnionFittingDuctAndPipe.Enabled = True
        cmdRepairUnionFittingDuctAndPipe.AvailabilityClassName = "Gravity.API.CmdChangeTypeUnion"

        '-----------------------------------------
        'FittingInFittingAnalizer
        '-----------------------------------------
        cmdChangeTypeUnionItem = New PushButtonData("BtnFittingInFittingAnalizer", My.Resources.Resources.Rb_CmdFittingInFittingAnalizer_Btn & vbCrLf & My.Resources.Resources.Rb_CmdFittingInFittingAnalizer_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdFittingInFittingAnalizer")
        ' Second entry, set through a With block.
        cmdRepairUnionFittingDuctAndPipe = grpFittingsUtils.AddPushButton(cmdChangeTypeUnionItem)
        With cmdRepairUnionFittingDuctAndPipe
            .LargeImage = My.Resources.Resources.AnalyseUnions.ToBitmapImage
            .ToolTip = My.Resources.Resources.Rb_CmdFittingInFittingAnalizer_ToolTip
            .Enabled = True
            .AvailabilityClassName = "Gravity.API.CmdFittingInFittingAnalizer"
        End With

        '-----------------------------------------
        'cut Fittings
        '-----------------------------------------
        cmdChangeTypeUnionItem = New PushButtonData("BtnCutFittings", My.Resources.Resources.Rb_CmdCutFittings_Btn & vbCrLf & My.Resources.Resources.Rb_CmdCutFittings_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdCutFittings")
        ' Third entry. It gets no plain ToolTip.
        cmdRepairUnionFittingDuctAndPipe = grpFittingsUtils.AddPushButton(cmdChangeTypeUnionItem)
        cmdRepairUnionFittingDuctAndPipe.LargeImage = My.Resources.Resources.CutFittings.ToBitmapImage
        cmdRepairUnionFittingDuctAndPipe.Enabled = True
        cmdRepairUnionFittingDuctAndPipe.AvailabilityClassName = "Gravity.API.CmdCutFittings"
        ' ExpandedContent is three lines, and no video is set.
        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdCutFittings_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdCutFittings_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent_2
        End With
        SetRibbonButtonToolTip(cmdRepairUnionFittingDuctAndPipe, toolTip)

        '-----------------------------------------
        'cut Fitting
        '-----------------------------------------
        cmdChangeTypeUnionItem = New PushButtonData("BtnCutFitting", My.Resources.Resources.Rb_CmdCutFitting_Btn & vbCrLf & My.Resources.Resources.Rb_CmdCutFitting_Btn_1, m_FullAssemblyName_Gravity, "Gravity.API.CmdCutFitting")
        ' Last entry.
        cmdRepairUnionFittingDuctAndPipe = grpFittingsUtils.AddPushButton(cmdChangeTypeUnionItem)
        cmdRepairUnionFittingDuctAndPipe.LargeImage = My.Resources.Resources.CutFitting.ToBitmapImage
        cmdRepairUnionFittingDuctAndPipe.Enabled = True
        cmdRepairUnionFittingDuctAndPipe.AvailabilityClassName = "Gravity.API.CmdCutFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdCutFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdCutFitting_ToolTip_Content
            ' ExpandedContent is four lines.
            .ExpandedContent = My.Resources.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_3
        End With
        SetRibbonButtonToolTip(cmdRepairUnionFittingDuctAndPipe, toolTip)

    End Sub

    '---------------------------------------------------------------------
    'outils d'alignement de raccords
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_AlignementUtils(panel As RibbonPanel)

        ' Alignment tools: four pipe commands, a separator, then four duct commands. Each has a
        ' rich tooltip and a video.
        Dim grpAlignementUtils_Data As PulldownButtonData = New PulldownButtonData("GrpAlignementUtils", My.Resources.Resources.Rb_AlignementUtils_Grp & vbCrLf & My.Resources.Resources.Rb_AlignementUtils_Grp_1)

        ' The pulldown is drawn with the AlignementUtils image.
        grpAlignementUtils_Data.LargeImage = My.Resources.Resources.AlignementUtils.ToBitmapImage
        grpAlignementUtils_Data.ToolTip = My.Resources.Resources.Rb_AlignementUtils_Grp_ToolTip
        ' Sixth and last pulldown of the fittings panel.
        Dim grpAlignementUtils As PulldownButton = TryCast(panel.AddItem(grpAlignementUtils_Data), PulldownButton)

        'AlignTwoPipe
        '------------------------------------------------
        Dim cmdAlignTwoPipeItem As PushButtonData = New PushButtonData("BtnAlignTwoPipe", My.Resources.Resources.Rb_CmdAlignTwoPipe_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignTwoPipe")
        Dim cmdAlignTwoPipeButton As PushButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignTwoPipe.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignTwoPipe"
        Dim toolTip As New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignTwoPipe_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignTwoPipe_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignTwoPipe_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignTwoPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignFittingToPipe
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtnAlignFittingToPipe", My.Resources.Resources.Rb_CmdAlignFittingToPipe_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignFittingToPipe")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignFittingToPipe.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignFittingToPipe"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignFittingToPipe_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignFittingToPipe_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignFittingToPipe_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignFittingToPipe-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignPipeToFitting
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtnAlignPipeToFitting", My.Resources.Resources.Rb_CmdAlignPipeToFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignPipeToFitting")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignPipeToFitting.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignPipeToFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignPipeToFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignPipeToFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignPipeToFitting_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignPipeToFitting-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignTwoPipeFitting
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtAlignTwoPipeFitting", My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignTwoPipeFitting")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        ' Shares the AlignPipeToFitting icon with the entry above.
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignPipeToFitting.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignTwoPipeFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignTwoPipeFitting-low.mp4"))
        End With
        ' The contextual help is set before the tooltip call; the two settings are independent of
        ' each other.
        Dim contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://addin-docs.example/Help/Help-AlignTwoDuctFitting-low.html")
        cmdAlignTwoPipeButton.SetContextualHelp(contextHelp)
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'separator Pipe/Duct
        '------------------------------------------------------------------
        grpAlignementUtils.AddSeparator()

        'AlignTwoDuct
        cmdAlignTwoPipeItem = New PushButtonData("BtnAlignTwoDuct", My.Resources.Resources.Rb_CmdAlignTwoDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignTwoDuct")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignTwoDuct.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignTwoDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignTwoDuct_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignTwoDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignTwoDuct_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignTwoDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignFittingToDuct
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtnAlignFittingToDuct", My.Resources.Resources.Rb_CmdAlignFittingToDuct_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignFittingToDuct")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignFittingToDuct.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignFittingToDuct"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignFittingToDuct_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignFittingToDuct_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignFittingToDuct_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignFittingToDuct-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignDuctToFitting
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtnAlignDuctToFitting", My.Resources.Resources.Rb_CmdAlignDuctToFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignDuctToFitting")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignDuctToFitting.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignDuctToFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignDuctToFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignDuctToFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignDuctToFitting_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignDuctToFitting-low.mp4"))
        End With
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

        'AlignTwoDuctFitting
        '------------------------------------------------
        cmdAlignTwoPipeItem = New PushButtonData("BtAlignTwoDuctFitting", My.Resources.Resources.Rb_CmdAlignTwoDuctFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdAlignTwoDuctFitting")
        cmdAlignTwoPipeButton = grpAlignementUtils.AddPushButton(cmdAlignTwoPipeItem)
        ' Shares the AlignDuctToFitting icon with the entry above.
        cmdAlignTwoPipeButton.LargeImage = My.Resources.Resources.AlignDuctToFitting.ToBitmapImage
        cmdAlignTwoPipeButton.Enabled = True
        cmdAlignTwoPipeButton.AvailabilityClassName = "Gravity.API.CmdAlignTwoDuctFitting"
        toolTip = New AWIN.RibbonToolTip
        With toolTip
            .Title = My.Resources.Resources.Rb_CmdAlignTwoDuctFitting_ToolTip_Title
            .Content = My.Resources.Resources.Rb_CmdAlignTwoDuctFitting_ToolTip_Content
            .ExpandedContent = My.Resources.Resources.Rb_CmdAlignTwoDuctFitting_ToolTip_ExpandContent
            .ExpandedVideo = New Uri(Path.Combine(m_PathEmbeddedResource, "CmdAlignTwoDuctFitting-low.mp4"))
        End With
        contextHelp = New ContextualHelp(ContextualHelpType.ChmFile, "https://addin-docs.example/Help/Help-AlignTwoDuctFitting-low.html")
        cmdAlignTwoPipeButton.SetContextualHelp(contextHelp)
        SetRibbonButtonToolTip(cmdAlignTwoPipeButton, toolTip)

    End Sub

    '---------------------------------------------------------------------
    'Dimensions tableaux de donnée
    '---------------------------------------------------------------------
    Private Shared Sub AddPulldownButtonGroup_DimTable(panel As RibbonPanel)

        'dimensions
        Dim grpDimTable_Data As PulldownButtonData = New PulldownButtonData("GrpDimTable", My.Resources.Resources.Rb_DimTable_Grp & vbCrLf & My.Resources.Resources.Rb_DimTable_Grp1)
        ' Data-table dimension commands, both from the main Gravity assembly.
        grpDimTable_Data.LargeImage = My.Resources.Resources.DimTable.ToBitmapImage
        grpDimTable_Data.ToolTip = My.Resources.Resources.Rb_DimTable_Grp_ToolTip
        ' Only item on the dimensions panel. This is the first group filled by AddUIPanels, but
        ' the panel's place on the tab is fixed by its creation order.
        Dim grpDimTable As PulldownButton = TryCast(panel.AddItem(grpDimTable_Data), PulldownButton)

        'operation Gaz
        Dim cmdDimGazItem As PushButtonData = New PushButtonData("BtnDimGaz", My.Resources.Resources.Rb_CmdDimGaz_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdDimGaz")
        Dim cmdDimGazButton As PushButton = grpDimTable.AddPushButton(cmdDimGazItem)
        cmdDimGazButton.LargeImage = My.Resources.Resources.DimGazTable.ToBitmapImage
        cmdDimGazButton.ToolTip = My.Resources.Resources.Rb_CmdDimGaz_ToolTip
        cmdDimGazButton.Enabled = True
        cmdDimGazButton.AvailabilityClassName = "Gravity.API.CmdDimGaz"
        ' Visible True is already the default for a new button; this line only makes it explicit.
        cmdDimGazButton.Visible = True

        'Dimme tables fitting
        Dim cmdDimFisItem As PushButtonData = New PushButtonData("BtnDimFis", My.Resources.Resources.Rb_CmdDimFitting_Btn, m_FullAssemblyName_Gravity, "Gravity.API.CmdDimFis")
        Dim cmdDimFisButton As PushButton = grpDimTable.AddPushButton(cmdDimFisItem)
        cmdDimFisButton.LargeImage = My.Resources.Resources.DimTable.ToBitmapImage
        cmdDimFisButton.ToolTip = My.Resources.Resources.Rb_CmdDimFitting_ToolTip
        cmdDimFisButton.Enabled = True
        cmdDimFisButton.AvailabilityClassName = "Gravity.API.CmdDimFis"
        ' Set explicitly to True, like the entry above.
        cmdDimFisButton.Visible = True

    End Sub

    ''' <summary>
    ''' Attaches a rich Autodesk.Windows tooltip (title, content, expanded content, video) to an
    ''' item already on a panel, because the Revit API RibbonItem.ToolTip only takes a string. Call
    ''' it after AddItem, since it needs the live item and not the PushButtonData.
    ''' </summary>
    Private Shared Sub SetRibbonItemToolTip(item As RibbonItem, toolTip As AWIN.RibbonToolTip)

        ' GetRibbonItem is called through the IUIRevitItemConverter interface. The ToolTip set
        ' below goes on the object it returns, not on the Revit API item, so that object must
        ' expose a ToolTip that accepts an AWIN.RibbonToolTip.
        Dim baseElement = CType(New InternalMethodUIRevitItemConverter(), IUIRevitItemConverter).GetRibbonItem(item)

        ' When the converter returns Nothing, the tooltip is dropped without any error. The align
        ' button in AddUIPanels sets no plain ToolTip string, so it would then show no tooltip at
        ' all.
        If (baseElement IsNot Nothing) Then baseElement.ToolTip = toolTip

    End Sub

    ''' <summary>
    ''' Same as SetRibbonItemToolTip, but typed for PushButton. It works for buttons inside a
    ''' pulldown and is used by every pulldown group in this class.
    ''' </summary>
    Private Shared Sub SetRibbonButtonToolTip(item As PushButton, toolTip As AWIN.RibbonToolTip)

        ' A new converter is created on each call and used only through IUIRevitButtonConverter's
        ' GetRibbonButton.
        Dim baseElement = CType(New InternalMethodUIRevitButtonConverter(), IUIRevitButtonConverter).GetRibbonButton(item)

        ' A Nothing result silently leaves the button without the rich tooltip. Every caller of
        ' this method sets no plain ToolTip string on the button, so such a button would end up
        ' with no tooltip at all.
        If (baseElement IsNot Nothing) Then baseElement.ToolTip = toolTip

    End Sub

End Class
