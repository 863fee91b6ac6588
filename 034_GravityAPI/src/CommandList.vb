' Defines Revit external commands that each pair an Execute entry point with an IsCommandAvailable
' check. Most of them require an open project document and refuse the family editor; the about
' command is always available. Commands that edit the model first let the user pick elements with
' PickObject, and they turn a user cancel into Result.Cancelled. They then make one change inside
' a manual Transaction, rolling it back and showing an error dialog if that change throws. The
' listing command only reads families and reports symbol names in a TaskDialog.
Imports System.Text
Imports System.Windows.Forms

Imports Autodesk.Revit.UI

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI.Selection

Imports Gravity.API.Common

''' <summary>
''' Lists family symbols of the active project in a dialog; Execute drives only GetSanitarySymbols,
''' while the other public helpers each build their own dialog or transaction independently.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Friend Class CmdListFamily
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    Private _revit_window As System.Windows.Forms.IWin32Window

    Private m_AddedElementIds As New List(Of ElementId)
    Private Shared _place_one_single_instance_then_abort As Boolean = True


    ''' <summary>
    ''' Opens no transaction because GetSanitarySymbols only reads elements; the result is Succeeded
    ''' whenever the scan and dialog finish without throwing.
    ''' </summary>
    Public Function Execute(commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uidoc As UIApplication = commandData.Application
        ' ActiveUIDocument is dereferenced without a check; IsCommandAvailable returning False
        ' when there is none keeps the ribbon button disabled in that state.
        Dim doc As Document = uidoc.ActiveUIDocument.Document   'This command will work in the Revit EDITOR
        Dim app As Autodesk.Revit.ApplicationServices.Application = uidoc.Application


        GetSanitarySymbols(doc)


        Return Result.Succeeded

    End Function


    ''' <summary>
    ''' Asks the type for a 200 by 200 pixel preview bitmap; the size is fixed here, so callers
    ''' cannot choose another resolution.
    ''' </summary>
    Private Function GetPreviewImage(ByVal eType As ElementType) As System.Drawing.Bitmap
        Dim sz As New System.Drawing.Size(200, 200)
        Return eType.GetPreviewImage(sz)
    End Function

    ''' <summary>
    ''' Returns an empty string when either the symbol or the requested built-in parameter is
    ''' absent, otherwise the parameter's raw string value via AsString.
    ''' </summary>
    Private Function GetFisBuiltInParameters(ByVal Fs As Autodesk.Revit.DB.FamilySymbol,
                                             ByVal Bip As Autodesk.Revit.DB.BuiltInParameter) As String
        Dim outvalue As String = String.Empty

        Dim LocationParam As Autodesk.Revit.DB.Parameter


        If Fs Is Nothing Then
            Return outvalue
        End If

        LocationParam = Fs.Parameter(Bip)

        If LocationParam Is Nothing Then
            Return outvalue
        End If

        Dim ElevationOrOffset As String = LocationParam.AsValueString
        Return LocationParam.AsString
    End Function

    ''' <summary>
    ''' FAMILY_SHARED is read as an integer flag; exactly 1 gives True and any other value, such as
    ''' 0, gives False.
    ''' </summary>
    Private Function FamilyIsShared(ByVal FamilyToCheck As Autodesk.Revit.DB.Family) As Boolean
        Dim param As Autodesk.Revit.DB.Parameter
        Dim isShared As Integer

        param = FamilyToCheck.Parameter(Autodesk.Revit.DB.BuiltInParameter.FAMILY_SHARED)
        isShared = param.AsInteger

        If isShared = 1 Then
            Return True
        End If
        Return False
    End Function

    ''' <summary>
    ''' Disabled with no open document and inside the family editor, so Execute can assume a project
    ''' document.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        End If

        Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

    ''' <summary>
    ''' Builds one dialog text: the family name, then either a fixed line for an empty symbol set or
    ''' one "Nom:" line per symbol, each preceded by a blank-line break.
    ''' </summary>
    Public Sub GetInfoForSymbols(ByVal family As Autodesk.Revit.DB.Family)
        Dim results As Text.StringBuilder = New Text.StringBuilder("Le nom de la famille de l'élément sélectionné est : " + Convert.ToString(family.Name))
        Dim symbols As ISet(Of ElementId) = family.GetFamilySymbolIds
        If symbols.Count = 0 Then
            results.AppendLine(vbCrLf + ("Contains no family symbols."))
        Else
            results.AppendLine(vbCrLf + ("Les symboles de famille contenus dans cette famille sont: "))
            For Each familySymbolId As ElementId In symbols
                Dim familySymbol As FamilySymbol = TryCast(family.Document.GetElement(familySymbolId), FamilySymbol)
                results.AppendLine(vbCrLf + "Nom: " + familySymbol.Name)
            Next
        End If
        TaskDialog.Show("Revit", results.ToString())
    End Sub

    ''' <summary>
    ''' Treats the first parameter of the instance's type whose data type is a built-in category as
    ''' the family-type parameter, then reads the element ids that family allows for it. It sets the
    ''' parameter in its own transaction, so it must be called while no other transaction on that
    ''' document is open.
    ''' </summary>
    Public Sub GetNestedFamilyTypes(ByVal instance As FamilyInstance)
        Dim familyTypeParameterDefinition As Autodesk.Revit.DB.Parameter = Nothing
        Dim familyTypeParameterValues As ISet(Of ElementId) = Nothing
        Dim family As Family = instance.Symbol.Family
        For Each parameter As Autodesk.Revit.DB.Parameter In instance.Symbol.Parameters
            If Category.IsBuiltInCategory(parameter.Definition.GetDataType) Then
                familyTypeParameterDefinition = parameter
                familyTypeParameterValues = family.GetFamilyTypeParameterValues(parameter.Id)
                Exit For
            End If
        Next
        ' Two distinct exits: no qualifying parameter at all, versus a parameter whose
        ' allowed-value set is missing or empty; each shows its own dialog and changes nothing.
        If familyTypeParameterDefinition Is Nothing Then
            TaskDialog.Show("Warning", "The selected family has no FamilyType parameter defined.")
            Return
        End If
        If familyTypeParameterValues Is Nothing OrElse familyTypeParameterValues.Count = 0 Then
            TaskDialog.Show("Error", "A FamilyType parameter does not have any applicable values!?")
            Return
        End If
        ' Takes whichever id the set enumerates last, so the chosen nested type depends on the
        ' set's enumeration order.
        Dim actualNestedSymbolId As ElementId = familyTypeParameterValues.Last
        ' Comparing first avoids starting a transaction when the parameter already holds that id,
        ' leaving the undo history untouched.
        If actualNestedSymbolId <> familyTypeParameterDefinition.AsElementId Then
            Using trans = New Transaction(instance.Document, "Setting parameter value")
                trans.Start()
                familyTypeParameterDefinition.Set(actualNestedSymbolId)
                trans.Commit()
            End Using
        End If
    End Sub

    ''' <summary>
    ''' Scans every Family element in the document once and sorts its symbols into two lists by the
    ''' integer value of the family category id.
    ''' </summary>
    Sub GetSanitarySymbols(ByVal document As Document)
        Dim fixtures As List(Of FamilySymbol) = New List(Of FamilySymbol)
        Dim Orifices As List(Of FamilySymbol) = New List(Of FamilySymbol)
        Dim familyCollector = New FilteredElementCollector(document)
        Dim familyList As ICollection(Of Element) = familyCollector.OfClass(GetType(Family)).ToElements

        For Each e As Autodesk.Revit.DB.Element In familyList
            Dim aFamily As Autodesk.Revit.DB.Family = TryCast(e, Autodesk.Revit.DB.Family)

            Dim famCat As Category = aFamily.FamilyCategory
            ' Families with no category are skipped entirely, so their symbols appear in neither
            ' list.
            If famCat IsNot Nothing Then
                Dim familySymbolIds As ISet(Of ElementId) = aFamily.GetFamilySymbolIds()

                ' For example, a family whose category id is -2001160 sends all its symbols to
                ' fixtures, one at -2008055 sends them to Orifices, and any other id is ignored.
                If -2001160 = famCat.Id.IntegerValue Then
                    For Each fSym As ElementId In familySymbolIds
                        Dim aSymbol As Autodesk.Revit.DB.FamilySymbol = TryCast(e.Document.GetElement(fSym), Autodesk.Revit.DB.FamilySymbol)
                        fixtures.Add(aSymbol)
                    Next
                Else

                    If -2008055 = famCat.Id.IntegerValue Then
                        For Each fSym As ElementId In familySymbolIds
                            Dim aSymbol As Autodesk.Revit.DB.FamilySymbol = TryCast(e.Document.GetElement(fSym), Autodesk.Revit.DB.FamilySymbol)
                            Orifices.Add(aSymbol)
                        Next
                    End If
                End If
            End If
        Next

        ' Only the fixtures list is reported; each name goes on its own line after the heading.
        Dim plumbingFixtures = "PlumbingFixtures Types: "

        For Each fixture As FamilySymbol In fixtures
            plumbingFixtures += vbCrLf + fixture.Name
        Next
        TaskDialog.Show("Revit", plumbingFixtures)
    End Sub

