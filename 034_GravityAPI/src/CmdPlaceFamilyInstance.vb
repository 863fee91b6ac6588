' Lets the user pick a pipe-fitting type from a list dialog, place it in the active project, and
' then reports how many family instances were created. Execute narrows the document's family
' symbols to the pipe-fitting category, loads each non-shared one into the picker, and resolves
' the choice by unique id. While the placement prompt runs, a DocumentChanged handler records
' every added element id. When the shared flag is set, the handler also posts Escape keystrokes to
' Revit's main window after the first addition. The handler is attached just before the prompt and
' removed in a Finally block, and the recorded ids are then counted for the closing message.
#Region "Namespaces"
Imports System
Imports System.Collections
Imports System.Collections.Generic

Imports Autodesk.Revit
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.DB.Electrical
Imports Autodesk.Revit.DB.Plumbing

Imports System.Drawing
Imports System.Windows.Forms

Imports System.Windows.Media
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WPF.UI.Controls.SymbolsList.CF
Imports Gravity.WIN.Common
#End Region ' Namespaces


<Transaction(TransactionMode.Manual)> _
<Regeneration(RegenerationOption.Manual)> _
<Journaling(JournalingMode.NoCommandData)> _
Class CmdPlaceFamilyInstance
     Implements IExternalCommand, IExternalCommandAvailability

     Public Sub New()

     End Sub

     ''' <summary>
     ''' Assigned in Execute before the handler is attached, because OnDocumentChanged posts its
     ''' keystrokes to this handle.
     ''' </summary>
     Dim _revit_window As IWin32Window

     ''' <summary>
     ''' Filled by OnDocumentChanged and cleared before each placement, so the final count covers
     ''' only the current run.
     ''' </summary>
     Dim m_AddedElementIds As New List(Of ElementId)

     ''' <summary>
     ''' Shared by all instances of this class and True by default, so each run stops prompting
     ''' after the first change that adds elements.
     ''' </summary>
     Private Shared _place_one_single_instance_then_abort As Boolean = True

     Public Function Execute(ByVal commandData As ExternalCommandData, ByRef message As String, ByVal elements As ElementSet) As Result Implements Autodesk.Revit.UI.IExternalCommand.Execute

         Dim uiapp As UIApplication = commandData.Application
         Dim uidoc As UIDocument = uiapp.ActiveUIDocument
         Dim doc As Document = uidoc.Document
         Dim app As ApplicationServices.Application = uiapp.Application


         Dim fi As New FilteredElementCollector(doc)
         ' Both filters narrow the same collector, so iteration yields only FamilySymbol elements
         ' in the pipe-fitting category.
         fi.OfCategory(BuiltInCategory.OST_PipeFitting)
         fi.OfClass(GetType(FamilySymbol))


         'color symbol
         Dim FamSymbForm As New CFListFamilySymbol(uiapp.Application.VersionNumber, False)


         ' FamSym starts as the first matching type, or Nothing when the document has none; an OK
         ' in the dialog replaces it.
         Dim FamSym As FamilySymbol = TryCast(fi.FirstElement(), FamilySymbol)

         Dim itor As FilteredElementIterator = fi.GetElementIterator()
         ' Rewinds the iterator so the walk starts from the first matching symbol.
         itor.Reset()
         While itor.MoveNext
             Dim symbol As FamilySymbol = TryCast(itor.Current, FamilySymbol)

             Dim isShared As Boolean = FamilyIsShared(symbol.Family)

             Dim rootSymbolType As Element = symbol.Document.GetElement(symbol.Family.GetTypeId())

             With FamSymbForm

                 ' Each pass overwrites the form's single set of entry properties before
                 ' AddSymbole decides whether to add them.
                 .UniqueId = symbol.UniqueId
                 .Image = symbol.GetPreviewImage(New System.Drawing.Size(200, 200))
                 .FamilyName = symbol.FamilyName

                 .Model = GetFisBuiltInParameters(symbol, BuiltInParameter.ALL_MODEL_MODEL)
                 .Description = GetFisBuiltInParameters(symbol, BuiltInParameter.ALL_MODEL_DESCRIPTION)

                 .TypeName = symbol.Name

                 'if shared Family, because cannot verifying
                 If Not isShared Then
                     .AddSymbole()
                 End If

             End With

         End While

         With FamSymbForm
             .ShowDialog(New WIN.Common.WindowHandle(uiapp.MainWindowHandle))
             If FamSymbForm.DialogResult = Windows.Forms.DialogResult.OK Then
                 ' The chosen entry's unique id is resolved back to an element, and the assignment
                 ' narrows it to FamilySymbol.
                 FamSym = uidoc.Document.GetElement(FamSymbForm.UniqueId)
                 .Dispose()


             Else
                 ' The form is disposed on both branches, before the cancel return here.
                 .Dispose()
                 Return Autodesk.Revit.UI.Result.Cancelled
             End If

         End With


         If Not FamSym Is Nothing Then
             m_AddedElementIds.Clear()
             ' This must be set before AddHandler, since the first placement fires
             ' OnDocumentChanged, which reads this handle.
             _revit_window = New WIN.Common.WindowHandle(uiapp.MainWindowHandle)
             ' The handler is attached only for the duration of the prompt, so ids are recorded
             ' only from changes made while placing.
             AddHandler app.DocumentChanged, AddressOf OnDocumentChanged
             Try
                 uidoc.PromptForFamilyInstancePlacement(FamSym)
             Catch ex As Autodesk.Revit.Exceptions.OperationCanceledException
                 ' ignore if operation cancelled by user
             Finally
                 ' This line is reached after normal completion, a caught cancel or any other
                 ' exception from the prompt, so the handler never stays attached.
                 RemoveHandler app.DocumentChanged, AddressOf OnDocumentChanged
             End Try

             Dim placed As Integer = 0
             ' Each recorded id is resolved again; ids that do not resolve to a FamilyInstance are
             ' not counted.
             For Each id As ElementId In m_AddedElementIds
                 Dim inst As FamilyInstance = TryCast(uidoc.Document.GetElement(id), FamilyInstance)
                 If inst IsNot Nothing Then
                     placed += 1
                 End If
             Next id
             ' {1} becomes "s" unless placed is 1, so 1 gives "1 Element placé." and 3 gives "3
             ' Elements placés."; 0 also takes the plural.
             TaskDialog.Show("Place un élément sanitaire", String.Format("{0} Element{1} placé{1}.", placed, If((1 = placed), "", "s")))
         End If

         Return Result.Succeeded

     End Function

     ' Keep track of element ids added to the document.
     Private Sub OnDocumentChanged(ByVal sender As Object, ByVal e As Autodesk.Revit.DB.Events.DocumentChangedEventArgs)
         ' Every added element id in the change is recorded, not only family instances, which is
         ' why the count after the prompt filters them.
         Dim added As ICollection(Of ElementId) = e.GetAddedElementIds()
         Dim cAdded As Integer = added.Count
         m_AddedElementIds.AddRange(added)

         ' Runs on the first change that adds anything, and two Escape key-down messages are
         ' posted to Revit's main window.
         If _place_one_single_instance_then_abort AndAlso (0 < cAdded) Then
             PressKey.PostMessage(_revit_window.Handle, PressKey.WM_KEYDOWN, PressKey.VK_ESCAPE, 0)
             PressKey.PostMessage(_revit_window.Handle, PressKey.WM_KEYDOWN, PressKey.VK_ESCAPE, 0)
         End If
     End Sub

     ''' <summary>
     ''' Returns the type's preview bitmap at a fixed 200 by 200 pixels, the same size Execute
     ''' requests directly.
     ''' </summary>
     Private Function GetPreviewImage(ByVal eType As ElementType) As Bitmap

         Dim size_ As New System.Drawing.Size(200, 200)
         Return eType.GetPreviewImage(size_)

     End Function

     ''' <summary>
     ''' Returns the parameter's AsString value; when Fs or the parameter is Nothing, no Return is
     ''' reached and the function yields Nothing rather than the empty Val.
     ''' </summary>
     Private Function GetFisBuiltInParameters(ByVal Fs As FamilySymbol, ByVal Bip As BuiltInParameter) As String

         Dim Val As String = String.Empty

         If Not Fs Is Nothing Then

             Dim p As Autodesk.Revit.DB.Parameter = Fs.Parameter(Bip)

             If Not p Is Nothing Then
                 Dim ss As String = p.AsValueString
                 Dim iVal As String = p.AsString

                 Val = iVal
                 Return Val
             End If

         End If

     End Function

     Private Function FamilyIsShared(ByVal FamilyToCheck As Family) As Boolean


         ' True only when the FAMILY_SHARED value is exactly 1; any other integer counts as not
         ' shared.
         If FamilyToCheck.Parameter(BuiltInParameter.FAMILY_SHARED).AsInteger = 1 Then

             FamilyIsShared = True

         Else

             FamilyIsShared = False

         End If

     End Function

#Region "Implement the interface method 'IsCommandAvailable' to control the command availability"
     Public Overloads Function IsCommandAvailable(ByVal applicationData As _
            UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements Autodesk.Revit.UI.IExternalCommandAvailability.IsCommandAvailable

         ' To button available, there must be an active open document and it must not be a Family document.
         If Not applicationData.ActiveUIDocument Is Nothing Then
             Return Not applicationData.ActiveUIDocument.Document.IsFamilyDocument
         End If
         ' Reached when Revit has no active UI document, which keeps the command disabled.
         Return False
     End Function

#End Region 'Implement the interface method 'IsCommandAvailable' to control the command availability

 End Class
