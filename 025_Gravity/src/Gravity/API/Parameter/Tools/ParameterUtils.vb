' Shared helpers for Revit parameters: adding family parameters, writing integer, length and
' ElementId values to element parameters (some overloads can show a warning dialog), reading
' values of the current family type, and finding which family parameter drives a connector's
' parameter. Because of Option Compare Text, every string = and Select Case in this file ignores
' case. ListElementsConnector chains GetConnectorElement and
' GetConnectorAssociatedDiameterParameter to build InfosElementConnectorItem rows. The adders and
' setters change the model, so the caller must have a transaction open. CmdListAllParameter is a
' read-only command that walks the active family document's parameters through
' GetFamilyParameterValue.
Option Compare Text

Imports Autodesk.Revit
Imports Autodesk.Revit.ApplicationServices
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.WPF.IfcTools


Namespace Gravity.API.Parameter.Tools

    ''' <summary>
    ''' Stateless container: every public helper is Shared and works only on the Revit objects
    ''' passed in, so callers need no instance.
    ''' </summary>
    Public Class ParameterUtils

        ''' <summary>
        ''' Adds a family parameter unless one with that name already exists; the check ignores
        ''' case. It returns Nothing both when the name is taken and when AddParameter throws,
        ''' because the exception is swallowed. Callers must therefore test for Nothing rather than
        ''' catch errors.
        ''' </summary>
        Public Shared Function AddFamilyParameter(ByVal eFamilyManager As FamilyManager, ByVal ParameterName As String, ByVal ParameterGroupe As ForgeTypeId, ByVal ParameterType As ForgeTypeId, ByVal IsInstance As Boolean) As FamilyParameter

            Dim eFamilyParameter As FamilyParameter = Nothing

            Try
                ' The existence check runs first, so a name that is already present gives Nothing
                ' instead of an exception from AddParameter.
                If ExistParameter(eFamilyManager, ParameterName) = False Then
                    eFamilyParameter = eFamilyManager.AddParameter(ParameterName, ParameterGroupe, ParameterType, IsInstance)
                End If
            Catch ex As Exception
            End Try

            Return eFamilyParameter
        End Function


        ''' <summary>
        ''' Same as the FamilyManager overload, but reads the manager from the document. Nothing
        ''' again means the name was taken or the add failed.
        ''' </summary>
        Public Shared Function AddFamilyParameter(ByVal doc As Document, ByVal ParameterName As String, ByVal ParameterGroupe As ForgeTypeId, ByVal ParameterType As ForgeTypeId, ByVal IsInstance As Boolean) As FamilyParameter

            Dim eFamilyParameter As FamilyParameter = Nothing

            Try
                If ExistParameter(doc.FamilyManager, ParameterName) = False Then
                    eFamilyParameter = doc.FamilyManager.AddParameter(ParameterName, ParameterGroupe, ParameterType, IsInstance)
                End If
            Catch ex As Exception
            End Try
            Return eFamilyParameter
        End Function

        ''' <summary>
        ''' Writes an integer to the first parameter found under ParaName. The result is set only on
        ''' success, so a read-only parameter leaves the function at its default, False.
        ''' </summary>
        Public Shared Function SetParaInt(ByVal Elem As Element, ByVal ParaName As String, ByVal Value As Integer) As Boolean

            Dim tParas As ParameterSet = Elem.Parameters
            Dim tPara As Autodesk.Revit.DB.Parameter = Nothing

            tPara = Elem.GetParameters(ParaName).Item(0)
            If tPara IsNot Nothing AndAlso tPara.IsReadOnly() = False Then
                tPara.Set(Value)
                SetParaInt = True
            End If

        End Function

        ''' <summary>
        ''' Guarded variant: it checks that the name exists before taking Item(0), and it catches
        ''' errors from Set. With WithMessage True, each failure shows a warning dialog instead of
        ''' failing silently. Any failure path returns False.
        ''' </summary>
        Public Shared Function SetParaInt(ByVal Elem As Element, ByVal ParaName As String, ByVal Value As Integer, ByVal WithMessage As Boolean) As Boolean

            Dim tParas As ParameterSet = Elem.Parameters
            Dim tPara As Autodesk.Revit.DB.Parameter = Nothing

            ' GetParameters can return several parameters with the same name (for example shared
            ' and family ones); only the first is ever written.
            If Elem.GetParameters(ParaName).Count > 0 Then

                Try

                    tPara = Elem.GetParameters(ParaName).Item(0)
                    If tPara IsNot Nothing AndAlso tPara.IsReadOnly() = False Then
                        tPara.Set(Value)
                        SetParaInt = True
                    End If
                Catch ex As Exception

                    ' The dialog shows the parameter name, the value that was attempted and the
                    ' Revit exception text, so the user can see why the write was rejected.
                    If WithMessage = True Then
                        Dim Str As String = "Erreur"
                        Dim taskDialog As New TaskDialog(Str)
                        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                        taskDialog.MainInstruction = vbCrLf + " Nom du Paramètre : " + ParaName + vbCrLf + " Valeur du Paramètre : " + Value.ToString() + vbCrLf + ex.Message
                        taskDialog.Show()
                    End If
                End Try


            Else

                If WithMessage = True Then
                    Dim Str As String = "Erreur"
                    Dim taskDialog As New TaskDialog(Str)
                    taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    taskDialog.MainInstruction = "Nom du Paramètre : " + ParaName + vbCrLf + "Ce paramètre n'existe pas !."
                    taskDialog.Show()
                End If
            End If
        End Function

        ''' <summary>
        ''' Treats Value as a length in the document's display unit and converts it to internal
        ''' units before writing. For example, with millimetres as the project length unit, 1000 is
        ''' stored as about 3.2808 feet. False means the parameter is read-only.
        ''' </summary>
        Public Shared Function SetParaDbl(ByVal Elem As Element, ByVal ParaName As String, ByVal Value As Double) As Boolean

            Dim tParas As ParameterSet = Elem.Parameters
            Dim tPara As Autodesk.Revit.DB.Parameter = Nothing
            tPara = Elem.GetParameters(ParaName).Item(0)

            ' The conversion unit comes from the document's Length format options, not from the
            ' target parameter's own spec, so non-length parameters also get this length scaling.
            Dim LengthUnitType As FormatOptions = Elem.Document.GetUnits().GetFormatOptions(SpecTypeId.Length)
            Dim valueInternal As Double = UnitUtils.ConvertToInternalUnits(Value, LengthUnitType.GetUnitTypeId())

            If tPara IsNot Nothing AndAlso tPara.IsReadOnly() = False Then
                tPara.Set(valueInternal)
                SetParaDbl = True
            End If

        End Function

        ''' <summary>
        ''' Caller chooses the unit of Value explicitly. For example, Value 1 with UnitTypeId.Meters
        ''' is stored as about 3.2808 internal feet, whatever the document's display units are.
        ''' </summary>
        Public Shared Function SetParaDbl(ByVal Elem As Element, ByVal ParaName As String, ByVal Value As Double, ByVal InputUnitType As Autodesk.Revit.DB.ForgeTypeId) As Boolean

            Dim tParas As ParameterSet = Elem.Parameters
            Dim tPara As Autodesk.Revit.DB.Parameter = Nothing
            tPara = Elem.GetParameters(ParaName).Item(0)
            If tPara IsNot Nothing AndAlso tPara.IsReadOnly() = False Then
                tPara.Set(UnitUtils.ConvertToInternalUnits(Value, InputUnitType))
                SetParaDbl = True
            End If

        End Function

        ''' <summary>
        ''' Combines the display-unit length conversion of the first SetParaDbl with the existence
        ''' check, exception catch and optional warning dialogs of the guarded SetParaInt. Any
        ''' failure returns False.
        ''' </summary>
        Public Shared Function SetParaDbl(ByVal Elem As Element, ByVal ParaName As String, ByVal Value As Double, ByVal WithMessage As Boolean) As Boolean

            Dim tParas As ParameterSet = Elem.Parameters
            Dim ListPara As IList(Of Autodesk.Revit.DB.Parameter)
            ListPara = Elem.GetParameters(ParaName)

            ' Conversion happens before the existence check, so the value is converted even when
            ' the parameter turns out to be missing; only the write depends on the check.
            Dim LengthUnitType As FormatOptions = Elem.Document.GetUnits().GetFormatOptions(SpecTypeId.Length)
            Dim valueInternal As Double = UnitUtils.ConvertToInternalUnits(Value, LengthUnitType.GetUnitTypeId())

            If ListPara.Count > 0 Then
                Dim tPara As Autodesk.Revit.DB.Parameter = Elem.GetParameters(ParaName).Item(0)
                Try
                    If tPara IsNot Nothing AndAlso tPara.IsReadOnly() = False Then
                        tPara.Set(valueInternal)
                        SetParaDbl = True
                    End If
                Catch ex As Exception
                    If WithMessage = True Then
                        Dim Str As String = "Erreur"
                        Dim taskDialog As New TaskDialog(Str)
                        taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                        taskDialog.MainInstruction = "Nom du Paramètre : " + ParaName + vbCrLf + " Valeur du Paramètre : " + Value.ToString() + vbCrLf + ex.Message
                        taskDialog.Show()
                    End If
                End Try
            Else
                If WithMessage = True Then
                    Dim Str As String = "Erreur"
                    Dim taskDialog As New TaskDialog(Str)
                    taskDialog.MainIcon = TaskDialogIcon.TaskDialogIconWarning
                    taskDialog.MainInstruction = "Nom du Paramètre : " + ParaName + vbCrLf + "Ce paramètre n'existe pas !."
                    taskDialog.Show()
                End If
            End If


        End Function



        ''' <summary>
        ''' Linear scan of a ParameterSet that returns the first parameter whose definition name
        ''' matches, ignoring case, or Nothing when none does.
        ''' </summary>
        Public Shared Function FindParaByName(ByVal paras As ParameterSet, ByVal name As String) As Autodesk.Revit.DB.Parameter
            FindParaByName = Nothing
            For Each p As Autodesk.Revit.DB.Parameter In paras
                ' With Option Compare Text, "width" matches a definition named "Width".
                If p.Definition.Name = name Then
                    FindParaByName = p
                    Exit For
                End If
            Next
        End Function


        ''' <summary>
        ''' True when the element exposes at least one parameter under this name, using Revit's own
        ''' GetParameters name lookup.
        ''' </summary>
        Public Shared Function ExistParameter(ByVal Elem As Element, ByVal FindParameterName As String) As Boolean
            ExistParameter = False

            If Elem.GetParameters(FindParameterName).Count > 0 Then
                ExistParameter = True
            End If

        End Function

        ''' <summary>
        ''' Family-side existence test used by both AddFamilyParameter overloads. It scans every
        ''' family parameter and stops at the first name match, which ignores case.
        ''' </summary>
        Public Shared Function ExistParameter(ByVal fManager As FamilyManager, ByVal FindParameterName As String) As Boolean
            ExistParameter = False
            For Each p As FamilyParameter In fManager.Parameters
                ' Because the comparison ignores case, "Diametre" and "DIAMETRE" count as the same
                ' existing parameter.
                If p.Definition.Name = FindParameterName Then
                    ExistParameter = True
                    Exit For
                End If
            Next
        End Function

        Public Shared Function SetParaInt(ByVal elem As Element, ByVal paraIndex As BuiltInParameter, ByVal value As Integer) As Boolean

        End Function

        ''' <summary>
        ''' Clears an ElementId parameter by setting it to id -1, the invalid element id. It returns
        ''' False without writing when the parameter is read-only.
        ''' </summary>
        Public Shared Function SetParaNullId(ByVal para As Autodesk.Revit.DB.Parameter) As Boolean

            Dim NullId As New ElementId(-1)
            If para.IsReadOnly = False Then
                para.[Set](NullId)
                SetParaNullId = True
            Else
                SetParaNullId = False
            End If
        End Function


        ''' <summary>
        ''' Builds a readable label for an element from its category, family and type names. For
        ''' example, category "Doors", family "Single-Flush" and name "0915 x 2134mm" give: Doors
        ''' 'Single-Flush' '0915 x 2134mm'.
        ''' </summary>
        Public Shared Function ElementDesign(ByVal e As Element) As String
            Dim ElementType As String = ""
            ' Elements without a category fall back to their .NET class name, so the label is
            ' never empty.
            If e.Category IsNot Nothing Then
                ElementType = e.Category.Name
            Else
                ElementType = e.[GetType]().Name
            End If
            ' Only family instances add the quoted family name; other elements get just the
            ' category and their own name.
            Dim inst As FamilyInstance = TryCast(e, FamilyInstance)
            If inst IsNot Nothing Then
                ElementType = ElementType + " '" + inst.Symbol.Family.Name + "'"
            End If
            If e.Name IsNot Nothing Then
                ElementType = ElementType + " '" + e.Name + "'"
            End If
            Return ElementType
        End Function

        ''' <summary>
        ''' Returns the name of the family parameter that drives the given built-in parameter of a
        ''' connector, or an empty string when none does. It scans every family parameter's
        ''' associated parameters.
        ''' </summary>
        Public Shared Function GetAssociatedParameter(ByVal Doc As Document, ByVal ConnElement As ConnectorElement, ByVal Bic As BuiltInParameter) As String

            Dim fManager = Doc.FamilyManager
            Dim ConnectorParameter = DirectCast(ConnElement, Element).Parameter(Bic)
            Dim v_return As String = String.Empty

            For Each familyParameter As FamilyParameter In Doc.FamilyManager.Parameters
                If familyParameter.AssociatedParameters.Size > 0 Then
                    For Each parameters As Autodesk.Revit.DB.Parameter In familyParameter.AssociatedParameters
                        ' A built-in parameter has the same Id on every element, so the owning
                        ' element must also match to be sure the association belongs to this
                        ' connector.
                        If ConnectorParameter.Id = parameters.Id Then
                            If parameters.Element.Id = DirectCast(ConnElement, Element).Id Then
                                ' Match! - use this parameter
                                v_return = familyParameter.Definition.Name
                                ' Exit For leaves only the inner loop; the outer scan goes on, so
                                ' if several family parameters match, the last one found wins.
                                Exit For
                            End If

                        End If
                    Next
                End If

            Next
            Return v_return
        End Function
#Region "Récupère le parametre familly de Dimaètre du connecteur"
        ''' <summary>
        ''' Returns the family parameter associated with the connector's pipe diameter, using the
        ''' same two-level Id match as GetAssociatedParameter. It returns Nothing when the connector
        ''' has no diameter parameter or when no family parameter drives it.
        ''' </summary>
        Public Shared Function GetConnectorAssociatedDiameterParameter(ByVal Doc As Document, ByVal ConnElement As ConnectorElement) As FamilyParameter

            Dim fManager = Doc.FamilyManager

            Dim v_connectorParameter = DirectCast(ConnElement, Element).Parameter(BuiltInParameter.RBS_PIPE_DIAMETER_PARAM)

            Dim v_FamilyParaDiameter As FamilyParameter = Nothing
            ' A duct or cable tray connector has no pipe diameter parameter.
            If v_connectorParameter Is Nothing Then Return v_FamilyParaDiameter

            ' As in GetAssociatedParameter, Exit For only ends the inner loop, so the last
            ' matching family parameter is the one returned.
            For Each familyParameter As FamilyParameter In Doc.FamilyManager.Parameters

                If familyParameter.AssociatedParameters.Size > 0 Then

                    For Each parameters As Autodesk.Revit.DB.Parameter In familyParameter.AssociatedParameters

                        If v_connectorParameter.Id = parameters.Id Then
                            If parameters.Element.Id = DirectCast(ConnElement, Element).Id Then
                                ' Match! - use this parameter
                                v_FamilyParaDiameter = familyParameter
                                Exit For
                            End If
                        End If

                    Next

                End If

            Next

            Return v_FamilyParaDiameter

        End Function
