' Restricts what a user can pick during Revit's interactive selection by supplying
' ISelectionFilter classes, which Revit calls back for each candidate element (AllowElement) and,
' for sub-element picks, for each reference (AllowReference). Most filters compare the element's
' built-in category id against a fixed set and then require at least one connector, read from
' MEPModel.ConnectorManager for family instances and straight from the Pipe or Duct for curves.
' Some others look at type data instead: an "Api_Type" parameter value, the presence of a named
' parameter, the family name or a duct's end profile. Two filters are built with a list of element
' ids and keep or drop those ids; one is built with a Document so it can resolve picked faces.
' Option Compare Text makes every string comparison in these classes case-insensitive.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit.DB.Plumbing

''' <summary>
''' Filtra elementos relevantes en una selección. Solo se tiene en cuenta la selección de Clampes
''' </summary>
''' <remarks></remarks>
Public Class ClampSelectionFilter : Implements ISelectionFilter
    ''' <summary>
    ''' Accepts only pipe accessories whose family type is marked as a clamp; an element without a
    ''' category, such as some non-model elements, is rejected before any cast.
    ''' </summary>
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            ' Category.Id.Value is compared with the enum through its underlying integer, so the
            ' test is by built-in category id and not by the category's display name.
            If element.Category.Id.Value = BuiltInCategory.OST_PipeAccessory Then

                ' The cast assumes every pipe accessory is a FamilyInstance, and CType throws
                ' InvalidCastException otherwise; the marker is read from the type (Symbol), so
                ' all instances of one type share the result.
                Dim fi As FamilyInstance = CType(element, FamilyInstance)

                Return Me.IsClampType(fi.Symbol)

            End If
        End If
        Return False

    End Function

    ''' <summary>
    ''' Returning True for every reference means that only AllowElement narrows what can be picked.
    ''' </summary>
    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

    ''' <summary>
    ''' Two-pass test on the family type, with the result kept in the function-name variable so
    ''' either pass can set it.
    ''' </summary>
    Private Function IsClampType(Fis As FamilySymbol) As Boolean
        IsClampType = False
        Dim paramSet As ParameterSet = Fis.Parameters
        ' LookupParameter returns one parameter with that name or Nothing; AsString gives text
        ' only for string-storage parameters, so a non-text "Api_Type" fails here and is left to
        ' the second pass.
        Dim p As Parameter = Fis.LookupParameter("Api_Type")
        If p IsNot Nothing Then
            ' Under Option Compare Text a stored "Clamp" or "clamp" also matches, while a Nothing
            ' string is treated as empty and fails.
            IsClampType = (p.AsString = "CLAMP")
        End If

        ' When the first lookup fails, every parameter is scanned for one named "Api_Type" and its
        ' display string (AsValueString) is compared instead. There is no Exit For, so the last
        ' parameter with that name decides.
        If Not IsClampType Then
            For Each p2 As Parameter In paramSet
                If p2.Definition.Name = "Api_Type" Then
                    IsClampType = (p2.AsValueString = "CLAMP")
                End If
            Next
        End If
    End Function

End Class


''' <summary>
''' Filtra tuberías relevantes en una selección
''' </summary>
''' <remarks></remarks>
Public Class PipeSelectionFilter : Implements ISelectionFilter
    ''' <summary>
    ''' Accepts pipe curves that expose at least one connector, so pipes with an empty connector set
    ''' cannot be picked.
    ''' </summary>
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_PipeCurves Then
                ' Pipes carry their ConnectorManager directly, unlike family instances, which
                ' reach it through MEPModel.
                Dim pipeCurve As Pipe = CType(element, Pipe)
                Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                If Not cm Is Nothing Then
                    If cm.Connectors.Size > 0 Then Return True
                End If
            End If

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Filtra fittings relevantes en una selección
''' </summary>
''' <remarks></remarks>
Public Class FittingSelectionFilter : Implements ISelectionFilter
    ''' <summary>
    ''' Checks only the category, so a pipe fitting with no connectors still passes, unlike
    ''' FittingConnectedSelectionFilter.
    ''' </summary>
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_PipeFitting Then
                Return True
            End If

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Accepts pipe fittings that carry a parameter named "X1_CanBeCut"; the parameter's value is never
''' read, only its presence.
''' </summary>
Public Class FittingCanBeCutSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(ByVal eElement As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not eElement.Category Is Nothing Then
            If eElement.Category.Id.Value = BuiltInCategory.OST_PipeFitting Then
                Return IsCompatible(eElement)
            End If
        End If

        Return False
    End Function

    ''' <summary>
    ''' With i fixed at 1 the searched name is "X" &amp; "1" &amp; "_CanBeCut", that is
    ''' "X1_CanBeCut".
    ''' </summary>
    Private Function IsCompatible(ByVal Elem As Element) As Boolean

        Dim i As Integer = 1
        Return ExistParameter(Elem, "X" & i.ToString & "_CanBeCut")
    End Function

    ''' <summary>
    ''' Linear scan over the element's parameters that returns True at the first name match
    ''' (case-insensitive); an empty parameter set gives False.
    ''' </summary>
    Private Function ExistParameter(ByVal eElem As Element, ByVal FindParameterName As String) As Boolean
        'getting the parameters of the element

        For Each eParam As Parameter In eElem.Parameters
            'search the parameter accord to the parameter name
            If eParam.Definition.Name = FindParameterName Then
                Return True
            End If
        Next
        Return False
    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Pipe fittings qualify only when their MEP model exposes a connector manager holding at least one
''' connector.
''' </summary>
Public Class FittingConnectedSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_PipeFitting Then
                Dim fi As FamilyInstance = CType(element, FamilyInstance)
                ' The fitting is reached as a FamilyInstance, so CType throws if a pipe fitting
                ' element is of another class.
                Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                If Not cm Is Nothing Then
                    If cm.Connectors.Size > 0 Then Return True
                End If
            End If

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Accepts connected family instances from pipe accessories, pipe fittings, plumbing fixtures, one
''' category given by raw id, duct accessories and duct fittings.
''' </summary>
Public Class FittingAndFixturesSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                ' The raw number is cast to BuiltInCategory so it can share this Case list; it is
                ' matched purely by numeric id.
                Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures, CType(-2000140, BuiltInCategory)
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                ' The duct branch applies the same connector test as the pipe branch and gives the
                ' same result.
                Case BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_DuctFitting
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If

            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Accepts connected sprinklers, pipe accessories, pipe fittings and plumbing fixtures, plus pipe
''' curves with connectors.
''' </summary>
Public Class FittingAndPipeSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_Sprinklers, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                ' Pipe curves are cast to Pipe, because they are not FamilyInstance objects and
                ' have no MEPModel.
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class


''' <summary>
''' Same test as FittingAndPipeSelectionFilter without sprinklers.
''' </summary>
Public Class FittingAndPipeAndFixturesSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Accepts duct curves that expose at least one connector.
''' </summary>
Public Class DuctSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_DuctCurves Then
                ' Mechanical.Duct resolves against the imported Autodesk.Revit.DB namespace.
                Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                Dim cm As ConnectorManager = ductCurve.ConnectorManager
                If Not cm Is Nothing Then
                    If cm.Connectors.Size > 0 Then Return True
                End If
            End If

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Selecciona Tuberías o Ductos Circulares
''' </summary>
''' <remarks></remarks>
Public Class PipeOrDuctSelectionFilter : Implements ISelectionFilter
    ''' <summary>
    ''' Pipes need a connector, whereas ducts are accepted by end profile alone, so a rectangular or
    ''' oval duct is rejected.
    ''' </summary>
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_DuctCurves
                    'duct circular
                    Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                    ' Example: a duct whose first End connector reports Rectangular gives False; a
                    ' duct with no End connector keeps GetShape's Round default and gives True.
                    Return Me.GetShape(ductCurve) = ConnectorProfileType.Round


            End Select
        End If
        Return False
    End Function

    ''' <summary>
    ''' Returns the profile of the first End-type connector found, with Round as the default when
    ''' there is none.
    ''' </summary>
    Private Function GetShape(ByVal _duct As Mechanical.Duct) As ConnectorProfileType

        GetShape = ConnectorProfileType.Round

        ' Connectors of other types are skipped, and Exit For stops at the first End connector, so
        ' later connectors never change the result.
        For Each c As Connector In _duct.ConnectorManager.Connectors
            If c.ConnectorType = ConnectorType.End Then
                GetShape = c.Shape
                Exit For
            End If
        Next

    End Function


    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Accepts pipe fittings whose family name is one of three fixed names.
''' </summary>
Public Class UnionsSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_PipeFitting Then

                Dim Fis As FamilySymbol = TryCast(element, FamilyInstance).Symbol
                Return Me.IsUnionType(Fis)

            End If
        End If
        Return False

    End Function

    Private Function IsUnionType(Fis As FamilySymbol) As Boolean
        ' The test uses the family name, not the type name, and Or evaluates all three
        ' comparisons; any other spelling apart from letter case, such as a copied family with a
        ' suffix, is rejected.
        IsUnionType = (Fis.Family.Name = "GBT_PEHD_SMIR_P") Or (Fis.Family.Name = "GBT_PEHD_MES771_P") Or (Fis.Family.Name = "GBT_PEHD_BR400_P")
    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class

