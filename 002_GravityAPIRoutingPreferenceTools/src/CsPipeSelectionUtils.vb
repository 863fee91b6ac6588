Imports System.Collections.Generic
Imports System.Linq
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WIN.Common

' Gérer les MEPPipeType APPARENTES.
Public Class CsPipeSelectionUtils
    ''' <summary>
    ''' Boite de dialogue Liste des Types de Tuyaux disponibles dans le Document actif
    ''' </summary>
    ''' <param name="uiapp"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>

    Public Shared Function GetPipeTypeWithDialog(ByVal uiapp As UIApplication,
                                                 ByVal Fis As FamilyInstance) As PipeType

        ' Needs an open active document; the pipe type lists and the returned type both come from
        ' it.
        Dim Doc As Document = uiapp.ActiveUIDocument.Document

        Dim pType As PipeType = Nothing
        ' Tous les raccords.
        Dim allPipeTypes = PipePreferencesUtils.GetAllPipeTypes(Doc)
        ' Both lists start empty and stay empty when no pipe type matches, so the dialog always
        ' receives a list, never Nothing.
        Dim collPipes As New List(Of Gravity.WPF.PipeIdTypeItem)
        If allPipeTypes.Any() Then
            collPipes = PipePreferencesUtils.ListIdPipesType(Doc, allPipeTypes, "Tous raccords")
        End If

        ' Raccords disponibles pour la pièce sélectionnée
        Dim FamSymbol As String = Fis.Symbol.Family.Name + " " + Fis.Name
        ' Seul un pipeType est retourné dans le dialogue spécifiant:Afficher tout
        Dim availablePipeTypes = PipePreferencesUtils.GetAvailablePipeType(Doc, FamSymbol, Doc.Application.VersionNumber)

        ' Liste des raccords disponibles
        Dim PipeFittingCol As New List(Of Gravity.WPF.PipeIdTypeItem)
        If availablePipeTypes.Any() Then
            PipeFittingCol = PipePreferencesUtils.ListIdPipesType(Doc, availablePipeTypes, FamSymbol)
        End If
        ' Faire afficher la Boite de Dialogue pour le choix des types de tuyaux.
        ' Hwnd Fenêtre Parent 
        Dim hwndParent = uiapp.MainWindowHandle()
        ' Declarative manner

        Dim ShowPipeType = New Gravity.WPF.ListPipes()
        ' Owning the WPF window by Revit's main window keeps the modal dialog above Revit and tied
        ' to it.
        Dim wndHelper = New System.Windows.Interop.WindowInteropHelper(ShowPipeType)
        wndHelper.Owner = uiapp.MainWindowHandle
        With ShowPipeType
            .ListAllPipes = collPipes
            .ListFittingPipes = PipeFittingCol
            Dim dialogResult = .ShowDialog()

            ' ShowDialog returns a nullable Boolean; a window closed with no result counts as
            ' cancel, and the function then returns Nothing.
            If dialogResult.GetValueOrDefault Then
                Dim p As Gravity.WPF.PipeIdTypeItem = .SelectedPipe
                ' TryCast gives Nothing if the chosen id is not a PipeType in this document.
                pType = TryCast(Doc.GetElement(New ElementId(p.Id)), PipeType)
            End If
        End With
        Return pType
    End Function
End Class
