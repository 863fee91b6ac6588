' Lets the user pick an interface language, stores the choice and relabels the ribbon that is
' already built, without restarting Revit. Execute collects the panels of the add-in's ribbon tab
' and shows the language dialog owned by the Revit main window. Only when the dialog returns True
' does it write the language to the registry, then call SetRibbonLang for panel titles and
' SetRibbonItem for button captions and tooltips. Both updaters first switch the current thread's
' culture, because every My.Resources string they read is resolved against it. Rich tooltips go
' through SetRibbonItemToolTip and SetRibbonButtonToolTip, which reach the underlying
' Autodesk.Windows ribbon objects.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports System.IO
Imports System.Windows.Interop
Imports Gravity.WPF
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Threading
Imports System.Globalization

''' <summary>
''' Manual transaction mode means Revit opens no transaction for this command, and none is started
''' here because nothing in a model is edited. The same class is both the command and its
''' availability check, so Revit asks IsCommandAvailable before it enables the button.
''' </summary>
<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdLanguage
    Implements IExternalCommand, IExternalCommandAvailability

    ''' <summary>
    ''' Runs the whole language switch. The registry and the ribbon change only after the dialog
    ''' returns True. A False or unset dialog result leaves both untouched and reports Cancelled.
    ''' The message argument is never filled in, whichever path is taken.
    ''' </summary>
    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute
        ' The session's UIApplication supplies two things used below: the main window handle that
        ' becomes the dialog owner, and, through its Application, the version number of the
        ' running Revit.
        Dim uiapp As UIApplication = commandData.Application

        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiapp.Application

        ' Ribbon panels are read through the UIControlledApplication kept on
        ' GravityApplication.m_UicApp, so that field must already hold a value when the command
        ' runs. If it were Nothing, the panel lookup just below would fail with a null reference
        ' before any dialog appears.
        Dim uicontapp As UIControlledApplication = GravityApplication.m_UicApp
        ' The version number string of the running Revit is later passed to SetRibbonItem, where
        ' it is the argument given to GetAppPath to locate the folder that holds the tooltip
        ' videos.
        Dim RevitVersion = app.VersionNumber

#Region "Get all ribbon panels and items"
        ' This one list of panels, taken from the tab named by the literal, feeds both
        ' SetRibbonLang and SetRibbonItem. Panels on any other ribbon tab are never visited, so
        ' their titles and buttons keep their current language.
        Dim Listpanels As List(Of RibbonPanel) = uicontapp.GetRibbonPanels("Gravity™")
        For Each Rbp As RibbonPanel In Listpanels
            Dim nb As List(Of RibbonItem) = Rbp.GetItems()
            For Each ribI As RibbonItem In Rbp.GetItems
            Next
        Next