#End Region

        ''' <summary>
        ''' Private instance counterpart that returns the FamilyParameter instead of its name. With
        ''' no Exit For, every associated parameter is checked and the last match is kept.
        ''' </summary>
        Private Function GetConnectorAssociatedParameter(ByVal Doc As Document, ByVal ConnElement As ConnectorElement, ByVal Bic As BuiltInParameter) As FamilyParameter

            Dim fManager = Doc.FamilyManager
            Dim ConnectorParameter = DirectCast(ConnElement, Element).Parameter(Bic)
            Dim empParameter As FamilyParameter = Nothing

            For Each familyParameter As FamilyParameter In Doc.FamilyManager.Parameters
                If familyParameter.AssociatedParameters.Size > 0 Then
                    For Each parameters As Autodesk.Revit.DB.Parameter In familyParameter.AssociatedParameters
                        ' Same rule as above: the parameter Id and the owning element Id must both
                        ' match this connector.
                        If ConnectorParameter.Id = parameters.Id Then
                            If parameters.Element.Id = DirectCast(ConnElement, Element).Id Then
                                ' Match! - use this parameter
                                empParameter = familyParameter
                            End If

                        End If
                    Next
                End If

            Next
            Return empParameter
        End Function

#Region "Retourne la liste des connecteur présent dans le document"
        ''' <summary>
        ''' Collects every ConnectorElement in the document whose element name equals "Raccord".
        ''' Connectors with other names are left out.
        ''' </summary>
        Public Shared Function GetConnectorElement(ByVal doc As Document) As List(Of ConnectorElement)

            Dim Filtre As ElementClassFilter = New ElementClassFilter(GetType(ConnectorElement))

            Dim Collector As FilteredElementCollector = New FilteredElementCollector(doc)
            Collector.WherePasses(Filtre)

            ' The VB query's = follows Option Compare Text, so "raccord" or "RACCORD" also match.
            ' The query is deferred and only runs at ToList.
            Dim Results = From element In Collector
                          Where element.Name = "Raccord"

            Dim SelectionResults = From element In Results
                                   Select element

            Dim ConElementList As List(Of ConnectorElement) = SelectionResults.Cast(Of ConnectorElement).ToList

            Return ConElementList

        End Function