End Class

''' <summary>
''' Lets the user pick one element and moves it so its location point lands on the internal origin
''' (0,0,0).
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdMoveToProjetOrigin
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability

    '********************************************************************************
    'Peut être utile
    ' http://www.revitapidocs.com/2019/e1c08289-d773-4edc-8e24-497556c4c12c.htm
    ' http://www.revitapidocs.com/2017.1/28cfe83a-64b4-b7bb-da6e-7d2d1848ca86.htm
    '********************************************************************************


    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        ' Starts as Failed and is switched to Succeeded only after the whole outer block
        ' completes.
        Execute = Result.Failed
        Dim uiapp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim rvtApp As Autodesk.Revit.ApplicationServices.Application = uiapp.Application
        Dim ActiveDoc As Document = uidoc.Document

        Dim Myelement As Autodesk.Revit.DB.Element
        Dim LocationPoints As LocationPoint = Nothing

        Try
            Try
                ' Pressing Escape raises OperationCanceledException, which the inner catch maps to
                ' Cancelled before any transaction exists.
                Dim Myreference As Reference = uidoc.Selection.PickObject(ObjectType.Element, "Sélectionnez un élément...")

                If Myreference Is Nothing Then
                    Return Result.Cancelled
                Else

                    Dim ptOnWorkingFace As XYZ = Myreference.GlobalPoint
                    Dim strLocation As String = ptOnWorkingFace.PointToString()

                    Myelement = ActiveDoc.GetElement(Myreference.ElementId)

                    ' DirectCast throws when the element is not a FamilyInstance; that exception
                    ' skips the inner catch, reaches the outer one, and is returned as Failed with
                    ' its text in Message.
                    Dim target As FamilyInstance = DirectCast(Myelement, FamilyInstance)
                    ' An element whose Location is Nothing leaves LocationPoints as Nothing, so no
                    ' move happens yet the command still reports Succeeded.
                    LocationPoints = DirectCast(Myelement.Location, LocationPoint)
                    Dim levelId As ElementId = target.GetLevelId()
                End If

            Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                Return Result.Cancelled
            End Try

            If Not LocationPoints Is Nothing Then

                Using Transaction As New Autodesk.Revit.DB.Transaction(ActiveDoc)

                    Try

                        Transaction.Start("MoveToProjetOrigin")

                        Dim transform As Transform = Transform.Identity
                        Dim transform1 As Transform = Transform.Identity

                        Dim vectorProject0 = New XYZ(0, 0, 0)
                        ' The translation is origin minus current point; a point at (10, 5, 3)
                        ' gives (-10, -5, -3), which brings it exactly to (0, 0, 0).
                        Dim vector As XYZ = vectorProject0 - LocationPoints.Point
                        Autodesk.Revit.DB.ElementTransformUtils.MoveElement(ActiveDoc, Myelement.Id, vector)

                        Transaction.Commit()
                    Catch ex As Exception
                        ' Rolling back before showing the dialog discards the partial move so the
                        ' model is unchanged when the error is reported.
                        Transaction.RollBack()
                        TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)

                        Return Result.Failed

                    End Try
                End Using

            End If

            Execute = Result.Succeeded

        Catch ex As Exception
            Message = ex.ToString()
            Return Result.Failed
        End Try

    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        End If

        Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

End Class

''' <summary>
''' Shows the licence about window for the running Revit version and, if the user asks for it in
''' that window, opens the licence manager afterwards.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdAboutGravity : Implements IExternalCommand, IExternalCommandAvailability


    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As Autodesk.Revit.DB.ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp As UIApplication = CommandData.Application
        Dim revitAppVersion As String = uiapp.Application.VersionNumber
        Try
            Dim dlgAboutLicence As New Gravity.WPF.Licence.AboutGravity(GravityApplication.ObjLicenceManager, False, revitAppVersion, False)

            ' Assigning Revit's main window handle as owner keeps the modal WPF window parented to
            ' Revit instead of floating as an independent top-level window.
            Dim helper As New System.Windows.Interop.WindowInteropHelper(dlgAboutLicence) With {
                .Owner = uiapp.MainWindowHandle
                    }

            Try
                dlgAboutLicence.ShowDialog()
                ' OpenLicenseManager is read only after ShowDialog returns, so the manager opens
                ' once the about window has closed.
                If dlgAboutLicence.OpenLicenseManager Then GravityApplication.OpenLicenceManager(uiapp.MainWindowHandle)
            Catch ex As Exception
                ' Errors while showing the dialog are reported to the user and still end in
                ' Succeeded; only failures while constructing the window return Failed.
                GravityApplication.ShowErrorDialog("OpenAboutGravity", "Une erreur c'est produite lors de l'ouverture de la boîte de dialogue About !." + vbCrLf + vbCrLf + ex.Message)
            End Try

        Catch E As Exception
            Return Result.Failed
        End Try

        Return Result.Succeeded

    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable

        ' No document check, so the command works even with nothing open.
        Return True

    End Function

