Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Mechanical
Imports Autodesk.Revit.UI
Imports Gravity.API.RoutingPreference.Tools

Namespace Common

    ''' <summary>
    ''' The duct twin of RoutingPreference.Tools.CsPipeSelectionUtils: the list of the document's
    ''' duct types, and of those whose routing preferences use the fitting, to choose one from.
    ''' </summary>
    Public Class CsDuctSelectionUtils

        ''' <summary>
        ''' Nothing when the dialog is cancelled.
        ''' </summary>
        Public Shared Function GetDuctTypeWithDialog(ByVal uiapp As UIApplication, ByVal Fis As FamilyInstance) As DuctType
            ' Requires an active document, since ActiveUIDocument is used without a check.
            Dim Doc As Document = uiapp.ActiveUIDocument.Document
            Dim dType As DuctType = Nothing

            Dim AllTypes = DuctPreferencesUtils.GetAllDuctTypes(Doc)
            Dim collDucts As New List(Of Gravity.WPF.DuctIdTypeItem)
            ' With no duct types the list stays empty and the dialog still opens.
            If AllTypes.Any() Then collDucts = DuctPreferencesUtils.ListIdDuctsType(Doc, AllTypes, "Tous raccords")

            ' The family name and type name joined by a space form the text used to look up this
            ' fitting and to label its list.
            Dim FamSymbol As String = Fis.Symbol.Family.Name + " " + Fis.Name
            Dim Available = DuctPreferencesUtils.GetAvailableDuctType(Doc, FamSymbol, Doc.Application.VersionNumber)
            Dim FittingDucts As New List(Of Gravity.WPF.DuctIdTypeItem)
            ' The fitting's list is filled only when at least one duct type uses it.
            If Available.Any() Then FittingDucts = DuctPreferencesUtils.ListIdDuctsType(Doc, Available, FamSymbol)

            Dim ShowDuctType = New Gravity.WPF.ListDucts()
            Dim wndHelper = New System.Windows.Interop.WindowInteropHelper(ShowDuctType)
            wndHelper.Owner = uiapp.MainWindowHandle
            With ShowDuctType
                .ListAllDucts = collDucts
                .ListFittingDucts = FittingDucts
                If .ShowDialog().GetValueOrDefault Then
                    ' The selected item's Id is turned back into an ElementId; TryCast gives
                    ' Nothing if that element is not a DuctType.
                    dType = TryCast(Doc.GetElement(New ElementId(.SelectedDuct.Id)), DuctType)
                End If
            End With
            ' Nothing both on cancel and when the selection does not resolve to a DuctType, so
            ' callers cannot tell the two apart.
            Return dType
        End Function

    End Class

End Namespace
