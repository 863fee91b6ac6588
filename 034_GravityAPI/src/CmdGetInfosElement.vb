' For each preselected family instance, opens its family for editing and reads its type's
' family-file path pseudo-parameter, once before and once after calling ElementDesign on the type
' and the family. It then shows that value and the opened family document's path, and closes the
' family without saving. The command is offered only while a sheet is the active view.
' GetLoadedSymbols opens an instance's family the same way and shows the name of each FamilySymbol
' that a collector finds in the document passed to it.
Option Compare Text

Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI

Imports Gravity.API.Common


<Transaction(TransactionMode.Manual)>
Public Class CmdGetInfosElement
    Implements Autodesk.Revit.UI.IExternalCommand, Autodesk.Revit.UI.IExternalCommandAvailability

    Public Function Execute(ByVal commandData As Autodesk.Revit.UI.ExternalCommandData,
                            ByRef message As String,
                            ByVal elements As Autodesk.Revit.DB.ElementSet) As Autodesk.Revit.UI.Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

        Dim uiApp As UIApplication = commandData.Application
        Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
        Dim Application As Application = uiApp.Application
        Dim Document As Document = uiDoc.Document


        ' The command acts only on the selection made before it was launched. With nothing
        ' selected, no dialog appears and it still returns Succeeded.
        Dim selectionIds As ICollection(Of ElementId) = uiDoc.Selection.GetElementIds()
        For Each Id As ElementId In selectionIds


            Dim selectedElement As Element = Document.GetElement(Id)

            If TypeOf selectedElement Is FamilyInstance Then

                Dim familyInstance As FamilyInstance = TryCast(selectedElement, FamilyInstance)

                If familyInstance.Symbol.Family.FamilyCategory.Name = "Mechanical Equipment" Then
                End If

                ' EditFamily opens a separate family document. No transaction is open here, which
                ' EditFamily requires, and the document opened here is closed at the end of each
                ' loop pass.
                Dim famDoc As Document = Document.EditFamily(familyInstance.Symbol.Family)
                Dim TEST_PARAM As String = String.Empty

                ' TEST_PARAM keeps the value from the later read when the parameter exists both
                ' times, and stays String.Empty if it is never found.
                Dim p As Autodesk.Revit.DB.Parameter = familyInstance.Symbol.Parameter(BuiltInParameter.FAMILY_RFA_PATH_PSEUDO_PARAM)
                If p IsNot Nothing Then
                    Dim value As String = p.AsValueString()
                    TEST_PARAM = p.AsString()
                End If

                If Not (familyInstance.Symbol Is Nothing) Then


                    ElementDesign(familyInstance.Symbol, False)
                    ElementDesign(familyInstance.Symbol.Family, False)

                    ' This second read comes after ElementDesign, so the dialog shows the value as
                    ' it stands after those calls.
                    Dim p2 As Autodesk.Revit.DB.Parameter = familyInstance.Symbol.Parameter(BuiltInParameter.FAMILY_RFA_PATH_PSEUDO_PARAM)
                    If p2 IsNot Nothing Then
                        Dim value As String = p2.AsValueString()
                        TEST_PARAM = p2.AsString()
                    End If

                End If

                TaskDialog.Show("BuiltInParameter : FAMILY_RFA_PATH_PSEUDO_PARAM = ", TEST_PARAM)
                TaskDialog.Show("Family PathName", famDoc.PathName)
                ' Closing with False discards any changes made in the family document, so nothing
                ' is saved back to the family file.
                famDoc.Close(False)
            End If
        Next


        Return Autodesk.Revit.UI.Result.Succeeded
    End Function

    ''' <summary>
    ''' Occurs before command execution; Returned value determines if command available or not
    ''' </summary>
    Public Function IsCommandAvailable(applicationData As UIApplication, selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Availability depends only on the active view being a sheet; the selected categories are
        ' not looked at.
        If applicationData.ActiveUIDocument IsNot Nothing AndAlso TypeOf applicationData.ActiveUIDocument.ActiveGraphicalView Is ViewSheet Then Return True
        Return False
    End Function

    Public Sub GetLoadedSymbols(document As Document, familyInstance As FamilyInstance)
        If familyInstance.Symbol Is Nothing = False Then
            Dim f As Family = familyInstance.Symbol.Family
            Dim famDoc As Document = document.EditFamily(f)
            ' only want to print out something if we opened the family document - avoids a crash if the family doc is not yet opened.
            If famDoc Is Nothing = False AndAlso famDoc.IsFamilyDocument Then

                Dim msg As String = "FamilySymbols in " + f.Name + ":" + vbLf
                Dim c As ICollection(Of Element) = New FilteredElementCollector(document).OfClass(GetType(FamilySymbol)).ToElements()
                For Each e As Element In c
                    Dim symbol As FamilySymbol = TryCast(e, FamilySymbol)
                    msg += vbTab + symbol.Name + vbLf
                Next
                TaskDialog.Show("Revit", msg)
            End If
            ' Whenever EditFamily returned a document, it is closed without saving, whether or not
            ' it passed the family-document check above.
            If famDoc IsNot Nothing Then famDoc.Close(False)
        End If
    End Sub

End Class
