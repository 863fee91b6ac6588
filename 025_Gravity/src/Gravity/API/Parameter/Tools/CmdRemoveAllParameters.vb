' Removes user-defined family parameters from the active family document after the user confirms.
' Execute fills the two exclusion lists. It then walks every FamilyParameter from the
' FamilyManager and keeps only those that match neither list, carry no formula and are not
' built-in. The exclusion helpers read those lists, so the lists must be filled before the loop.
' All kept parameters are removed inside one manual transaction, which is committed once after the
' loop.
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection

Namespace Gravity.API.Parameter.Tools
#Region "Supprimer des Paramètres"
    <Transaction(TransactionMode.Manual)>
    <Regeneration(RegenerationOption.Manual)>
    <Journaling(JournalingMode.NoCommandData)>
    Public Class CmdRemoveAllParameters
        Implements IExternalCommand
        ''' <summary>
        ''' Names whose parameters are kept. The match is exact, so "d" is protected but "d4" is
        ''' not.
        ''' </summary>
        Private _ExcludeParameterName As List(Of String)
        ''' <summary>
        ''' Prefixes whose parameters are kept; for example, "ApiCode" or "NoArticle2" survive.
        ''' </summary>
        Private _ExcludeStartsWithParameterName As New List(Of String)
        Public Function Execute(commandData As ExternalCommandData, ByRef messages As String, elements As ElementSet) As Result Implements IExternalCommand.Execute
            Dim uiApp As UIApplication = commandData.Application
            Dim uiDoc As UIDocument = uiApp.ActiveUIDocument
            Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application
            Dim doc As Document = uiDoc.Document
            ' Both lists are refilled on each run before the loop, so the helpers see the same
            ' values every time.
            _ExcludeParameterName = New List(Of String) From {"d", "d1", "d2", "d3", "NoCAN"}
            _ExcludeStartsWithParameterName = New List(Of String) From {"NoArticle", "Api"}
            Dim MyFamManager As FamilyManager = doc.FamilyManager
            Dim MyFamParameterSet As IList(Of FamilyParameter) = MyFamManager.GetParameters
            Dim ResultList As New List(Of FamilyParameter)
            For Each fp As FamilyParameter In MyFamParameterSet
                If ExcludeParameter(fp.Definition.Name) Then Continue For
                If ExcludeStartsWithParameter(fp.Definition.Name) Then Continue For
                ' Parameters driven by a formula are left in place.
                If fp.Formula IsNot Nothing Then Continue For
                Dim definition = TryCast(fp.Definition, InternalDefinition)
                ' Built-in parameters report a BuiltInParameter other than INVALID and are
                ' skipped, so only user-defined ones reach the result list.
                If definition.BuiltInParameter <> BuiltInParameter.INVALID Then Continue For
                ResultList.Add(fp)
            Next

            ' When there is nothing to remove, the command ends as Cancelled without opening a
            ' transaction.
            If ResultList.Count = 0 Then
                Dim msg1 = "Aucun paramètre à supprimer ?."
                Dim Tsk = New TaskDialog("Supprime des paramètres") With {
                    .MainContent = msg1,
                    .MainIcon = TaskDialogIcon.TaskDialogIconInformation
                }
                Tsk.Show()
                Return Result.Cancelled
            Else
                Dim collector = (From p In New FilteredElementCollector(doc).OfClass(GetType(ParameterElement)).OfType(Of ParameterElement)()
                             Select definition = p.GetDefinition()
                             Where definition.BuiltInParameter = BuiltInParameter.INVALID).ToList()
                Dim msg1 = "Voulez-vous vraiment Supprimer " & ResultList.Count.ToString & " paramètre(s) ?."
                ' No is the default button, so pressing Enter declines. Any answer but Yes returns
                ' Cancelled before anything changes.
                Dim answer = New TaskDialog("Supprime des paramètres") With {
                                .MainContent = msg1,
                                .MainIcon = TaskDialogIcon.TaskDialogIconInformation,
                                .CommonButtons = TaskDialogCommonButtons.Yes Or TaskDialogCommonButtons.No,
                                .DefaultButton = TaskDialogResult.No
                            }.Show
                If answer <> TaskDialogResult.Yes Then
                    Return Result.Cancelled
                End If
            End If
            Dim t As New Transaction(commandData.Application.ActiveUIDocument.Document, "Supprime des paramètres")
            t.Start()
            Try
                For Each p As FamilyParameter In ResultList
                    ' Each removal has its own Try. A parameter that Revit refuses to remove is
                    ' passed over, the loop goes on with the rest, and the commit keeps whatever
                    ' was removed.
                    Try
                        MyFamManager.RemoveParameter(p)
                    Catch ex As ArgumentNullException
                    Catch ex As ArgumentException
                    Catch ex As InvalidOperationException
                    Catch ex As Exception
                    End Try
                Next
                t.Commit()
            Catch ex As Exception
                ' Exceptions that escape the loop or Commit land here. The rollback undoes every
                ' removal of this run, and the error text is shown.
                t.RollBack()
                TaskDialog.Show("Erreur", ex.Message)
                Return Result.Failed
            End Try
            Return Result.Succeeded
        End Function
        ''' <summary>
        ''' Méthode pour vérifier si un nom de paramètre donné est exclu.
        ''' </summary>
        ''' <param name="ParameterName">Nom du paramètre à vérifier.</param>
        ''' <returns>True si le nom de paramètre est exclu, sinon False.</returns>
        Private Function ExcludeParameter(ParameterName As String) As Boolean
            ' List.Contains uses ordinal, case-sensitive equality, so "NOCAN" is not excluded.
            Return _ExcludeParameterName.Contains(ParameterName)
        End Function

        ''' <summary>
        ''' Vérifie si un nom de paramètre commence par une chaîne de caractères exclue.
        ''' </summary>
        ''' <param name="ParameterName">Nom du paramètre à vérifier.</param>
        ''' <returns>True si le nom commence par une chaîne exclue, False sinon.</returns>
        Private Function ExcludeStartsWithParameter(ParameterName As String) As Boolean
            ' The first matching prefix returns True. With the default lists "Api_Length" is
            ' excluded, while "MyApi" is not, since the prefix must start the name.
            For Each pName In _ExcludeStartsWithParameterName
                If ParameterName.StartsWith(pName) Then Return True
            Next
            Return False
        End Function
    End Class
#End Region

End Namespace