''' <summary>
''' Same as FittingAndPipeAndFixturesSelectionFilter with speciality equipment added to the
''' family-instance categories.
''' </summary>
Public Class FittingAndPipeAndFixturesAndSpecialEqSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures, BuiltInCategory.OST_SpecialityEquipment
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' The widest pipe-side set: sprinklers, accessories, fittings, speciality, plumbing and mechanical
''' equipment with connectors, plus connected pipes; ducts are never accepted.
''' </summary>
Public Class PlaceFittingSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_Sprinklers, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_SpecialityEquipment, BuiltInCategory.OST_PlumbingFixtures, BuiltInCategory.OST_MechanicalEquipment
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Duct-side set: mechanical equipment, duct fittings and duct accessories with connectors, plus
''' connected duct curves.
''' </summary>
Public Class PlaceDuctSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_DuctCurves
                    Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                    Dim cm As ConnectorManager = ductCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
End Class

''' <summary>
''' Combines the pipe and duct categories; each branch needs at least one connector, with the
''' manager read from MEPModel or from the curve according to the element's class.
''' </summary>
Public Class ElementsRotationWithConnectorSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves

                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
                Case BuiltInCategory.OST_DuctCurves
                    Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                    Dim cm As ConnectorManager = ductCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class

''' <summary>
''' Same categories as ElementsRotationWithConnectorSelectionFilter but without casts or connector
''' checks, so any element in those categories passes.
''' </summary>
Public Class ElementsRotationSelectionFilter : Implements ISelectionFilter

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Return True
                Case BuiltInCategory.OST_PipeCurves
                    Return True
                Case BuiltInCategory.OST_DuctCurves
                    Return True
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class

