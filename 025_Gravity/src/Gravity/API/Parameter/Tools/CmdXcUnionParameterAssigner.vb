' Lets the user pick union pipe-fitting instances in a family document and writes one chosen
' integer into their XC_UNION parameter. Execute runs the pick through UnionsSelectionFilter and
' finds each pick's XC_UNION parameter through AsParameterXcUnion, looking on the instance first
' and on its type second. It then asks for the value in the XcUnionAssigner WPF dialog, sets every
' collected parameter inside one transaction, and reports the count through InitTaskDialog. Option
' Compare Text makes the family-name tests in IsUnionType case-insensitive. IsCommandAvailable
' keeps the command disabled outside family documents.
Option Compare Text

Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports System.Windows.Interop
Imports Gravity.WIN.Common
Imports System.ComponentModel
Imports Autodesk.Revit.UI.Selection
Imports System.Windows.Documents
Imports Gravity.WPF

Namespace Gravity.API.Parameter.Tools

<Transaction(TransactionMode.Manual), Regeneration(RegenerationOption.Manual), Journaling(JournalingMode.UsingCommandData)>
Public Class CmdXcUnionParameterAssigner
  Implements IExternalCommand, IExternalCommandAvailability

  Const _type_prompt As String = "Assigne le Paramètre XC_UNION aux éléments d'unions..."


  Public Function Execute(ByVal CommandData As ExternalCommandData,
   ByRef Message As String,
   ByVal Elements As ElementSet) _
   As Result Implements IExternalCommand.Execute
    Dim UserInterfaceApplication As Autodesk.Revit.UI.UIApplication = CommandData.Application
    Dim UserInterfaceDocument As Autodesk.Revit.UI.UIDocument = UserInterfaceApplication.ActiveUIDocument
    Dim Application As Autodesk.Revit.ApplicationServices.Application = UserInterfaceApplication.Application
    Dim DocumentActive As Document = UserInterfaceDocument.Document
    Dim Rtt As Integer
    Dim AssignedCount As Integer
    Dim IdsShowIds As ICollection(Of ElementId) = New List(Of ElementId)

    ' elements selectiones
    Dim UnionsItems As New List(Of UnionItem)
    ' ids elements selectiones
    Dim sElementsIds As New List(Of ElementId)

    Try
      ' Selection des elements
      Dim MyReferences As IList(Of Reference) = UserInterfaceDocument.Selection.PickObjects(ObjectType.Element, New UnionsSelectionFilter(), "Sélectionnez des éléments Unions...")

      If Not MyReferences Is Nothing Then
        For Each MySingleReference As Reference In MyReferences
          IdsShowIds.Add(MySingleReference.ElementId)
        Next
      Else
        Return Result.Cancelled
      End If
    Catch ex As Exception
      Return Result.Cancelled
    End Try

    Dim ParaXcUnion As New Collections.Generic.List(Of Autodesk.Revit.DB.Parameter)
    ' Finishing the pick with nothing chosen leaves the list empty, and an information dialog is
    ' shown instead.
    If IdsShowIds.Count > 0 Then
      For Each SingleId As ElementId In IdsShowIds
        Dim el As Element = DocumentActive.GetElement(SingleId)
        Dim eType As ElementType = TryCast(DocumentActive.GetElement(el.GetTypeId()), ElementType)
        Dim fi = TryCast(el, FamilyInstance)
        Dim fs = fi.Symbol
        Dim ParaXcU As Autodesk.Revit.DB.Parameter = Nothing
        ' OrElse stops at the instance lookup when it succeeds, so a type parameter is used only
        ' when the instance has none; picks with neither are skipped but still count in the total
        ' shown at the end.
        If AsParameterXcUnion(el, Nothing, "XC_UNION", ParaXcU) OrElse AsParameterXcUnion(el, eType, "XC_UNION", ParaXcU) Then
          ParaXcUnion.Add(ParaXcU)
        End If
      Next
    Else
      Dim tdg As New Autodesk.Revit.UI.TaskDialog("Assigne le Paramètre XC_UNION aux éléments d'unions")
      tdg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
      tdg.MainContent = "Aucun élément de type union sélectionné dans cette Famille !."
      tdg.Show()
      Return Autodesk.Revit.UI.Result.Cancelled
    End If


    ' formulaire de saisie type union
    Rtt = 1
    Dim DlgXcUnion As New XcUnionAssigner

    ' Owning the WPF dialog by Revit's main window keeps it modal over Revit rather than a free
    ' top-level window.
    Dim helperdlg As New WindowInteropHelper(DlgXcUnion)
    helperdlg.Owner = UserInterfaceApplication.MainWindowHandle
    With DlgXcUnion
      .ObjProperties.IndexValue = Rtt
      .ShowDialog()
      ' DialogResult is Nullable, and both Nothing (window closed without a result) and False
      ' cancel with the model untouched; only True takes the entered index, which starts at 1.
      If .DialogResult.HasValue Then
        If .DialogResult Then
          Rtt = .ObjProperties.IndexValue
        Else
          Return Autodesk.Revit.UI.Result.Cancelled
        End If
      Else
        Return Autodesk.Revit.UI.Result.Cancelled
      End If
    End With


    ' All values are written in one transaction. If any Set throws, RollBack undoes the earlier
    ' ones and the command returns Failed. AssignedCount counts the Set calls that succeed.
    If ParaXcUnion.Count > 0 Then
      Using MyTransaction As New Transaction(DocumentActive)
        Try
          MyTransaction.Start("Assigne le Paramètre XC_UNION")
          For Each ParameterXcU In ParaXcUnion
            ' Set reports failure by returning False, which leaves AssignedCount unchanged but
            ' does not stop the loop.
            If ParameterXcU.Set(Rtt) Then
              AssignedCount += 1
            End If
          Next
          MyTransaction.Commit()
        Catch ex As Exception
          Message = ex.Message
          MyTransaction.RollBack()
          Return Autodesk.Revit.UI.Result.Failed
        End Try
      End Using
    End If

    ' The summary also runs when no parameter was found, and then it reports zero.
    InitTaskDialog(AssignedCount, IdsShowIds).Show()

    Return Result.Succeeded
  End Function


  ''' <summary>
  ''' The command is enabled only when a document is open and it is a family document.
  ''' </summary>
  Public Function IsCommandAvailable(ByVal applicationData As Autodesk.Revit.UI.UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
    If applicationData.ActiveUIDocument IsNot Nothing Then
      Return applicationData.ActiveUIDocument.Document.IsFamilyDocument
    Else
      Return False
    End If
  End Function

  ' si parametre XC_UNION dans le Famille ou les types Famille
  Private Function AsParameterXcUnion(ByVal eElement As Element, ByVal eType As ElementType, ParameterName As String, ByRef Param As Autodesk.Revit.DB.Parameter) As Boolean
    ' When a type is given, only the type is searched; when it is Nothing, only the instance's
    ' parameter set is searched, so the caller's two calls cover the instance and then the type.
    If eType IsNot Nothing Then
      Param = eType.LookupParameter(ParameterName)
      If Param IsNot Nothing Then
        Return True
      End If
    Else
      Param = ParameterUtils.FindParaByName(eElement.Parameters, ParameterName)
      If Param IsNot Nothing Then Return True
    End If
    Return False
  End Function

  Private Function InitTaskDialog(ByVal eCount As Integer, SelectedIds As ICollection(Of ElementId)) As Autodesk.Revit.UI.TaskDialog
    Dim tdg As New Autodesk.Revit.UI.TaskDialog("Assigne le Paramètre XC_UNION")

    With tdg
      ' Select Case True takes the first case whose condition holds, and eCount never drops below
      ' zero, so one case always matches; for example, 2 of 5 gives the plural message with 2 and
      ' 5.
      Select Case True
        Case eCount = 0
          tdg.MainContent = "Aucun Paramètre XC_Union a été assigné !."
        Case eCount = 1
          tdg.MainContent = $"{eCount} paramètre XC_UNION sur {SelectedIds.Count} a été assigné dans cette sélection !."
        Case eCount > 1
          tdg.MainContent = $"{eCount} paramètres XC_UNION sur {SelectedIds.Count} ont été assignés dans cette sélection !."
      End Select
      .MainIcon = TaskDialogIcon.TaskDialogIconInformation
    End With

    Return tdg
  End Function

End Class

''' <summary>
''' Restricts picking to pipe fittings whose family is one of six named union families; reference
''' picks pass without further checks.
''' </summary>
Public Class UnionsSelectionFilter : Implements ISelectionFilter

  Public Function AllowElement(element As Element) As Boolean Implements Autodesk.Revit.UI.Selection.ISelectionFilter.AllowElement
    If element.Category IsNot Nothing Then
      ' Built-in category ids equal their BuiltInCategory value, so comparing Value with the enum
      ' identifies pipe fittings.
      If element.Category.Id.Value = BuiltInCategory.OST_PipeFitting Then
        Dim fs As FamilySymbol = TryCast(element, FamilyInstance).Symbol
        Return IsUnionType(fs)
      End If
    End If
    Return False
  End Function


  Private Function IsUnionType(Fis As FamilySymbol) As Boolean
    ' Or evaluates every comparison, and under Option Compare Text a family named gbt_pehd_smir_p
    ' also matches.
    Return Fis.Family.Name = "GBT_PEHD_SMIR_P" Or Fis.Family.Name = "GBT_PEHD_MES771_P" Or Fis.Family.Name = "GBT_PEHD_BR400_P" Or
      Fis.Family.Name = "GBT_PEDB20_SMIR_P" Or Fis.Family.Name = "GBT_PEDB20_MES771_P" Or Fis.Family.Name = "GBT_PEDB20_BR400_P"
  End Function

  Public Function AllowReference(refer As Reference, point As XYZ) As Boolean Implements ISelectionFilter.AllowReference
    Return True
  End Function

End Class

End Namespace
