' Lets the user inspect the routing preferences of pipe and duct types in the active Revit
' document. The constructor fills the type combo boxes from element collectors and the size combo
' boxes from Analyzer's available segment sizes, and changing a type rebuilds its size list. Each
' button builds an Analyzer from the selected pipe type, and for one of them the selected size,
' then shows its XML result indented in the output text box. Selections round-trip through item
' text: the type is found again from its "Id:" suffix, and the size from its "mm" string.
Imports System.ComponentModel
Imports System.Text
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Plumbing
Imports System.Xml.Linq
Imports System.Xml
Imports Autodesk.Revit.UI
Imports Gravity.API.Common

Partial Public Class MainWindow
    Inherits System.Windows.Window
    ''' <summary>
    ''' Revit UI application passed in by the caller; every lookup here goes through its
    ''' ActiveUIDocument.Document.
    ''' </summary>
    Private ReadOnly m_application As UIApplication

    Public Sub New(application As UIApplication)
        InitializeComponent()
        m_application = application
        ' Without an active document no collector or Analyzer can run, so the window shows a
        ' dialog, closes and returns before any list is filled.
        If m_application.ActiveUIDocument Is Nothing Then
            TaskDialog.Show("RP Analysis", "Null Document")
            Close()
            Return
        End If
        ' Type lists must be filled before size lists, because each size list reads the currently
        ' selected type through GetSelectedPipeType or GetSelectedDuctType.
        PopulatePipeTypeList()
        PopulatePipeSizeList()
        PopulateDuctTypeList()
        PopulateDuctSizeList()
    End Sub
    ''' <summary>
    ''' Reverses the "{size}mm" text built by PopulatePipeSizeList: "100mm" loses its suffix, parses
    ''' to 100 and becomes about 0.328 feet. Only the pipe size box is read, so duct sizes never
    ''' reach an Analyzer.
    ''' </summary>
    Private Function GetSelectedSize() As Double
        Dim sizeText As String = Me.ComboBox_PipeSizes.SelectedItem.ToString()
        If sizeText.EndsWith("mm") Then sizeText = sizeText.Substring(0, sizeText.Length - 2)
        ' The list shows millimetres; Revit lengths are in feet (304.8 mm per foot).
        Return Double.Parse(sizeText) / 304.8
    End Function

    ''' <summary>
    ''' Rebuilds the pipe size list for the selected pipe type. Analyzer supplies sizes in feet,
    ''' each is shown converted to millimetres with an "mm" suffix, and the first one is selected.
    ''' </summary>
    Private Sub PopulatePipeSizeList()
        Me.ComboBox_PipeSizes.Items.Clear()
        Dim sizes = Analyzer.GetAvailablePipeSegmentSizes(Me.GetSelectedPipeType.RoutingPreferenceManager, m_application.ActiveUIDocument.Document)
        For Each size As Double In sizes
            Dim metricesize = UnitsExtensionMethods.FeetToMilimeter(size, 1)
            Me.ComboBox_PipeSizes.Items.Add($"{metricesize}mm")
        Next
        Me.ComboBox_PipeSizes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Works the same way as the pipe list, driven by the selected duct type's routing preferences;
    ''' nothing else in the window reads this list.
    ''' </summary>
    Private Sub PopulateDuctSizeList()
        Me.ComboBox_DuctSizes.Items.Clear()
        Dim sizes = Analyzer.GetAvailableDuctSegmentSizes(Me.GetSelectedDuctType.RoutingPreferenceManager, m_application.ActiveUIDocument.Document)
        For Each size As Double In sizes
            Dim metricesize = UnitsExtensionMethods.FeetToMilimeter(size, 1)
            Me.ComboBox_DuctSizes.Items.Add($"{metricesize}mm")
        Next
        Me.ComboBox_DuctSizes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Adds every PipeType in the document as "Name, Id: n", the exact text GetSelectedPipeType
    ''' parses back. The list is not cleared first, so a second call would add duplicates.
    ''' </summary>
    Private Sub PopulatePipeTypeList()
        Dim collector As FilteredElementCollector = New FilteredElementCollector(m_application.ActiveUIDocument.Document)
        collector.OfClass(GetType(PipeType))

        For Each pipeTypeItem As PipeType In collector.ToElements().Cast(Of PipeType)()
            Me.comboBox_PipeTypes.Items.Add($"{pipeTypeItem.Name}, Id: {pipeTypeItem.Id.ToString()}")
        Next
        Me.comboBox_PipeTypes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Duct counterpart, using the same "Name, Id: n" text that GetSelectedDuctType parses.
    ''' </summary>
    Private Sub PopulateDuctTypeList()
        Dim collector As FilteredElementCollector = New FilteredElementCollector(m_application.ActiveUIDocument.Document)
        collector.OfClass(GetType(DuctType))

        For Each ductTypeItem As DuctType In collector.ToElements().Cast(Of DuctType)()
            Me.comboBox_DuctTypes.Items.Add($"{ductTypeItem.Name}, Id: {ductTypeItem.Id.ToString()}")
        Next
        Me.comboBox_DuctTypes.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Splits the item text on ':' and expects exactly two parts, so a type name containing a colon
    ''' throws ArgumentException. Long.Parse accepts the space after the colon. TryCast yields
    ''' Nothing if the id resolves to an element that is not a PipeType.
    ''' </summary>
    Private Function GetSelectedPipeType() As PipeType
        Dim parts As String() = Me.comboBox_PipeTypes.SelectedItem.ToString().Split(":"C)

        If parts.Length <> 2 Then Throw New ArgumentException()

        Dim typeId As ElementId = New ElementId(Long.Parse(parts(1)))

        Return TryCast(m_application.ActiveUIDocument.Document.GetElement(typeId), PipeType)
    End Function
    ''' <summary>
    ''' Uses the same parsing as GetSelectedPipeType, applied to duct types.
    ''' </summary>
    Private Function GetSelectedDuctType() As DuctType
        Dim parts As String() = Me.comboBox_DuctTypes.SelectedItem.ToString().Split(":"C)

        If parts.Length <> 2 Then Throw New ArgumentException()

        Dim typeId As ElementId = New ElementId(Long.Parse(parts(1)))

        Return TryCast(m_application.ActiveUIDocument.Document.GetElement(typeId), DuctType)
    End Function


    Private Sub button_CheckWarnings_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Here Analyzer gets only the routing preference manager and the document, with no size.
        Dim rpAnalyzer As Analyzer = New Analyzer(GetSelectedPipeType.RoutingPreferenceManager, m_application.ActiveUIDocument.Document)
        Dim queryResults As XDocument = rpAnalyzer.GetWarnings()

        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        settings.NewLineOnAttributes = False

        Dim builder As StringBuilder = New StringBuilder()
        ' Writes the XDocument into the StringBuilder through the indenting writer. Flush must
        ' come before the builder is read, or part of the output may still sit in the writer.
        Dim writer As XmlWriter = XmlWriter.Create(builder, settings)
        queryResults.WriteTo(writer)
        writer.Flush()
        writer.Close()

        Me.textBox_output.Text = builder.ToString()
    End Sub

    Private Sub button_CheckSpecificSize_Click(sender As Object, e As System.Windows.RoutedEventArgs)
        ' Passes the selected pipe size in feet, from GetSelectedSize, so the query targets one
        ' diameter.
        Dim rpAnalyzer As Analyzer = New Analyzer(GetSelectedPipeType.RoutingPreferenceManager, GetSelectedSize, m_application.ActiveUIDocument.Document)
        Dim queryResults As XDocument = rpAnalyzer.GetSpecificSizeQuery()

        Dim settings As XmlWriterSettings = New XmlWriterSettings()
        settings.Indent = True
        settings.NewLineOnAttributes = False

        Dim builder As StringBuilder = New StringBuilder()
        Dim writer As XmlWriter = XmlWriter.Create(builder, settings)
        queryResults.WriteTo(writer)
        writer.Flush()
        writer.Close()

        Me.textBox_output.Text = builder.ToString()
    End Sub

    ''' <summary>
    ''' Keeps the size list in step with the type, since another pipe type can offer a different set
    ''' of segment sizes.
    ''' </summary>
    Private Sub comboBox_PipeTypes_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Me.PopulatePipeSizeList()
    End Sub
    ''' <summary>
    ''' Does the same for ducts: a new duct type rebuilds the duct size list.
    ''' </summary>
    Private Sub comboBox_DuctTypes_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs)
        Me.PopulateDuctSizeList()
    End Sub

End Class
