' Shows the parameters of the one element selected in the active Revit document as a table of
' name, storage type and value. Execute gathers the selection, and when it holds exactly one
' element, formats each non-null parameter as a tab-separated row. It passes the rows and a
' heading to PropertiesForm, whose constructor splits each row on the tab into three columns. The
' command only reads the model, which matches its read-only transaction mode.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports System.Windows.Forms
Imports System.Text

Namespace Gravity.API.Parameter.Tools


''' <summary>
''' Listes des paramètres de l'élément sélectionné
''' </summary>
<Transaction(TransactionMode.ReadOnly)>
<Regeneration(RegenerationOption.Manual)>
<Journaling(JournalingMode.UsingCommandData)>
Public Class CmdRetrieveElementParameters
  Implements IExternalCommand

  Public Function Execute(ByVal CommandData As ExternalCommandData,
 ByRef Message As String,
 ByVal Elements As ElementSet) _
 As Result Implements IExternalCommand.Execute

    Dim MyExecuteResult As Result = Result.Failed
    Dim MyUserInterfaceApplication As Autodesk.Revit.UI.UIApplication = CommandData.Application

    Dim MySelectedElements As New ElementSet

    For Each MyElementId As ElementId In MyUserInterfaceApplication.ActiveUIDocument.Selection.GetElementIds
      MySelectedElements.Insert(MyUserInterfaceApplication.ActiveUIDocument.Document.GetElement(MyElementId))
    Next

    ' Zero or several selected elements go to the Else branch, so the result stays Failed and an
    ' explanatory message is returned.
    If MySelectedElements.Size = 1 Then

      Dim eItem As ElementSetIterator = MySelectedElements.ForwardIterator
      ' A new iterator sits before the first item, so MoveNext is needed before Current yields the
      ' single element.
      eItem.MoveNext()
      Dim MyElement As Element = TryCast(eItem.Current, Element)

      Dim MyParaListString As New List(Of String)
      ' dumping element's params
      Dim MyParaSet As ParameterSet = MyElement.Parameters
      For Each MyParameter As Autodesk.Revit.DB.Parameter In MyParaSet
        If MyParameter IsNot Nothing Then
          Dim MySb As New StringBuilder
          ' Each row is built as name, type label and value separated by tabs, which matches the
          ' three columns PropertiesForm creates when it splits on Chr(9).
          MySb.AppendFormat("{0}" & vbTab, MyParameter.Definition.Name)
          Select Case MyParameter.StorageType
            Case StorageType.Double
              ' Doubles are stored in Revit internal units, and converting with the parameter's
              ' own unit type gives the shown value; for example, 1.0 internal feet with a
              ' millimetre unit becomes 304.8.
              Dim pValue As Double = UnitUtils.ConvertFromInternalUnits(MyParameter.AsDouble(), MyParameter.GetUnitTypeId)
              MySb.AppendFormat("Double" & vbTab & "{0}", pValue)
            Case StorageType.ElementId
              MySb.Append("Element" & vbTab)
              Dim ParameterEIdNewAsValue As New ElementId(MyParameter.AsElementId.IntegerValue)
              Dim MySingleElement As Element = MyUserInterfaceApplication.ActiveUIDocument.Document.GetElement(ParameterEIdNewAsValue)
              ' An id that resolves to no element, such as an unset reference, shows the fallback
              ' text instead of throwing.
              MySb.Append(If(MySingleElement IsNot Nothing, MySingleElement.Name, "Pas défini"))
            Case StorageType.Integer
              MySb.AppendFormat("integer" & vbTab & "{0}", MyParameter.AsInteger)
            Case StorageType.String
              MySb.AppendFormat("string" & vbTab & "{0}", MyParameter.AsString)
            Case StorageType.None
              MySb.AppendFormat("none" & vbTab & "{0}", MyParameter.AsValueString)
          End Select

          MyParaListString.Add(MySb.ToString)

        End If

      Next
      Dim ElementMessage As String
      ' Family instances get a heading naming their category, family and type, while other
      ' elements show only their own name.
      If TypeOf MyElement Is FamilyInstance Then
        Dim FamilyInstance As FamilyInstance = MyElement
        ElementMessage = "Element <" & FamilyInstance.Category.Name & " -> " & FamilyInstance.Symbol.FamilyName & " - " & FamilyInstance.Symbol.Name & "> sélectionné"
      Else
        ElementMessage = "Element <" & MyElement.Name & "> sélectionné"
      End If


      Using MyForm As New PropertiesForm(MyParaListString.ToArray)
      With MyForm
        .ElementName = ElementMessage
        .StartPosition = FormStartPosition.CenterParent
        .ShowDialog()
      End With
      End Using
      ' Success is reported only after the dialog has been closed.
      MyExecuteResult = Result.Succeeded
    Else
      Message = "Veuillez sélectionner un seul élément"
    End If


    Return MyExecuteResult

  End Function
End Class
End Namespace