#End Region
        ' The dialog is built with the add-in version string. After it closes, its Lang property
        ' supplies the culture name used for the registry value and for both ribbon updates.
        Dim winLang As New LanguageDlg(GravityApplication.AddinVersion)
        Dim h = New WindowInteropHelper(winLang)
        ' Making Revit's main window the owner through WindowInteropHelper keeps the WPF dialog
        ' above Revit and tied to it while it is shown modally, instead of letting it fall behind
        ' the main window.
        h.Owner = uiapp.MainWindowHandle

        ' ShowDialog blocks until the window closes, so the DialogResult and Lang values read
        ' below are final by then.
        winLang.ShowDialog()

        ' DialogResult is a nullable Boolean. It is Nothing when the window closed without setting
        ' it and False for a refusal. Both fall through to Cancelled; only True reaches the
        ' registry write and the ribbon update.
        If winLang.DialogResult.HasValue Then
            If winLang.DialogResult.Value Then
                ' The choice is persisted before the ribbon is touched, by passing the
                ' current-user root, the add-in version, "APPLICATION", "Language" and
                ' winLang.Lang to CsRegistre.SetRegSZ. If relabelling throws afterwards, for
                ' example on an unknown culture name, the value is already written and the ribbon
                ' is left partly or wholly unchanged.
                CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, GravityApplication.AddinVersion, "APPLICATION", "Language", winLang.Lang, False)
                'Change language
                SetRibbonLang(Listpanels, winLang.Lang)

                ' Panel titles are done first, then items. SetRibbonItem sets the thread culture
                ' again itself, so its output does not rely on that order. Its first parameter is
                ' named AddinVersion but receives the Revit version number read at the start of
                ' Execute.
                SetRibbonItem(RevitVersion, Listpanels, winLang.Lang)

                ' Succeeded is returned on this path only, after the registry write and both
                ' ribbon updates have completed without an exception.
                Return Result.Succeeded
            End If
        End If
        ' Reached when DialogResult is Nothing or False. Revit treats Cancelled as a command that
        ' made no change.
        Return Result.Cancelled
    End Function

    ''' <summary>
    ''' Retitles panels by matching each panel's internal Name against a fixed list of names. Name
    ''' is set when the panel is created and is not changed here; only Title, the text shown on the
    ''' ribbon, is replaced. The same names therefore keep matching, and the method can run again on
    ''' any later language switch.
    ''' </summary>
    Private Shared Sub SetRibbonLang(ByVal ListPanels As List(Of RibbonPanel), ByVal Lang As String)
        ' Both cultures are set. CurrentUICulture decides which localized resource set
        ' My.Resources returns, falling back to the neutral resources for any string a culture
        ' lacks; CurrentCulture affects formatting. New CultureInfo throws
        ' CultureNotFoundException for a name the runtime does not know, before any title changes.
        ' Both settings remain on this thread after the command returns.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(Lang)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(Lang)

        ' An empty list skips the loop, and no title changes.
        If ListPanels.Count > 0 Then
            For Each ribn As RibbonPanel In ListPanels
                ' Option Compare Text makes these matches case-insensitive, so a panel named
                ' "rbp_aboutpanel" would still hit the first case. A panel whose name is not
                ' listed keeps its current title.
                Select Case ribn.Name
                    Case "Rbp_AboutPanel"
                        ' The resource key here is not the panel name, so renaming either the
                        ' panel or the resource means checking this line.
                        ribn.Title = My.Resources.Rbp_InfosLanguages
                    Case "Rbp_ParametersUiDockablePanel"
                        ribn.Title = My.Resources.Rbp_ParametersUiDockablePanel
                    Case "Rbp_FamilyParameterPanel"
                        ribn.Title = My.Resources.Rbp_FamilyParameterPanel
                    Case "Rbp_UtilsDiversPanel"
                        ribn.Title = My.Resources.Rbp_UtilsDiversPanel
                    Case "Rbp_UtilsFittingPanel"
                        ' The key here also differs from the panel name: the panel named
                        ' Rbp_UtilsFittingPanel takes its title from the Rbp_UtilsSytemPanel
                        ' resource.
                        ribn.Title = My.Resources.Rbp_UtilsSytemPanel
                    Case "Rbp_ImportSystemPanel"
                        ribn.Title = My.Resources.Rbp_ImportSystemPanel
                    Case "Rbp_ConnectorsPanel"
                        ribn.Title = My.Resources.Rbp_ConnectorsPanel
                    Case "Rbp_RollingPanel"
                        ribn.Title = My.Resources.Rbp_RollingPanel
                    Case "Rbp_NappeToolsPanel"
                        ribn.Title = My.Resources.Rbp_NappeToolsPanel
                    Case "Rbp_ClampsToolsPanel"
                        ribn.Title = My.Resources.Rbp_ClampsToolsPanel
                    Case "Rbp_ExplorersPanel"
                        ribn.Title = My.Resources.Rbp_ExplorersPanel
                    Case "Rbp_SettingsUiDockablePanel"
                        ribn.Title = My.Resources.Rbp_SettingsUiDockablePanel
                End Select
            Next
        End If
    End Sub

    ''' <summary>
    ''' Relabels the top-level ribbon items it recognises by name and, for pulldown groups, the push
    ''' buttons inside them. Each case sets ItemText, the visible caption, and then either the plain
    ''' string ToolTip or a rich Autodesk.Windows.RibbonToolTip through one of the two helpers
    ''' below. The rich form is used where a tooltip has a title, expanded content or a video, which
    ''' the string property cannot carry. Each call builds new tooltip objects, replacing those set
    ''' by any earlier switch.
    ''' </summary>
    Private Sub SetRibbonItem(ByVal AddinVersion As String, ByVal ListPanels As List(Of RibbonPanel), ByVal Lang As String)
        ' Repeats the culture switch so this method reads the right resources even when it is
        ' called without SetRibbonLang first.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(Lang)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(Lang)
        ' The video folder is a "Videos" subfolder of whatever GetAppPath returns for the
        ' argument. Example: if it returned D:\AddIn, a video name combines to
        ' D:\AddIn\Videos\CmdPlaceFitting-low.mp4. New Uri needs that combined path to be
        ' absolute; a relative one throws UriFormatException when the first video tooltip is
        ' built. Whether the file exists is not checked here.
        Dim pathVideos As String = IO.Path.Combine(FileFolderWinUtils.GetAppPath(AddinVersion), "Videos")
        If ListPanels.Count > 0 Then
            ' Each panel in the list is walked and each of its items examined. An item name that
            ' appeared in two panels would receive the same text in both, because the cases do not
            ' look at which panel they are in.
            For Each ribn As RibbonPanel In ListPanels
                ribn.GetItems()

                For Each ribI As RibbonItem In ribn.GetItems
                    ' These name matches also ignore case under Option Compare Text. A group case
                    ' first sets the group's own caption and tooltip, then matches its child
                    ' buttons by name in a nested Select Case.
                    Select Case ribI.Name
                        Case "BtnAboutGravity"
                            ribI.ItemText = My.Resources.Rb_CmdAboutGravity_Btn
                            ribI.ToolTip = My.Resources.Rb_CmdAboutGravity_ToolTip
                        Case "BtnLanguage"
                            ribI.ItemText = My.Resources.Rb_CmdLanguage_Btn
                            ribI.ToolTip = My.Resources.Rb_CmdLanguage_ToolTip
                        Case "BtnShowHideDock"
                            ribI.ItemText = My.Resources.Rb_CmdShowHideDock_Btn
                            ribI.ToolTip = My.Resources.Rb_CmdShowHideDock_ToolTip

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpFamilyParameter
                        Case "GrpFamilyParameter"
                            ' Joining two resource strings with vbCrLf gives a two-line caption.
                            ' Example: with the parts "Family" and "data", the button shows
                            ' "Family" above "data". A part missing in the chosen culture comes
                            ' from the neutral resources, and if a property returned Nothing, &
                            ' would treat it as an empty string.
                            ribI.ItemText = My.Resources.Rb_FamilyParameter_GrpData & vbCrLf & My.Resources.Rb_FamilyParameter_GrpData_1
                            ribI.ToolTip = My.Resources.Rb_FamilyParameter_ToolTip
                            ' The children are reached only when the item really is a
                            ' PulldownButton. Otherwise only the caption and tooltip set just
                            ' above apply.
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim sepBtn As PulldownButton = CType(ribI, PulldownButton)
                                ' GetItems yields the pulldown's push buttons. A child whose name
                                ' is not listed keeps its existing caption and tooltip.
                                For Each pbI As PushButton In sepBtn.GetItems
                                    Select Case pbI.Name
                                        ' The child captions follow the same two-line pattern as
                                        ' the group caption, each taking its own pair of resources
                                        ' plus a plain string tooltip.
                                        Case "BtnAddFamilyParameters"
                                            pbI.ItemText = My.Resources.Rb_CmdAddParametersToFamily_Btn & vbCrLf & My.Resources.Rb_CmdAddParametersToFamily_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdAddParametersToFamily_ToolTip
                                        Case "BtnAddFamiliesParameters"
                                            pbI.ItemText = My.Resources.Rb_CmdAddParameterToFamilies_Btn & vbCrLf & My.Resources.Rb_CmdAddParameterToFamilies_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdAddParameterToFamilies_ToolTip
                                        Case "BtnAddIfcParameters"
                                            pbI.ItemText = My.Resources.Rb_CmdSetIfcParameters_Btn & vbCrLf & My.Resources.Rb_CmdSetIfcParameters_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdSetIfcParameters_ToolTip
                                        Case "BtnAddPctTechParameters"
                                            pbI.ItemText = My.Resources.Rb_CmdPctTechParameters_Btn & vbCrLf & My.Resources.Rb_CmdPctTechParameters_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPctTechParameters_ToolTip
                                        Case "BtnXcUnionParameterAssigner"
                                            pbI.ItemText = My.Resources.Rb_CmdXcUnionParameterAssigner_Btn & vbCrLf & My.Resources.Rb_CmdXcUnionParameterAssigner_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdXcUnionParameterAssigner_ToolTip
                                        Case "BtnXParameterAssigner"
                                            pbI.ItemText = My.Resources.Rb_CmdXParameterAssigner_Btn & vbCrLf & My.Resources.Rb_CmdXParameterAssigner_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdXParameterAssigner_TooTip
                                        Case "BtnXcIndexAssigner"
                                            pbI.ItemText = My.Resources.Rb_CmdAssignXcIndex_Btn & vbCrLf & My.Resources.Rb_CmdAssignXcIndex_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdAssignXcIndex_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpVariousUtility
                        Case "GrpVariousUtility"
                            ' The second caption line here is a fixed literal rather than a
                            ' resource, so it stays the same in every language; only the first
                            ' line changes.
                            ribI.ItemText = My.Resources.Rb_VariousUtility_Grp & vbCrLf & "utilitaires..."
                            ribI.ToolTip = My.Resources.Rb_VariousUtility_Grp_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim sepBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In sepBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnFileUpgrader"
                                            pbI.ItemText = My.Resources.Rb_CmdFileUpgrader_Btn & vbCrLf & My.Resources.Rb_CmdFileUpgrader_Btn1
                                            pbI.ToolTip = My.Resources.Rb_CmdFileUpgrader_ToolTip
                                        Case "BtnFilesUpgrader"
                                            pbI.ItemText = My.Resources.Rb_CmdFilesUpgrader_Btn & vbCrLf & My.Resources.Rb_CmdFilesUpgrader_Btn1
                                            pbI.ToolTip = My.Resources.Rb_CmdFilesUpgrader_ToolTip
                                        Case "BtnPipeConflict"
                                            pbI.ItemText = My.Resources.Rb_CmdPipeConflict_Btn & vbCrLf & My.Resources.Rb_CmdPipeConflict_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPipeConflict_ToolTip
                                        Case "BtnPreviewImage"
                                            pbI.ItemText = My.Resources.Rb_CmdPreviewImage_Btn & vbCrLf & My.Resources.Rb_CmdPreviewImage_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPreviewImage_ToolTip
                                        Case "BtnOpenFilesCleaner"
                                            ' These last three children get a single-line caption
                                            ' with no second resource.
                                            pbI.ItemText = My.Resources.Rb_CmdFilesCleaner_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdFilesCleaner_ToolTip
                                        Case "BtnPurgeSchemas"
                                            pbI.ItemText = My.Resources.Rb_CmdPurgeSchemas_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdPurgeSchemas_ToolTip
                                        Case "BtnWindowSize"
                                            pbI.ItemText = My.Resources.Rb_CmdWindowSize_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdWindowSize_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''' UTILITY'S
                        Case "BtnChangePreference"
                            ' A top-level push button with a two-line caption and a plain string
                            ' tooltip.
                            ribI.ItemText = My.Resources.Rb_CmdChangePreference_Btn & vbCrLf & My.Resources.Rb_CmdChangePreference_Btn_1
                            ribI.ToolTip = My.Resources.Rb_CmdChangePreference_ToolTip
                        Case "BtnAlignInstances"
                            ' This top-level item gets its caption through ItemText, while its
                            ' tooltip is built as an Autodesk.Windows.RibbonToolTip so it can
                            ' carry a title, content, expanded content and a video.
                            ribI.ItemText = My.Resources.Rb_CmdAlignTwoPipeFitting_Btn & vbCrLf & My.Resources.Rb_CmdAlignTwoPipeFitting_Btn_1
                            ' The title and the expanded content are each two resource lines
                            ' joined by vbCrLf. The video Uri comes from pathVideos, so this case
                            ' depends on the absolute-path rule noted where pathVideos is
                            ' computed.
                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Title_1,
                            .Content = My.Resources.Rb_CmdAlignTwoPipeFitting_ToolTip_Content,
                            .ExpandedContent = My.Resources.Rb_CmdAlignTwoPipeFitting_ExpandedContent & vbCrLf & My.Resources.Rb_CmdAlignTwoPipeFitting_ExpandedContent_1,
                            .ExpandedVideo = New Uri(IO.Path.Combine(pathVideos, "CmdAlignTwoPipeFitting-low.mp4"))}
                            ' ribI is typed here as a general RibbonItem rather than a PushButton,
                            ' which is why the item-level helper is used instead of the
                            ' push-button one.
                            SetRibbonItemToolTip(ribI, Tltp)
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpPlaceFittings
                        Case "GrpPlaceFittings"
                            ' In this group the caption and tooltip are set inside the
                            ' PulldownButton check, unlike most groups. A non-pulldown item with
                            ' this name is therefore left completely unchanged.
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                pulldownBtn.ItemText = My.Resources.Rb_PlaceFittings_Grp & vbCrLf & My.Resources.Rb_PlaceFittings_Grp_1
                                pulldownBtn.ToolTip = My.Resources.Rb_PlaceFittings_ToolTip
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnPlaceFittingAndConnect"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeFitting_Btn
                                            ' The expanded content stacks five resource strings,
                                            ' one per line, and a video is attached. No string
                                            ' ToolTip is assigned to this button; its tooltip
                                            ' arrives through SetRibbonButtonToolTip.
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlacePipeFitting_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdPlacePipeFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_3 & vbCrLf & My.Resources.Rb_CmdPlacePipeFitting_ToolTip_ExpandContent_4,
                                            .ExpandedVideo = New Uri(IO.Path.Combine(pathVideos, "CmdPlaceFitting-low.mp4"))}
                                            ' Hands the rich tooltip to the underlying ribbon
                                            ' button. If the converter finds no matching button,
                                            ' nothing is set and no error is raised.
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnPlaceFittingNotConnect"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeFittingNotConnect_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_1 & vbCrLf & My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_2 & vbCrLf & My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_3 & vbCrLf & My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_4 & vbCrLf & My.Resources.Rb_CmdPlacePipeFittingNotConnect_ToolTip_Content_5,
                                            .ExpandedVideo = New Uri(IO.Path.Combine(pathVideos, "CmdPlaceFittingNc-low.mp4"))}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnPlaceUnionFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeUnionFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlacePipeUnionFitting_Btn_1
                                            ' Two vbCrLf in a row put an empty line after the
                                            ' first resource. Example: "Place" & CrLf & CrLf &
                                            ' "Select" & CrLf & "Click" shows "Place", a blank
                                            ' line, then "Select" and "Click".
                                            pbI.ToolTip = My.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip_1 & vbCrLf & My.Resources.Rb_CmdPlacePipeUnionFitting_ToolTip_2
                                        Case "BtnPlaceUnionsFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceUnionsFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceUnionsFitting_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceUnionsFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceUnionsFitting_ToolTip_1
                                        Case "BtnPlaceTeeFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceTeeFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceTeeFitting_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceTeeFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceTeeFitting_ToolTip_1
                                        Case "BtnPlaceCrossFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceCrossFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceCrossFitting_Btn1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceCrossFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceCrossFitting_ToolTip_1
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpPlaceDucts
                        Case "GrpPlaceDucts"
                            ' This duct group reads the same Rb_PlaceFittings_Grp,
                            ' Rb_PlaceFittings_Grp_1 and Rb_PlaceFittings_ToolTip resources as
                            ' GrpPlaceFittings, so editing those strings changes both groups. As
                            ' in that group, nothing is set unless the item is a PulldownButton.
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                pulldownBtn.ItemText = My.Resources.Rb_PlaceFittings_Grp & vbCrLf & My.Resources.Rb_PlaceFittings_Grp_1
                                pulldownBtn.ToolTip = My.Resources.Rb_PlaceFittings_ToolTip
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnPlaceDuctAndConnect"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceDuctFitting_Btn
                                            ' The two duct placement buttons use their own duct
                                            ' resources and videos. The union, tee and cross duct
                                            ' buttons further down read the same resources as
                                            ' their pipe-fitting counterparts.
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_3 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFitting_ToolTip_ExpandContent_4,
                                            .ExpandedVideo = New Uri(IO.Path.Combine(pathVideos, "CmdPlaceDuct-low.mp4"))}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnPlaceDuctNotConnect"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceDuctFittingNotConnect_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_1 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_2 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_3 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_4 & vbCrLf & My.Resources.Rb_CmdPlaceDuctFittingNotConnect_ToolTip_Content_5,
                                            .ExpandedVideo = New Uri(IO.Path.Combine(pathVideos, "CmdPlaceDuctNc-low.mp4"))}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnPlaceUnionDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceDuctUnionFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceDuctUnionFitting_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip_1 & vbCrLf & My.Resources.Rb_CmdPlaceDuctUnionFitting_ToolTip_2
                                        Case "BtnPlaceUnionsDuct"
                                            ' Shares every Rb_CmdPlaceUnionsFitting resource with
                                            ' BtnPlaceUnionsFitting, so both buttons show
                                            ' identical text.
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceUnionsFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceUnionsFitting_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceUnionsFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceUnionsFitting_ToolTip_1
                                        Case "BtnPlaceTeeDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceTeeFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceTeeFitting_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceTeeFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceTeeFitting_ToolTip_1
                                        Case "BtnPlaceCrossDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceCrossFitting_Btn & vbCrLf & My.Resources.Rb_CmdPlaceCrossFitting_Btn1
                                            pbI.ToolTip = My.Resources.Rb_CmdPlaceCrossFitting_ToolTip & vbCrLf & vbCrLf & My.Resources.Rb_CmdPlaceCrossFitting_ToolTip_1
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpPipeUtils
                        Case "GrpPipeUtils"
                            ' Caption of the pipe group. Its children all receive rich tooltips
                            ' without a video.
                            ribI.ItemText = My.Resources.Rb_PipeUtils_Grp & vbCrLf & My.Resources.Rb_PipeUtils_Grp_1


                            ribI.ToolTip = My.Resources.Rb_PipeUtils_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnInsertPipe"
                                            pbI.ItemText = My.Resources.Rb_CmdInsertPipe_Btn
                                            ' Only title, content and expanded content are set, so
                                            ' no Uri is built and these tooltips do not depend on
                                            ' pathVideos.
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdInsertPipe_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdInsertPipe_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdInsertPipe_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdInsertPipe_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnInsertPipeTwoPipe"
                                            pbI.ItemText = My.Resources.Rb_CmdInsertPipeBetweenTwoPipe_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdInsertPipeBetweenTwoPipe_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnPlacePipe"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipe_Btn
                                            ' The title here is assembled from the
                                            ' Rb_CmdPlacePipe_ToolTip and
                                            ' Rb_CmdPlacePipe_ToolTip_1 resources rather than from
                                            ' a ToolTip_Title key as in the sibling cases.
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlacePipe_ToolTip & vbCrLf & My.Resources.Rb_CmdPlacePipe_ToolTip_1,
                                            .Content = My.Resources.Rb_CmdPlacePipe_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlacePipe_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnExtendPipeToFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdExtendPipeToFitting_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdExtendPipeToFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdExtendPipeToFitting_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnChangeLengthPipe"
                                            ' The pipe and duct length buttons read the same
                                            ' Rb_CmdChangeLengthPipeOrDuct resources, so they show
                                            ' the same caption and tooltip.
                                            pbI.ItemText = My.Resources.Rb_CmdChangeLengthPipeOrDuct_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)

                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpDuctUtils
                        Case "GrpDuctUtils"
                            ribI.ItemText = My.Resources.Rb_DuctUtils_Grp & vbCrLf & My.Resources.Rb_DuctUtils_Grp_1
                            ribI.ToolTip = My.Resources.Rb_DuctUtils_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnInsertDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdInsertDuct_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdInsertDuct_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdInsertDuct_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdInsertDuct_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdInsertDuct_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnInsertPipeTwoDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdInsertDuctBetweenTwoDuct_Btn
                                            ' This tooltip sets no ExpandedContent, so only its
                                            ' title and content are provided.
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdInsertDuctBetweenTwoDuct_ToolTip_Content}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnPlaceDuct"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceDuct_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlaceDuct_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdPlaceDuct_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdPlaceDuct_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlaceDuct_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnExtendDuctToFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdExtendDuctToFitting_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdExtendDuctToFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdExtendDuctToFitting_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                        Case "BtnChangeLengthDuct"
                                            ' Same resources as BtnChangeLengthPipe in the pipe
                                            ' group.
                                            pbI.ItemText = My.Resources.Rb_CmdChangeLengthPipeOrDuct_Btn
                                            Dim Tltp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title & vbCrLf & My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Title_1,
                                            .Content = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdChangeLengthPipeOrDuct_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, Tltp)
                                    End Select
                                Next
                            End If
                        ' In the fittings group, the first two children keep plain string tooltips
                        ' and the two cut buttons get rich tooltips with several expanded lines.
                        Case "GrpFittingsUtils"
                            ribI.ItemText = My.Resources.Rb_FittingsUtils_Grp & vbCrLf & My.Resources.Rb_FittingsUtils_Grp_1
                            ribI.ToolTip = My.Resources.Rb_FittingsUtils_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnChangeTypeUnion"
                                            pbI.ItemText = My.Resources.Rb_CmdChangeTypeUnion_Btn & vbCrLf & My.Resources.Rb_CmdChangeTypeUnion_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdChangeTypeUnion_ToolTip
                                        Case "BtnFittingInFittingAnalizer"
                                            pbI.ItemText = My.Resources.Rb_CmdFittingInFittingAnalizer_Btn & vbCrLf & My.Resources.Rb_CmdFittingInFittingAnalizer_Btn_1
                                            pbI.ToolTip = My.Resources.Rb_CmdFittingInFittingAnalizer_ToolTip
                                        Case "BtnCutFittings"
                                            pbI.ItemText = My.Resources.Rb_CmdCutFittings_Btn & vbCrLf & My.Resources.Rb_CmdCutFittings_Btn_1
                                            ' Three expanded-content resources are joined by
                                            ' vbCrLf; the BtnCutFitting case below joins four.
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdCutFittings_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdCutFittings_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent & vbCrLf & My.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdCutFittings_ToolTip_ExpandContent_2}
                                            SetRibbonButtonToolTip(pbI, ttp)

                                        Case "BtnCutFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdCutFitting_Btn & vbCrLf & My.Resources.Rb_CmdCutFitting_Btn_1
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdCutFitting_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdCutFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent & vbCrLf & My.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_2 & vbCrLf & My.Resources.Rb_CmdCutFitting_ToolTip_ExpandContent_3}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                    End Select
                                Next
                            End If
                        ' In the alignment group, each of the three children gets a one-line
                        ' caption and a rich tooltip with a single expanded-content resource.
                        Case "GrpAlignementUtils"
                            ribI.ItemText = My.Resources.Rb_AlignementUtils_Grp & vbCrLf & My.Resources.Rb_AlignementUtils_Grp_1
                            ribI.ToolTip = My.Resources.Rb_AlignementUtils_Grp_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnAlignTwoPipe"
                                            pbI.ItemText = My.Resources.Rb_CmdAlignTwoPipe_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdAlignTwoPipe_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdAlignTwoPipe_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdAlignTwoPipe_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnAlignFittingToPipe"
                                            pbI.ItemText = My.Resources.Rb_CmdAlignFittingToPipe_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdAlignFittingToPipe_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdAlignFittingToPipe_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdAlignFittingToPipe_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnAlignPipeToFitting"
                                            pbI.ItemText = My.Resources.Rb_CmdAlignPipeToFitting_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdAlignPipeToFitting_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdAlignPipeToFitting_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdAlignPipeToFitting_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                    End Select
                                Next
                            End If
                        Case "BtnRotateDynamiclyFittings"
                            ' This name is handled only when the item is a PushButton. Its rich
                            ' tooltip, with four expanded lines, then goes through the push-button
                            ' helper.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdRotateDynamiclyFitting_Btn & vbCrLf & My.Resources.Rb_CmdRotateDynamiclyFitting_Btn_1
                                Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdRotateDynamiclyFitting_Title,
                                            .Content = My.Resources.Rb_CmdRotateDynamiclyFitting_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent & vbCrLf & My.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_2 & vbCrLf & My.Resources.Rb_CmdRotateDynamiclyFitting_ExpandContent_3}
                                SetRibbonButtonToolTip(pulldownBtn, ttp)
                            End If

                        Case "BtnRotateElement"
                            ' The same PushButton guard, but this button receives a plain string
                            ' tooltip.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdRotateElement_Btn & vbCrLf & My.Resources.Rb_CmdRotateElement_Btn_1
                                pulldownBtn.ToolTip = My.Resources.Rb_CmdRotateElement_ToolTip
                            End If

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpImportSystem
                        Case "GrpImportSystem"
                            ' In the import group, each listed child gets a one-line caption and a
                            ' plain string tooltip from its own pair of resources.
                            ribI.ItemText = My.Resources.Rb_ImportSystem_Grp & vbCrLf & My.Resources.Rb_ImportSystem_Grp_1
                            ribI.ToolTip = My.Resources.Rb_ImportSystem_Grp_TooTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                ' Children are matched by name alone, so their order in the
                                ' pulldown plays no part in which text they get.
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnPreferenceImportSystem"
                                            pbI.ItemText = My.Resources.Rb_CmdPreferenceImportSystem_Settings_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdPreferenceImportSystem_Settings_ToolTip

                                        Case "BtnImportPEHD"
                                            pbI.ItemText = My.Resources.Rb_CmdImportPEHD_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportPEHD_ToolTip
                                        Case "BtnImportDB20"
                                            pbI.ItemText = My.Resources.Rb_CmdImportDB20_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportDB20_ToolTip
                                        Case "BtnImportHDPE"
                                            pbI.ItemText = My.Resources.Rb_CmdImportHDPE_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportHDPE_ToolTip
                                        Case "BtnImportFTEC"
                                            pbI.ItemText = My.Resources.Rb_CmdImportFTEC_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportFTEC_ToolTip
                                        Case "BtnImportMAPI"
                                            pbI.ItemText = My.Resources.Rb_CmdImportMAPI_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportMAPI_ToolTip
                                        Case "BtnImportMAPC"
                                            pbI.ItemText = My.Resources.Rb_CmdImportMAPC_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportMAPC_ToolTip
                                        Case "BtnImportOPTI"
                                            pbI.ItemText = My.Resources.Rb_CmdImportOPTI_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportOPTI_ToolTip
                                        Case "BtnImportSPX"
                                            pbI.ItemText = My.Resources.Rb_CmdImportSANIPEX_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportSANIPEX_ToolTip
                                        Case "BtnImportBELRIRIX"
                                            pbI.ItemText = My.Resources.Rb_CmdImportBELRIRIX_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportBELRIRIX_ToolTip
                                        Case "BtnImportJRG"
                                            pbI.ItemText = My.Resources.Rb_CmdImportJRG_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportJRG_ToolTip


                                        Case "BtnImport2DETI"
                                            pbI.ItemText = My.Resources.Rb_CmdImport2DETI_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImport2DETI_ToolTip
                                        Case "BtnImportSpiro"
                                            pbI.ItemText = My.Resources.Rb_CmdImportSPIRO_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdImportSPIRO_ToolTip
                                    End Select
                                Next
                            End If

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''' GrpLoadFamilies
                        Case "GrpLoadFamilies"
                            ' The family-loading group has three listed children, each with a
                            ' one-line caption.
                            ribI.ItemText = My.Resources.Rb_LoadFamilies_Grp & vbCrLf & My.Resources.Rb_LoadFamilies_Grp_1
                            ribI.ToolTip = My.Resources.Rb_LoadFamilies_Grp_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnOpenExternalFamilyExplorer"
                                            pbI.ItemText = My.Resources.Rb_CmdExternalFamilyBrowerLoadSystem_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdExternalFamilyBrowerLoadSystem_ToolTip
                                        Case "BtnLoadTempList"
                                            pbI.ItemText = My.Resources.Rb_CmdLoadTempListe_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdLoadTempListe_ToolTip
                                        Case "BtnLoadCustomList"
                                            pbI.ItemText = My.Resources.Rb_CmdLoadCustomList_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdLoadCustomList_ToolTip

                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' LoadFamilies END -=-=-=-=-=-='

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' ConnectionsTools START -=-=-=-=-=-='
                        Case "GrpConnectorsTools"
                            ' The connector tools group and its three children follow the same
                            ' pulldown pattern with plain string tooltips.
                            ribI.ItemText = My.Resources.Rb_Connect_Grp & vbCrLf & My.Resources.Rb_Connect_Grp_1
                            ribI.ToolTip = My.Resources.Rb_Connect_Grp_TooTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnConnectTo"
                                            pbI.ItemText = My.Resources.Rb_CmdConnectTo_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdConnectTo_ToolTip
                                        Case "BtnDisConnectTo"
                                            pbI.ItemText = My.Resources.Rb_CmdDisConnectTo_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdDisConnectTo_ToolTip
                                        Case "BtnInfosConnector"
                                            pbI.ItemText = My.Resources.Rb_CmdGetInfosConnector_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdGetInfosConnector_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' RollingOffset START -=-=-=-=-=-='
                        Case "GrpRollingOffset"
                            ' This group caption is a single resource with no second line.
                            ribI.ItemText = My.Resources.Rb_Degauchir
                            ribI.ToolTip = My.Resources.Rb_Degauchir_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnRollingElbow"
                                            pbI.ItemText = My.Resources.Rb_CmdRollingPipe_Elbow
                                            pbI.ToolTip = My.Resources.Rb_CmdRollingPipe_Elbow45_ToolTip
                                        Case "BtnRollingDialogue"
                                            pbI.ItemText = My.Resources.Rb_CmdRollingPipe_Dialogue
                                            pbI.ToolTip = My.Resources.Rb_CmdRollingPipe_Dialogue_ToolTip
                                        Case "BtnRollingTee"
                                            pbI.ItemText = My.Resources.Rb_CmdRollingPipe_Tee
                                            pbI.ToolTip = My.Resources.Rb_CmdRollingPipe_Tee_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' RollingOffset END -=-=-=-=-=-='
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' OFFSET PIPES START -=-=-=-=-=-='
                        Case "GrpNappeTools"
                            ' This group caption is also a single resource, and its two children
                            ' keep plain string tooltips.
                            ribI.ItemText = My.Resources.Rb_Offset_GrpData
                            ribI.ToolTip = My.Resources.Rb_Offset_GrpData_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnNappeStandard"
                                            pbI.ItemText = My.Resources.Rb_CmdNappeTools_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdNappeTools_ToolTip
                                        Case "BtnNappeDialogue"
                                            pbI.ItemText = My.Resources.Rb_CmdNappeTools_Dialogue_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdNappeTools_Dialogue_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' OFFSET PIPES END -=-=-=-=-=-='

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' COLLIERS
                        Case "GrpClamps"
                            ' In the clamp group, two children get rich tooltips and the rest get
                            ' plain string tooltips.
                            ribI.ItemText = My.Resources.Rb_Clamp_Grp & vbCrLf & My.Resources.Rb_Clamp_Grp_1
                            ribI.ToolTip = My.Resources.Rb_Clamp_Grp_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim pulldownBtn As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In pulldownBtn.GetItems
                                    Select Case pbI.Name
                                        Case "BtnListClamps"
                                            pbI.ItemText = My.Resources.Rb_CmdListClamp_Btn
                                            ' BtnListClamps takes its tooltip from
                                            ' Rb_CmdListClamp_Btn_1_ToolTip, the same resource
                                            ' used by the top-level BtnListeColliers button below.
                                            pbI.ToolTip = My.Resources.Rb_CmdListClamp_Btn_1_ToolTip
                                        Case "BtnPlacePipeClampAuto"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeClampAuto_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdPlacePipeClampAuto_ToolTip
                                        Case "BtnPlacePipeClampsAuto"
                                            pbI.ItemText = My.Resources.Rb_PlaceColliersAuto_Btn
                                            pbI.ToolTip = My.Resources.Rb_PlaceColliersAuto_Btn_ToolTip
                                        Case "BtnCmdPlacePipeClampFace"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeClampFace_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdPlacePipeClampFace_ToolTip
                                        Case "BtnCmdPlaceOnFaceClamp"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceOnFaceClamp_Btn
                                            ' Three expanded-content resources are joined by
                                            ' vbCrLf; no video is attached.
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_Title,
                                             .Content = My.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_Content,
                                             .ExpandedContent = My.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent & vbCrLf & My.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_1 & vbCrLf & My.Resources.Rb_CmdPlaceOnFaceClamp_ToolTip_ExpandContent_2}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnCmdPlaceOnSupportClamp"
                                            pbI.ItemText = My.Resources.Rb_CmdPlaceOnSupportClamp_Btn
                                            Dim ttp = New Autodesk.Windows.RibbonToolTip With {.Title = My.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_Title,
                                            .Content = My.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_Content,
                                            .ExpandedContent = My.Resources.Rb_CmdPlaceOnSupportClamp_ToolTip_ExpandContent}
                                            SetRibbonButtonToolTip(pbI, ttp)
                                        Case "BtnCmdPlacePipeClamp"
                                            pbI.ItemText = My.Resources.Rb_CmdPlacePipeClamp_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdPlacePipeClamp_ToolTip
                                        Case "BtnCmdReplaceClampToFace"
                                            pbI.ItemText = My.Resources.Rb_CmdReplaceClampToFace_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdReplaceClampToFace_ToolTip
                                        Case "BtnCmdUpdateClamp"
                                            pbI.ItemText = My.Resources.Rb_CmdUpdateClamp_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdUpdateClamp_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Colliers

                        Case "BtnListeColliers"
                            ' A top-level push button whose caption comes from
                            ' Rb_CmdListClamp_Btn_1 and whose tooltip is shared with
                            ' BtnListClamps.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdListClamp_Btn_1
                                pulldownBtn.ToolTip = My.Resources.Rb_CmdListClamp_Btn_1_ToolTip
                            End If
                        Case "BtnReloadClamps"
                            ' The two top-level clamp buttons that follow are relabelled only when
                            ' they are PushButtons; any other item type with these names is
                            ' skipped.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdReloadClamps_Btn
                                pulldownBtn.ToolTip = My.Resources.Rb_CmdReloadClamps_ToolTip

                            End If
                        Case "BtnSetDefautSettingsClamps"
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdSetDefautSettingsClamps_Btn
                                pulldownBtn.ToolTip = My.Resources.Rb_CmdSetDefautSettingsClamps_ToolTip
                            End If

                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Databases access
                        Case "GrpFamilyExplorer"
                            ' The explorer group has two listed children with plain string
                            ' tooltips.
                            ribI.ItemText = My.Resources.Rb_FamiliesExplorer_Grp & vbCrLf & My.Resources.Rb_FamiliesExplorer_Grp_1
                            ribI.ToolTip = My.Resources.Rb_FamiliesExplorer_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnShowDockPanel_Explorer"
                                            pbI.ItemText = My.Resources.Rb_CmdShowDockPanel_Explorer_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdShowDockPanel_Explorer_ToolTip
                                        Case "BtnDragAndDropWPF"
                                            pbI.ItemText = My.Resources.Rb_CmdDragAndDropWPF_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdDragAndDropWPF_ToolTip
                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Databases access END
                        Case "GrpFolders"
                            ' The folder group has five listed children, each with a one-line
                            ' caption and a plain string tooltip.
                            ribI.ItemText = My.Resources.Rb_Explorer_Grp & vbCrLf & My.Resources.Rb_Explorer_Grp_1
                            ribI.ToolTip = My.Resources.Rb_Explorer_Grp_ToolTip
                            If TypeOf (ribI) Is PulldownButton Then
                                Dim splitButton As PulldownButton = CType(ribI, PulldownButton)
                                For Each pbI As PushButton In splitButton.GetItems
                                    Select Case pbI.Name
                                        Case "BtnGravityLibrariesFolder"
                                            pbI.ItemText = My.Resources.Rb_CmdExploreGravityFamilyBasePath_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdExploreGravityFamilyBasePath_ToolTip
                                        Case "BtnRevitLibrariesFolder"
                                            pbI.ItemText = My.Resources.Rb_CmdExploreRevitFamilyBasePath_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdExploreRevitFamilyBasePath_ToolTip
                                        Case "BtnGravityTemplateFolder"
                                            pbI.ItemText = My.Resources.Rb_CmdExploreGravityTemplateBasePath_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdExploreGravityTemplateBasePath_ToolTip
                                        Case "BtnGravitySamplesFolder"
                                            pbI.ItemText = My.Resources.Rb_CmdSamplesFolder_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdSamplesFolder_ToolTip
                                        Case "BtnGravityExploreCurrentDocument"
                                            pbI.ItemText = My.Resources.Rb_CmdExploreCurrentDocument_Btn
                                            pbI.ToolTip = My.Resources.Rb_CmdExploreCurrentDocument_ToolTip


                                    End Select
                                Next
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' Settings
                        Case "BtnSettings"
                            ' The settings button is relabelled only when it is a PushButton.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                                pulldownBtn.ItemText = My.Resources.Rb_CmdSettings_Btn
                                pulldownBtn.ToolTip = My.Resources.Rb_CmdSettings_ToolTip
                            End If
                            ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''' General
                        Case Else
                            ' Items with any other name keep their current caption and tooltip.
                            If TypeOf (ribI) Is PushButton Then
                                Dim pulldownBtn As PushButton = CType(ribI, PushButton)
                            End If
                    End Select
                Next
            Next
        End If
    End Sub

    ''' <summary>
    ''' Gives a Revit API ribbon item a rich tooltip. The Revit API RibbonItem exposes only a string
    ''' ToolTip, so the converter is asked for the matching Autodesk.Windows.RibbonItem, whose
    ''' ToolTip accepts the RibbonToolTip object with its title, expanded content and video. A new
    ''' converter is created on each call and not kept.
    ''' </summary>
    Private Shared Sub SetRibbonItemToolTip(ByVal item As RibbonItem, ByVal toolTip As Autodesk.Windows.RibbonToolTip)

        Dim ribbinItem As Autodesk.Windows.RibbonItem
        Dim converter As IUIRevitItemConverter
        converter = New InternalMethodUIRevitItemConverter
        ribbinItem = converter.GetRibbonItem(item)
        ' When no matching Autodesk.Windows item comes back, the method does nothing and raises no
        ' error, so the item keeps whatever tooltip it had.
        If ribbinItem IsNot Nothing Then
            ribbinItem.ToolTip = toolTip
        End If

    End Sub

    ''' <summary>
    ''' Push-button counterpart of SetRibbonItemToolTip: the button converter looks up the
    ''' Autodesk.Windows item for a PushButton, and the tooltip is assigned only if one is found.
    ''' Every rich tooltip in SetRibbonItem goes through here except the one for BtnAlignInstances.
    ''' </summary>
    Private Shared Sub SetRibbonButtonToolTip(ByVal item As PushButton, ByVal toolTip As Autodesk.Windows.RibbonToolTip)

        Dim ribbnBtn As Autodesk.Windows.RibbonItem
        Dim converter As IUIRevitButtonConverter
        converter = New InternalMethodUIRevitButtonConverter
        ribbnBtn = converter.GetRibbonButton(item)
        If ribbnBtn IsNot Nothing Then
            ribbnBtn.ToolTip = toolTip
        End If
    End Sub

    ''' <summary>
    ''' Returning True keeps the command enabled in every state, including when no document is open.
    ''' selectedCategories is not examined, because the language switch needs neither a document nor
    ''' a selection.
    ''' </summary>
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return True
    End Function
End Class
