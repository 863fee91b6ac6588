' Revit external command that lets the user pick a pipe type and an elbow option in a WPF window,
' then changes that pipe type's elbow routing rule inside one transaction. It first checks that
' MEP is available and that pipe types exist. It then collects pipe types and elbow items to fill
' the window. It returns Cancelled if the window is dismissed without confirming.
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports System.IO
Imports Gravity
Imports Gravity.WPF

''' <summary>
''' Manual mode means Revit opens no transaction, so Execute starts and commits its own.
''' </summary>
<Autodesk.Revit.Attributes.Transaction(Autodesk.Revit.Attributes.TransactionMode.Manual)> _
Public Class CmdChangePreferenceElbow
    Implements IExternalCommand
    Implements IExternalCommandAvailability
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
        Dim document As Document = uiDoc.Document
        Dim selection As Autodesk.Revit.UI.Selection.Selection = uiDoc.Selection


        If (Not CsRoutingValidation.ValidateMep(commandData.Application.Application)) Then
            CsRoutingValidation.MepWarning()
            ' Returning Succeeded after a warning means Revit reports no failure, although nothing
            ' was changed.
            Return Result.Succeeded
        End If

        'Check if there are pipe materials defined. Warn the user and do not start the PrefWiz if materials do not exist
        If (Not CsRoutingValidation.ValidatePipesDefined(commandData.Application.ActiveUIDocument.Document)) Then
            CsRoutingValidation.PipesDefinedWarning()
            Return Result.Succeeded
        End If


        Dim pipeTypeSelectedIndex As Integer
        Dim groupRuleSelectedIndex As Integer
        Dim groupRuleSelected As ChangeElbowType = ChangeElbowType.Inverse

        Try
            Dim routingPref As RoutingPreferenceConstructor = New RoutingPreferenceConstructor(document)
            Dim libSegments = routingPref.Segments
            Dim libFittings = routingPref.Fittings
            Dim materials = routingPref.Materials
            Dim schedules = routingPref.PipeSchedules
            Dim pipeTypes As IEnumerable(Of PipeType) = routingPref.PipeTypes

            ' The window's pipe list is built from these elements, but the chosen index is later
            ' applied to routingPref.PipeTypes. The two sequences must therefore list types in the
            ' same order.
            Dim types As IEnumerable(Of PipeType) = GetAllPipeTypes(document)
            Dim listPipeTypes As List(Of PipeIdTypeItem) = New List(Of PipeIdTypeItem)

            If types.Count > 0 Then
                listPipeTypes = PipePreferencesUtils.ListIdPipesType(document, types, "Tous raccords")
            End If

            Dim listElbows As List(Of ElbowIdTypeItem) = Nothing


            ' When routingPref has no pipe types, listElbows stays Nothing and the window receives
            ' Nothing.
            If (pipeTypes.Count > 0) Then
                listElbows = PipePreferencesUtils.GetPipeElbowsInGroupIdType(document, pipeTypes, RoutingPreferenceRuleGroupType.Elbows, CanBeUsedFor.Alls)
            End If


            Dim revitWindow As IntPtr = uiApp.MainWindowHandle


            'pour ouvrir wpf
            Dim wnd_changelbows = New Gravity.WPF.PreferencePipes()

            ' Setting Owner to Revit's main window handle keeps the modal WPF window tied to
            ' Revit. The helper is not used after this.
            Dim helper As New System.Windows.Interop.WindowInteropHelper(wnd_changelbows) With {
                    .Owner = uiApp.MainWindowHandle
                }

            wnd_changelbows.ListPipes = listPipeTypes
            wnd_changelbows.ListElbows = listElbows
            wnd_changelbows.ShowDialog()


            If wnd_changelbows.DialogResult = True Then
                groupRuleSelectedIndex = wnd_changelbows.SelectedIndexRule
                Dim elbowRuleSelectedIndex = wnd_changelbows.SelectedIndexElbow
                Dim elbowRuleSelected = wnd_changelbows.SelectedElbow
                Dim pipeTypeSelected = wnd_changelbows.SelectedPipe
                pipeTypeSelectedIndex = wnd_changelbows.SelectedIndexPipe

                ' Elbow index 0 chooses Inverse. Any other index combines the Remove and Add flags
                ' into one value passed to ChangePipeRule.
                groupRuleSelected = If(wnd_changelbows.SelectedIndexElbow = 0, ChangeElbowType.Inverse, ChangeElbowType.Remove Or ChangeElbowType.Add)

            Else
                Return Result.Cancelled
            End If


            Dim strRuleGroup As String = "Coudes"
            Dim strPipeType As String = pipeTypes(pipeTypeSelectedIndex).Name

            Using transaction As Transaction = New Transaction(document)
                Try
                    transaction.Start("Change Préférence")

                    ' The rule group index and the change type both come from the window's
                    ' selection.
                    PipePreferencesUtils.ChangePipeRule(document, pipeTypes(pipeTypeSelectedIndex), RoutingPreferenceRuleGroupType.Elbows, groupRuleSelectedIndex, groupRuleSelected)
                    transaction.Commit()
                Catch e1 As Exception
                    ' Any exception here is rolled back, its full text is appended to the message
                    ' Revit displays, and the command returns Failed.
                    transaction.RollBack()
                    message = message & e1.ToString()
                    Return Result.Failed
                End Try
            End Using
        Catch e1 As RoutingPreferenceDataException
            ' Only this exception type is caught. It is shown in a dialog, and then execution
            ' falls through to return Succeeded. Other exceptions propagate to Revit.
            TaskDialog.Show("Change Preference error: ", e1.ToString())
        End Try

        Return Result.Succeeded
    End Function

    Public Function [IsCommandAvailable](applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' False when no document is open or the active one is a family document, so the command is
        ' unavailable there.
        Return applicationData.ActiveUIDocument IsNot Nothing AndAlso Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function


    Private Sub SelectPipeTypeHandler(Sender As Object, e As Integer)

    End Sub

    ''' <summary>
    ''' Duplicates a material under its name with "new" in front. It returns False and shows a
    ''' dialog when Revit returns no material. Creating the element requires an open transaction.
    ''' </summary>
    Private Function DuplicateMaterial(Material As Material) As Boolean
        Dim result = False

        Dim Name = "new" & Material.Name
        Dim NewMaterial = Material.Duplicate(Name)

        If NewMaterial Is Nothing Then
            TaskDialog.Show("Gravity", "Impossible de dupliquer un Matériau !.")
        Else

            result = True
        End If

        Return result
    End Function

    ''' <summary>
    ''' Writes every material in the document to a CSV file at a fixed path, one line per material,
    ''' after a header line.
    ''' </summary>
    Private Sub ListOutRevitMaterials(doc As Document)
        ' Create the filter for Materials
        Dim filter = New ElementClassFilter(GetType(Material))


        ' Use the filter in the FilteredElementCollector
        Dim Materials = New FilteredElementCollector(doc).WherePasses(filter).Cast(Of Material)()

        Using writeStream As StreamWriter = New StreamWriter("K:\Revit Gravity\2018\RevitMaterials.csv")
            writeStream.WriteLine(String.Format("Name, Class, Color, Shininess, Smoothness, Transpatency, SurfacePattern"))

            For Each m In Materials
                writeStream.WriteLine(String.Format("{0}, {1}, {2}, {3}, {4}, {5}", m.Name, m.MaterialClass, m.Color, m.Shininess, m.Smoothness, m.Transparency))
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Collects every PipeType element with a class filter. The cast runs over the list ToElements
    ''' returns, so the elements are gathered once here.
    ''' </summary>
    Private Function GetAllPipeTypes(document As Document) As IEnumerable(Of PipeType)
        Dim pipeTypeFilter As ElementClassFilter = New ElementClassFilter(GetType(PipeType))
        Dim pipeTypeCollector As FilteredElementCollector = New FilteredElementCollector(document)
        pipeTypeCollector.WherePasses(pipeTypeFilter)
        Return pipeTypeCollector.ToElements().Cast(Of PipeType)()
    End Function

End Class