''' <summary>
''' Like ElementsRotationWithConnectorSelectionFilter, but it also requires the element's id to be
''' in the list given to the constructor.
''' </summary>
Public Class ElementsRotationInSelectionFilter : Implements ISelectionFilter

    ''' <summary>
    ''' Holds the caller's list object itself, so ids added or removed later by the caller change
    ''' what the filter accepts; Contains scans the list on each call.
    ''' </summary>
    Private m_ElementsIds As List(Of ElementId)
    Public Sub New(ByVal ElementsIds As List(Of ElementId))
        m_ElementsIds = ElementsIds
    End Sub

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        ' And evaluates both operands; example: with the list holding pipe A's id,
                        ' pipe A with two connectors passes, while pipe B with connectors or pipe
                        ' A with none is rejected.
                        If cm.Connectors.Size > 0 And m_ElementsIds.Contains(element.Id) Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 And m_ElementsIds.Contains(element.Id) Then Return True
                    End If
                Case BuiltInCategory.OST_DuctCurves
                    Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                    Dim cm As ConnectorManager = ductCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 And m_ElementsIds.Contains(element.Id) Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class

''' <summary>
''' Complement of ElementsRotationInSelectionFilter: same categories and connector test, but ids
''' present in the list are excluded.
''' </summary>
Public Class ElementsRotationOutSelectionFilter : Implements ISelectionFilter

    Private m_ElementsIds As List(Of ElementId)
    Public Sub New(ByVal ElementsIds As List(Of ElementId))
        m_ElementsIds = ElementsIds
    End Sub

    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            Select Case element.Category.Id.Value
                Case BuiltInCategory.OST_MechanicalEquipment, BuiltInCategory.OST_DuctFitting, BuiltInCategory.OST_DuctAccessory, BuiltInCategory.OST_PipeAccessory, BuiltInCategory.OST_PipeFitting, BuiltInCategory.OST_PlumbingFixtures
                    Dim fi As FamilyInstance = CType(element, FamilyInstance)
                    Dim cm As ConnectorManager = fi.MEPModel.ConnectorManager
                    If Not cm Is Nothing Then
                        ' Example: with the list holding fitting F's id, F is rejected and any
                        ' other connected fitting is accepted; an empty list leaves the connector
                        ' test alone.
                        If cm.Connectors.Size > 0 And Not m_ElementsIds.Contains(element.Id) Then Return True
                    End If
                Case BuiltInCategory.OST_PipeCurves
                    Dim pipeCurve As Pipe = CType(element, Pipe)
                    Dim cm As ConnectorManager = pipeCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 And Not m_ElementsIds.Contains(element.Id) Then Return True
                    End If
                Case BuiltInCategory.OST_DuctCurves
                    Dim ductCurve As Mechanical.Duct = CType(element, Mechanical.Duct)
                    Dim cm As ConnectorManager = ductCurve.ConnectorManager
                    If Not cm Is Nothing Then
                        If cm.Connectors.Size > 0 And Not m_ElementsIds.Contains(element.Id) Then Return True
                    End If
            End Select

        End If
        Return False

    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function