End Class


''' <summary>
''' Disconnects the connector the user clicked nearest on a pipe or pipe fitting from whatever it is
''' joined to.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdDisConnectTo
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability


    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute


        Dim uiapp = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim rvtApp = uiapp.Application
        Dim doc As Document = uidoc.Document

        '--------------------------------------------
        Dim pickRef As Reference
        Try
            ' The selection filter restricts picks to pipes and fittings; the pick reference also
            ' carries the clicked point used to choose the nearest connector.
            pickRef = uidoc.Selection.PickObject(ObjectType.Element, New Gravity.API.Common.FittingAndPipeSelectionFilter(), "Sélectionnez le côté d'un Tuyau ou Raccord de canalisation à déconnecter...")
            If pickRef Is Nothing Then
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try
        '--------------------------------------------------

        Using trans = New Transaction(doc)
            Try
                trans.Start("Disconnecte 2 éléments")

                ' Select near the first element connect
                Dim nearFitConnector = Gravity.API.Common.CsConnectorUtils.SelNearConnector(pickRef, uidoc)
                ' A Nothing result means that connector has no partner, which leads to the
                ' information dialog instead of a disconnect.
                Dim connectedTo = Gravity.API.Common.CsConnectorUtils.GetIsConnectedAt(nearFitConnector)

                If connectedTo IsNot Nothing Then
                    nearFitConnector.DisconnectFrom(connectedTo)
                Else

                    Dim tdDisconnect As New TaskDialog("Déconnecte 2 éléments") With {
                        .MainIcon = TaskDialogIcon.TaskDialogIconInformation,
                        .MainInstruction = "L'élément est déjà déconnecté !."
                    }


                    tdDisconnect.Show()
                End If

                ' Committed in both branches; when the element was already disconnected the
                ' transaction simply holds no change.
                trans.Commit()

            Catch ex As Exception
                ' Any failure while locating or disconnecting connectors rolls back, shows the
                ' message, and returns Failed.
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using


        Return Result.Succeeded

    End Function

    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        End If

        Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

End Class


''' <summary>
''' Connects two different pipes or pipe fittings picked one after the other, delegating the
''' connector matching to the shared connector utilities.
''' </summary>
<Transaction(TransactionMode.Manual)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdConnectTo
    Implements Autodesk.Revit.UI.IExternalCommand
    Implements Autodesk.Revit.UI.IExternalCommandAvailability


    Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As Autodesk.Revit.DB.ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiapp = commandData.Application
        Dim uidoc As UIDocument = uiapp.ActiveUIDocument
        Dim rvtApp = uiapp.Application
        Dim doc As Document = uidoc.Document

        '--------------------------------------------
        Dim pickRef As Reference
        ' Each pick has its own cancel handling, so Escape on either prompt returns Cancelled
        ' without touching the model.
        Try
            pickRef = uidoc.Selection.PickObject(ObjectType.Element, New Gravity.API.Common.FittingAndPipeSelectionFilter(), "Sélectionnez un premier Tuyau ou Raccord de canalisation...")
            If pickRef Is Nothing Then
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try
        '--------------------------------------------------

        Dim pickRef1 As Reference
        Try
            pickRef1 = uidoc.Selection.PickObject(ObjectType.Element, New Gravity.API.Common.FittingAndPipeSelectionFilter(), "Sélectionnez un deuxième Tuyau ou Raccord de canalisation...")
            If pickRef1 Is Nothing Then
                Return Result.Cancelled
            End If

            'si The 2 elements are same
            If pickRef.ElementId.Equals(pickRef1.ElementId) Then
                Autodesk.Revit.UI.TaskDialog.Show("Gravity", "Les 2 éléments sont les mêmes" + vbCrLf + "Choisissez 2 éléments différents !.")
                Return Result.Cancelled
            End If

        Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
            Return Result.Cancelled
        End Try


        '-------------------------------------------------------------
        Using trans = New Transaction(doc)
            Try
                trans.Start("Connecte 2 éléments")

                ' Connect the two connectors together
                Gravity.API.Common.CsConnectorUtils.ConnectTo(pickRef, pickRef1, uidoc, True)
                trans.Commit()

            Catch ex As Exception
                trans.RollBack()
                TaskDialog.Show(My.Resources.Com_MsgErrorTitle, ex.Message)
                Return Result.Failed
            End Try
        End Using


        Return Result.Succeeded

    End Function

    ''' <summary>
    ''' Disabled without an open document or in the family editor, matching the other editing
    ''' commands.
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        If applicationData.ActiveUIDocument Is Nothing Then
            Return False
        End If

        Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
    End Function

End Class