#End Region

        ''' <summary>
        ''' Builds one row per named connector whose diameter is driven by a family parameter. Each
        ''' row holds the connector's id and name and the driving parameter's name and id.
        ''' </summary>
        Public Shared Function ListElementsConnector(ByVal Doc As Document) As List(Of InfosElementConnectorItem)

            Dim listItems As New List(Of InfosElementConnectorItem)


            ' Project documents skip the loop entirely and get an empty list rather than Nothing.
            If Doc.IsFamilyDocument = True Then

                Dim ConElementList As List(Of ConnectorElement) = GetConnectorElement(Doc)
                For Each ConElement As ConnectorElement In ConElementList

                    Dim InElementConnector As New InfosElementConnectorItem()
                    Dim i = GetConnectorAssociatedDiameterParameter(Doc, ConElement)
                    ' i is Nothing when the connector's diameter is not linked to a family
                    ' parameter, or when it has none (duct or cable tray); it is then left out.
                    If i Is Nothing Then Continue For
                    InElementConnector.ElementConnectorId = DirectCast(ConElement, Element).Id
                    InElementConnector.ParameterName = DirectCast(ConElement, Element).Name
                    InElementConnector.ParameterAssociatedName = i.Definition.Name
                    InElementConnector.ParameterAssociatedId = i.Id
                    listItems.Add(InElementConnector)
                Next

            End If
            Return listItems

        End Function


        ''' <summary>
        ''' Looks up a family parameter by name and reads its value from the current type as a boxed
        ''' Double, ElementId, Integer or String, according to its storage type.
        ''' </summary>
        Public Shared Function GetFamilyParameterValue(ByVal doc As Document, ByVal eFamilyManager As FamilyManager, ByVal ParameterName As String) As Object

            Dim eParalueObj As Object = Nothing

            Dim eFamilyParameter As FamilyParameter = eFamilyManager.Parameter(ParameterName)

            ' Both checks are needed: an unknown name gives no FamilyParameter, and a family
            ' without types has no CurrentType to read from.
            If eFamilyParameter IsNot Nothing AndAlso eFamilyManager.CurrentType IsNot Nothing Then

                Dim eParaleId As ElementId = eFamilyParameter.Id
                Dim eParameterElement As ParameterElement = TryCast(doc.GetElement(eParaleId), ParameterElement)

                ' Values come from the current family type. Doubles are in internal units, for
                ' example feet for lengths. An unknown name, or a family with no type, returns
                ' Nothing.
                Select Case eFamilyParameter.StorageType
                    Case StorageType.[Double]
                        eParalueObj = eFamilyManager.CurrentType.AsDouble(eFamilyParameter)
                    Case StorageType.ElementId
                        eParalueObj = eFamilyManager.CurrentType.AsElementId(eFamilyParameter)
                    Case StorageType.Integer
                        eParalueObj = eFamilyManager.CurrentType.AsInteger(eFamilyParameter)
                    Case StorageType.String
                        eParalueObj = eFamilyManager.CurrentType.AsString(eFamilyParameter)
                End Select
            End If

            Return eParalueObj
        End Function


        ''' <summary>
        ''' Built-in-parameter variant of GetFamilyParameterValue. When the parameter and current
        ''' type exist, it never returns Nothing; it falls back to the formatted value string and
        ''' then to an empty string. Otherwise it returns Nothing.
        ''' </summary>
        Public Shared Function GetFamilyParameterValue(ByVal doc As Document, ByVal eFamilyManager As FamilyManager, ByVal Bis As BuiltInParameter) As Object

            Dim eParalueObj As Object = Nothing

            Dim eFamilyParameter As FamilyParameter = eFamilyManager.Parameter(Bis)

            If eFamilyParameter IsNot Nothing AndAlso eFamilyManager.CurrentType IsNot Nothing Then

                Dim eParaleId As ElementId = eFamilyParameter.Id
                Dim eParameterElement As ParameterElement = TryCast(doc.GetElement(eParaleId), ParameterElement)

                Select Case eFamilyParameter.StorageType
                    Case StorageType.[Double]
                        eParalueObj = eFamilyManager.CurrentType.AsDouble(eFamilyParameter)
                    Case StorageType.ElementId
                        eParalueObj = eFamilyManager.CurrentType.AsElementId(eFamilyParameter)
                    Case StorageType.Integer
                        eParalueObj = eFamilyManager.CurrentType.AsInteger(eFamilyParameter)
                    Case StorageType.String
                        eParalueObj = eFamilyManager.CurrentType.AsString(eFamilyParameter)
                End Select

                ' A String or ElementId read can yield Nothing, and StorageType.None matches no
                ' Case. Both then try the formatted display text from AsValueString.
                If eParalueObj Is Nothing Then
                    eParalueObj = eFamilyManager.CurrentType.AsValueString(eFamilyParameter)
                End If

                ' Final fallback, so callers can use the result as a string without a null check
                ' once the parameter and type were found.
                If eParalueObj Is Nothing Then
                    eParalueObj = String.Empty
                End If

            End If

            Return eParalueObj
        End Function

        ''' <summary>
        ''' Reads the integer value of the family parameter selected by the fixed built-in id, casts
        ''' it to the PartType enum and returns the enum member's name. It returns an empty string
        ''' for non-family documents.
        ''' </summary>
        Public Shared Function GetFamilyPartType(ByVal Familydocument As Document) As String

            Dim paraValue As String = String.Empty

            Dim PartTypIndex As BuiltInParameter = CType(-1114206, BuiltInParameter)

            Dim cpType As Integer

            If Familydocument.IsFamilyDocument = True Then
                Dim fam As Family = Familydocument.OwnerFamily
                Dim tCategory As Category = fam.FamilyCategory

                ' On recherche le parametre PartType se trouvant dans la famille
                Dim partTypeParameter As Autodesk.Revit.DB.Parameter = DirectCast(fam, Element).Parameter(PartTypIndex)
                Dim S = DirectCast(fam, Element).Parameter(PartTypIndex).AsValueString()
                ' Si le parametre est different de Nothing on verifie gère les differentes StrorageType
                Dim value As String = String.Empty
                If partTypeParameter IsNot Nothing Then
                    ' Only the Integer branch feeds cpType. For any other storage type cpType
                    ' keeps its initial 0, so the result is the PartType name for 0.
                    Select Case partTypeParameter.StorageType
                        Case StorageType.[Double]
                            Dim doubleValue As Double = partTypeParameter.AsDouble()
                        Case StorageType.ElementId
                            Dim idvalue As ElementId = partTypeParameter.AsElementId()
                        Case StorageType.Integer
                            cpType = partTypeParameter.AsInteger()
                        Case StorageType.String
                            Dim stringValue As String = partTypeParameter.AsString()
                        Case StorageType.None
                    End Select
                    ' Enum.GetName returns Nothing for an integer that is not a defined PartType
                    ' value, so the result can be Nothing as well as a name or an empty string.
                    Dim PartType As PartType = CType(cpType, PartType)
                    paraValue = [Enum].GetName(GetType(PartType), PartType)
                End If
            End If
            Return paraValue
        End Function


        ''' <summary>
        ''' Maps a legacy parameter-group name to a GroupTypeId, ignoring case. "INVALID" and any
        ''' unlisted name return the newly constructed ForgeTypeId unchanged.
        ''' </summary>
        Public Shared Function ConvertParamGroupToForgeTypeId(ByVal Param As String) As ForgeTypeId
            Dim v_ParamGroupType As New ForgeTypeId

            ' With Option Compare Text, "pg_identity_data" matches the IdentityData case.
            Select Case Param
                Case "INVALID"

                Case "PG_VISIBILITY"
                    v_ParamGroupType = GroupTypeId.Visibility
                Case "PG_IDENTITY_DATA"
                    v_ParamGroupType = GroupTypeId.IdentityData
                Case "PG_GENERAL"
                    v_ParamGroupType = GroupTypeId.Graphics
            End Select

            Return v_ParamGroupType

        End Function
        ''' <summary>
        ''' Maps a simple type name to a SpecTypeId, for example "Length" to SpecTypeId.Length,
        ''' ignoring case. Unlisted names return the newly constructed ForgeTypeId.
        ''' </summary>
        Public Shared Function ConvertParamTypeToForgeTypeId(ByVal Param As String) As ForgeTypeId

            Dim v_ParamType As New ForgeTypeId

            Select Case Param
                Case "YesNo"
                    v_ParamType = SpecTypeId.Boolean.YesNo
                Case "Integer"
                    v_ParamType = SpecTypeId.Int.Integer
                Case "Text"
                    v_ParamType = SpecTypeId.String.Text
                Case "Length"
                    v_ParamType = SpecTypeId.Length
                Case "Angle"
                    v_ParamType = SpecTypeId.Angle
            End Select

            Return v_ParamType

        End Function