End Class

''' <summary>
''' Accepts generic-model family instances whose type is marked "NODAL" through the "Api_Type"
''' parameter.
''' </summary>
Public Class NodalSelectionFilter : Implements ISelectionFilter
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement

        If Not element.Category Is Nothing Then

            If element.Category.Id.Value = BuiltInCategory.OST_GenericModel Then

                Dim fi As FamilyInstance = CType(element, FamilyInstance)
                Return Me.IsNodalType(fi.Symbol)

            End If
        End If
        Return False

    End Function
    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        Return True
    End Function
    ''' <summary>
    ''' Mirrors IsClampType with "NODAL": a string-valued lookup first, then a scan of all
    ''' parameters comparing display text, where the last parameter so named decides.
    ''' </summary>
    Private Function IsNodalType(Fis As FamilySymbol) As Boolean
        IsNodalType = False
        Dim paramSet As ParameterSet = Fis.Parameters
        Dim p As Parameter = Fis.LookupParameter("Api_Type")
        If p IsNot Nothing Then
            IsNodalType = (p.AsString = "NODAL")
        End If

        If Not IsNodalType Then
            For Each p2 As Parameter In paramSet
                If p2.Definition.Name = "Api_Type" Then
                    IsNodalType = (p2.AsValueString = "NODAL")
                End If
            Next
        End If
    End Function
End Class

''' <summary>
''' Face picking: every element passes, and each picked reference is accepted only when it resolves
''' to a planar face in the document given at construction.
''' </summary>
Public Class PlanarFacesSelectionFilter : Implements ISelectionFilter

    Private m_doc As Document = Nothing
    Public Sub New(ByVal doc As Document)
        m_doc = doc
    End Sub

    ''' <summary>
    ''' Letting every element through leaves the whole decision to AllowReference, which Revit calls
    ''' for the face under the cursor.
    ''' </summary>
    Public Function AllowElement(element As Element) As Boolean Implements ISelectionFilter.AllowElement
        'solo puede seleccionar caras
        Return True
    End Function

    Public Function AllowReference(refer As Reference, point As Autodesk.Revit.DB.XYZ) As Boolean Implements ISelectionFilter.AllowReference
        ' GetElement finds the element that owns the reference, and GetGeometryObjectFromReference
        ' returns the face (or other geometry) the reference points to.
        Dim thisFace As GeometryObject = m_doc.GetElement(refer).GetGeometryObjectFromReference(refer)
        ' Only PlanarFace passes, so cylindrical or other curved faces and a Nothing result are
        ' rejected.
        If thisFace IsNot Nothing AndAlso TypeOf (thisFace) Is PlanarFace Then
            Return True
        Else
            Return False
        End If
    End Function

End Class
