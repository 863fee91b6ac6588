' Builds this add-in's ribbon in Revit: a tab titled gTabName holding one panel with five command
' buttons. The buttons set data, retrieve data, erase V2 schemas, erase V1 schemas and list
' elements with storage. AddUIPanel is the entry point and picks the layout from the StyleMenu
' value. Standard puts each button straight on the panel, while Group gathers them under one
' pulldown with a separator before the last. Every button points at this assembly's file and at a
' command class named after the assembly, and that same class is also given as its availability
' class.
Imports Autodesk.Revit.UI
Imports Gravity.API.UI.Common
Imports Gravity.API.DataExtention.DataExtentionConstants
Imports System.Reflection
Imports System.IO

Public Class UIPanelMenus
    Private Shared ReadOnly m_CurAssembly As Assembly = Assembly.GetExecutingAssembly()
    ''' <summary>
    ''' Shared fields initialise in declaration order, so m_CurAssembly is already set when its
    ''' Location, the assembly file path, is read here.
    ''' </summary>
    Private Shared ReadOnly m_AssemblyFullName As String = m_CurAssembly.Location
    ''' <summary>
    ''' The simple assembly name is the prefix of every command class name, as in assembly name plus
    ''' ".CmdSetExtensibleData". The command classes must therefore sit under a namespace equal to
    ''' that name for Revit to find them.
    ''' </summary>
    Private Shared ReadOnly m_AssemblyName As String = m_CurAssembly.GetName.Name
    ''' <summary>
    ''' Directory of the assembly file, derived from m_AssemblyFullName, which is initialised just
    ''' above.
    ''' </summary>
    Private Shared ReadOnly m_DirAssembly As String = Path.GetDirectoryName(m_AssemblyFullName)

    ''' <summary>
    ''' Tab caption; AddUIPanel creates the tab under this exact text and then attaches its panel to
    ''' it by the same string.
    ''' </summary>
    Public Const gTabName As String = "Gravity Data Extension"
    Public Const gPanelName As String = "Dock Gravity"

    ''' <summary>
    ''' The tab is created before the panel because CreateRibbonPanel looks the tab up by name.
    ''' Revit refuses a second tab with an existing name, so this is meant to run once per session.
    ''' </summary>
    Public Shared Sub AddUIPanel(UicApp As UIControlledApplication, Style As StyleMenu)
        UicApp.CreateRibbonTab(gTabName)
        ' Both layouts add their buttons to this single panel.
        Dim zExtensionRibbon As RibbonPanel = UicApp.CreateRibbonPanel(gTabName, "DataExtention")

        ' Only Standard and Group add buttons; any other StyleMenu value leaves the panel empty.
        Select Case Style
            Case StyleMenu.Standard
                AddPulldownButtonStandard(zExtensionRibbon)
            Case StyleMenu.Group
                AddPulldownButtonGroup(zExtensionRibbon)
        End Select


    End Sub

    ''' <summary>
    ''' Group layout: one large pulldown holds all five commands, so the panel uses a single slot.
    ''' Children appear in the drop-down in the order they are added.
    ''' </summary>
    Private Shared Sub AddPulldownButtonGroup(panel As RibbonPanel)
        ' The first argument is the internal item name, which must be unique in the panel; the
        ' second is the caption shown under the icon.
        Dim pullDownButtonData = New PulldownButtonData("GrpDataExtention", "Data Extension...")

        ' Green icon on the pulldown itself; each child button gets its own image below.
        pullDownButtonData.LargeImage = My.Resources.DataExtention_Green.ToBitmapImage()

        pullDownButtonData.ToolTip = "Data Extension..."

        ' AddItem returns a general RibbonItem, so it is cast back to PulldownButton to reach
        ' AddPushButton.
        Dim grpDataExtension = TryCast(panel.AddItem(pullDownButtonData), PulldownButton)

        '------------------------------------------------------------------------------
        'Création Button SetExtensibleData
        Dim setDataButtonData = New PushButtonData("BtnSetDataExtention", "SetExtensibleData" + vbCrLf + "to Clamp", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdSetExtensibleData")

        ' The data built above gives the internal name, a label split over two lines by vbCrLf,
        ' the assembly path, and the full class name Revit instantiates on click.
        Dim btnSetExtensibleData = grpDataExtension.AddPushButton(setDataButtonData)
        btnSetExtensibleData.LargeImage = My.Resources.WriteDataExtention.ToBitmapImage()
        btnSetExtensibleData.ToolTip = "Set Data Extention To Clamp..."
        btnSetExtensibleData.Enabled = True
        ' Naming the same command class as availability class lets that class decide when Revit
        ' enables the button. Revit expects such a class to implement
        ' IExternalCommandAvailability.
        btnSetExtensibleData.AvailabilityClassName = m_AssemblyName + ".CmdSetExtensibleData"

        '--------------------------------------------------------------------------------
        'Création Button RetrieveExtensibleData
        Dim retrieveDataButtonData = New PushButtonData("BtnRetrieveDataExtention", "RetrieveExtensibleData" + vbCrLf + "to Clamp", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdRetrieveExtensibleData")

        ' Same pattern as the set button, for the retrieval command with its own icon.
        Dim btnRetrieveExtensibleData = grpDataExtension.AddPushButton(retrieveDataButtonData)
        btnRetrieveExtensibleData.LargeImage = My.Resources.RetrieveDataExtention.ToBitmapImage()
        btnRetrieveExtensibleData.ToolTip = "Retrieve Data Extention To Clamp..."
        btnRetrieveExtensibleData.Enabled = True
        btnRetrieveExtensibleData.AvailabilityClassName = m_AssemblyName + ".CmdRetrieveExtensibleData"

        '--------------------------------------------------------------------------------
        'Création Button EraseSchemaAndAllEntitiesV2
        Dim buttonV2Data = New PushButtonData("BtnEraseSchemaAndAllEntitiesV2", "EraseSchemaAndAllEntitiesV2" + vbCrLf + "from clamps and pipes", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV2")

        ' Both erase buttons share the DeleteDataExtention image and differ in their V2 or V1
        ' command class. V2 is added first, so it appears above V1.
        Dim btnEraseSchemaAndAllEntitiesV2 = grpDataExtension.AddPushButton(buttonV2Data)
        btnEraseSchemaAndAllEntitiesV2.LargeImage = My.Resources.DeleteDataExtention.ToBitmapImage()
        btnEraseSchemaAndAllEntitiesV2.ToolTip = "Supprime le schéma et les entités des colliers et des tuyaux Version V2..."
        btnEraseSchemaAndAllEntitiesV2.Enabled = True
        btnEraseSchemaAndAllEntitiesV2.AvailabilityClassName = m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV2"

        '--------------------------------------------------------------------------------
        'Création Button EraseSchemaAndAllEntitiesV1
        Dim buttonV1Data = New PushButtonData("BtnEraseSchemaAndAllEntitiesV1", "EraseSchemaAndAllEntitiesV1" + vbCrLf + "from clamps and pipes", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV1")

        ' V1 erase command; apart from the class name, its label and tooltip differ from V2 only
        ' by the version suffix.
        Dim btnEraseSchemaAndAllEntitiesV1 = grpDataExtension.AddPushButton(buttonV1Data)
        btnEraseSchemaAndAllEntitiesV1.LargeImage = My.Resources.DeleteDataExtention.ToBitmapImage()
        btnEraseSchemaAndAllEntitiesV1.ToolTip = "Supprime le schéma et les entités des colliers et des tuyaux Version V1..."
        btnEraseSchemaAndAllEntitiesV1.Enabled = True
        btnEraseSchemaAndAllEntitiesV1.AvailabilityClassName = m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV1"


        '--------------------------------------------------------------------------------
        '--------------------------------------------------------------------------------
        grpDataExtension.AddSeparator()


        '--------------------------------------------------------------------------------
        'Création Button RetrieveElementsWithStorage
        Dim elementsWithStorageButtonData = New PushButtonData("BtnElementsWithStorage", "ElementsWithStorage", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdElementsWithStorage")

        ' Placed after the separator, apart from the data commands; its label has no line break,
        ' so it shows on one line.
        Dim btnElementsWithStorage = grpDataExtension.AddPushButton(elementsWithStorageButtonData)
        btnElementsWithStorage.LargeImage = My.Resources.DataExtention.ToBitmapImage()
        btnElementsWithStorage.ToolTip = "Retrieve Elements with Storage..."
        btnElementsWithStorage.Enabled = True
        btnElementsWithStorage.AvailabilityClassName = m_AssemblyName + ".CmdElementsWithStorage"


    End Sub
    ''' <summary>
    ''' Standard layout: the same five buttons, with the same internal names, classes and images,
    ''' placed directly on the panel with no separator.
    ''' </summary>
    Private Shared Sub AddPulldownButtonStandard(Panel As RibbonPanel)
        '--------------------------------------------------------------------------------
        'Création Button SetExtensibleData
        Dim setDataButtonData = New PushButtonData("BtnSetDataExtention", "SetExtensibleData" + vbCrLf + "to Clamp", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdSetExtensibleData")

        ' AddItem given a PushButtonData returns a PushButton, so the DirectCast holds. Buttons
        ' line up on the panel in the order they are added.
        Dim btnSetExtensibleData = DirectCast(Panel.AddItem(setDataButtonData), PushButton)
        btnSetExtensibleData.LargeImage = My.Resources.WriteDataExtention.ToBitmapImage()
        btnSetExtensibleData.ToolTip = "Set Data Extention To Clamp..."
        btnSetExtensibleData.Enabled = True
        btnSetExtensibleData.AvailabilityClassName = m_AssemblyName + ".CmdSetExtensibleData"

        '--------------------------------------------------------------------------------
        'Création Button RetrieveExtensibleData
        Dim retrieveDataButtonData = New PushButtonData("BtnRetrieveDataExtention", "RetrieveExtensibleData" + vbCrLf + "to Clamp", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdRetrieveExtensibleData")

        ' Second button on the panel, the retrieval command, configured exactly as in the group
        ' layout.
        Dim btnRetrieveExtensibleData = DirectCast(Panel.AddItem(retrieveDataButtonData), PushButton)
        btnRetrieveExtensibleData.LargeImage = My.Resources.RetrieveDataExtention.ToBitmapImage()
        btnRetrieveExtensibleData.ToolTip = "Retrieve Data Extention To Clamp..."
        btnRetrieveExtensibleData.Enabled = True
        btnRetrieveExtensibleData.AvailabilityClassName = m_AssemblyName + ".CmdRetrieveExtensibleData"

        '--------------------------------------------------------------------------------
        'Création Button EraseSchemaAndAllEntitiesV2
        Dim buttonV2Data = New PushButtonData("BtnEraseSchemaAndAllEntitiesV2", "EraseSchemaAndAllEntitiesV2" + vbCrLf + "from clamps and pipes", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV2")

        ' Erase V2 comes before erase V1 here too, keeping the same order as the pulldown.
        Dim btnEraseSchemaAndAllEntitiesV2 = DirectCast(Panel.AddItem(buttonV2Data), PushButton)
        btnEraseSchemaAndAllEntitiesV2.LargeImage = My.Resources.DeleteDataExtention.ToBitmapImage()
        btnEraseSchemaAndAllEntitiesV2.ToolTip = "Supprime le schéma et les entités des colliers et des tuyaux Version V2..."
        btnEraseSchemaAndAllEntitiesV2.Enabled = True
        btnEraseSchemaAndAllEntitiesV2.AvailabilityClassName = m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV2"

        '--------------------------------------------------------------------------------
        'Création Button EraseSchemaAndAllEntitiesV1
        Dim buttonV1Data = New PushButtonData("BtnEraseSchemaAndAllEntitiesV1", "EraseSchemaAndAllEntitiesV1" + vbCrLf + "from clamps and pipes", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV1")

        Dim btnEraseSchemaAndAllEntitiesV1 = DirectCast(Panel.AddItem(buttonV1Data), PushButton)
        btnEraseSchemaAndAllEntitiesV1.LargeImage = My.Resources.DeleteDataExtention.ToBitmapImage()
        btnEraseSchemaAndAllEntitiesV1.ToolTip = "Supprime le schéma et les entités des colliers et des tuyaux Version V1..."
        btnEraseSchemaAndAllEntitiesV1.Enabled = True
        btnEraseSchemaAndAllEntitiesV1.AvailabilityClassName = m_AssemblyName + ".CmdDeleteSchemaAndEntitiesV1"

        '--------------------------------------------------------------------------------
        'Création Button RetrieveElementsWithStorage
        Dim elementsWithStorageButtonData = New PushButtonData("BtnElementsWithStorage", "ElementsWithStorage", [Assembly].GetExecutingAssembly().Location, m_AssemblyName + ".CmdElementsWithStorage")

        ' Last button on the panel, the storage listing command, added without any separator
        ' before it.
        Dim btnElementsWithStorage = DirectCast(Panel.AddItem(elementsWithStorageButtonData), PushButton)
        btnElementsWithStorage.LargeImage = My.Resources.DataExtention.ToBitmapImage()
        btnElementsWithStorage.ToolTip = "Retrieve Elements with Storage..."
        btnElementsWithStorage.Enabled = True
        btnElementsWithStorage.AvailabilityClassName = m_AssemblyName + ".CmdElementsWithStorage"


    End Sub

End Class