#Region "Element Connector Classe"
        ''' <summary>
        ''' Plain data row filled by ListElementsConnector. ParameterName receives the connector
        ''' element's name, and ParameterAssociatedName and ParameterAssociatedId come from the
        ''' family parameter that drives its diameter.
        ''' </summary>
        Public Class InfosElementConnectorItem

            Private m_ElementConnectorId As ElementId
            Private m_ParameterAssociatedId As ElementId

            Private m_ParameterName As String
            Private m_ParameterAssociatedName As String

            Public Property ElementConnectorId() As ElementId
                Get
                    Return Me.m_ElementConnectorId
                End Get
                Set(ByVal value As ElementId)
                    Me.m_ElementConnectorId = value
                End Set
            End Property

            Public Property ParameterAssociatedId() As ElementId
                Get
                    Return Me.m_ParameterAssociatedId
                End Get
                Set(ByVal value As ElementId)
                    Me.m_ParameterAssociatedId = value
                End Set
            End Property


            Public Property ParameterName() As String
                Get
                    Return Me.m_ParameterName
                End Get
                Set(ByVal value As String)
                    Me.m_ParameterName = value
                End Set
            End Property

            Public Property ParameterAssociatedName() As String
                Get
                    Return Me.m_ParameterAssociatedName
                End Get
                Set(ByVal value As String)
                    Me.m_ParameterAssociatedName = value
                End Set
            End Property

        End Class

#End Region

    End Class


    ''' <summary>
    ''' The ReadOnly transaction mode means Revit opens no transaction, so this command must not
    ''' change the document.
    ''' </summary>
    <Transaction(TransactionMode.ReadOnly)>
    Public Class CmdListAllParameter
        Implements IExternalCommand


        ''' <summary>
        ''' Takes the active document's FamilyManager, indexes every family parameter by name in a
        ''' dictionary and reads each value through GetFamilyParameterValue. It then builds a sorted
        ''' list of the names. Whatever is read, it returns Succeeded.
        ''' </summary>
        Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

            Dim doc = CommandData.Application.ActiveUIDocument.Document
            Dim eFamilyManager As FamilyManager = doc.FamilyManager

            Dim numSelected As Integer = eFamilyManager.Parameters.Size
            Dim p = eFamilyManager.Parameter(BuiltInParameter.ID_PARAM)
            ' Sized to the parameter count so no resize is needed. The dictionary uses the default
            ' case-sensitive key comparison, and Add throws ArgumentException if a name appears
            ' twice.
            Dim dic As New Dictionary(Of String, FamilyParameter)(numSelected)

            For Each eFamilyParameter As FamilyParameter In eFamilyManager.Parameters
                Dim pName As String = eFamilyParameter.Definition.Name
                Dim pElem As Element = doc.GetElement(eFamilyParameter.Id)

                dic.Add(pName, eFamilyParameter)
                Dim pValue = ParameterUtils.GetFamilyParameterValue(doc, eFamilyManager, pName)
            Next

            ' Keys are copied into a list because Dictionary keys have no order; List.Sort then
            ' orders them with the current culture's string comparison.
            Dim keys As New List(Of String)(dic.Keys)

            keys.Sort()

            Return Result.[Succeeded]

        End Function

        ''' <summary>
        ''' Returns "s" for every count except 1, for example 0 gives "s" and 1 gives "".
        ''' </summary>
        Private Function PluralSuffix(ByVal n As Integer) As String
            Return If(1 <> n, "s", "")
        End Function

    End Class

End Namespace
