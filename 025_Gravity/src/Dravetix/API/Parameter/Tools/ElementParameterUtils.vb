' Reads a Revit element's type and instance parameters into one ElementParameters object, built
' once in the constructor of ElementParametersUtils. Named fields are taken from the type first,
' then overwritten by same-named instance parameters during a single pass over the element's
' parameter set. Names of indexed variables such as X2_Diameter are parsed by GetTypeVariable and
' routed through SetBranchItem into branch items keyed by index; a string diameter parameter is
' resolved to the parameter it names, and the matching connector's connected state is recorded.
' Option Compare Text makes every = and Select Case on strings here ignore case, while
' String.StartsWith still compares case-sensitively. A small holder class and a module of helpers
' that turn a parameter into text or a raw value by its storage type follow.
Option Compare Text

Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.Enumeration
Imports Gravity.API.Common

Namespace Gravity.API.Parameter.Tools
    ''' <summary>
    ''' Holds one ElementParameters snapshot per element; all parsing runs once from the
    ''' constructor.
    ''' </summary>
    Public Class ElementParametersUtils

        ''' <summary>
        ''' Assigned only in the constructor.
        ''' </summary>
        Private m_ElementParameters As ElementParameters

        ''' <summary>
        ''' Expects an element whose type id resolves to an ElementType, since the type's parameters
        ''' are read first.
        ''' </summary>
        Public Sub New(eElement As Element)
            Me.m_ElementParameters = GetElementParameters(eElement)
        End Sub

        Public ReadOnly Property ElementParameters As ElementParameters
            Get
                Return m_ElementParameters
            End Get
        End Property

#Region "Implementation"

        ''' <summary>
        ''' Fills the result in stages: type-level lookups, a fallback chain for DefaultTypeUnion,
        ''' one pass over the element's own parameters that overwrites matching fields and builds
        ''' branches, then the model, description, manufacturer and URL texts. Because the pass
        ''' comes after the type lookups, an instance parameter with the same name wins.
        ''' </summary>
        Private Function GetElementParameters(e As Element) As ElementParameters
            Dim ElmParameters = New ElementParameters

            Dim parameters As ParameterSet = e.Parameters
            Dim eType = TryCast(e.Document.GetElement(e.GetTypeId()), ElementType)

            Dim p As Autodesk.Revit.DB.Parameter
            ' Each As... flag records that the parameter exists, not that it holds a value: an
            ' empty Api_Ident still sets AsApiIdent to True.
            p = eType.LookupParameter("Api_Ident")
            If p IsNot Nothing Then
                ElmParameters.ApiIdent = p.AsString()
                ElmParameters.AsApiIdent = True
            End If

            p = eType.LookupParameter("Api_Type")
            If p IsNot Nothing Then
                ElmParameters.ApiType = p.AsString()
                ElmParameters.AsApiType = True
            End If

            ' Only Api_MayBe and DefaultTypeUnion fall back to the element's own parameter set
            ' when the type lacks them; the other type lookups here have no such fallback.
            p = eType.LookupParameter("Api_MayBe")
            If p IsNot Nothing Then
                ElmParameters.ApiMayBe = p.AsInteger()
                ElmParameters.AsApiMayBe = True
            Else
                p = ParameterUtils.FindParaByName(parameters, "Api_MayBe")
                If p IsNot Nothing Then
                    ElmParameters.ApiMayBe = p.AsInteger()
                    ElmParameters.AsApiMayBe = True
                End If
            End If

            p = eType.LookupParameter("UnionsMayBe")
            If p IsNot Nothing Then
                ElmParameters.UnionsMayBe = p.AsInteger()
                ElmParameters.AsUnionsMayBe = True
            End If

            ' CanBeUsedFor and NoArticle_Text set no presence flag, so a zero or empty value
            ' cannot be told apart from a missing parameter.
            p = eType.LookupParameter("CanBeUsedFor")
            If p IsNot Nothing Then
                ElmParameters.CanBeUsedFor = p.AsInteger()
            End If

            p = eType.LookupParameter("NoArticle_Text")
            If p IsNot Nothing Then
                ElmParameters.NoArticle_Text = p.AsString()
            End If

            p = eType.LookupParameter("Table_Dim")
            If p IsNot Nothing Then
                ElmParameters.Table_Dim = p.AsString()
                ' Unlike the other flags, AsTableDim needs non-empty text; a parameter with no
                ' value gives False, since VB string comparison treats Nothing as an empty string.
                ElmParameters.AsTableDim = If(p.AsString() <> String.Empty, True, False)
            End If

            ' Resolved before the parameter loop below, because SetBranchItem copies
            ' DefaultTypeUnion into each branch it creates.
            With ElmParameters
                p = eType.LookupParameter("DefaultTypeUnion")
                If p IsNot Nothing Then
                    .DefaultTypeUnion = p.AsInteger()
                    .AsDefaultTypeUnion = True
                End If

                ' The chain is type parameter, then element parameter, then a guess from the
                ' type's model text. The third step sets the flag even when the guess is NONE, so
                ' after this block AsDefaultTypeUnion is always True. For a type whose model reads
                ' PE-HD the result is BOUT_ELECTROSOUDABLE_PE.
                If .AsDefaultTypeUnion = False Then
                    p = ParameterUtils.FindParaByName(parameters, "DefaultTypeUnion")
                    If p IsNot Nothing Then
                        .DefaultTypeUnion = p.AsInteger()
                        .AsDefaultTypeUnion = True
                    End If
                End If

                If .AsDefaultTypeUnion = False Then
                    .DefaultTypeUnion = GetDefaultTypeUnion(GetBuiltInParameters(e, BuiltInParameter.ALL_MODEL_MODEL))
                    .AsDefaultTypeUnion = True
                End If
            End With

            ' Parameter order in the set decides which value wins when several names feed one
            ' field, such as Inverse and Inversé or the three fitting names.
            For Each p In parameters
                If p IsNot Nothing Then
                    Dim vName As String = p.Definition.Name.Trim()

                    ' Test if parameter is TypeVariable with Index
                    Dim vIndex As Integer = -1
                    ' GetTypeVariable leaves vIndex at -1 unless the name parses fully.
                    ' X2_Diameter gives type X2 with index 2 and goes to a branch; a bare K1 keeps
                    ' type K1 but index -1, so it falls through to the Select Case, where no case
                    ' matches it.
                    Dim vType = GetTypeVariable(vName, vIndex)
                    If vType <> 0 And vIndex <> -1 Then
                        SetBranchItem(ElmParameters, e, parameters, p, vName, vType, vIndex)
                    Else
                        ' Under Option Compare Text these cases ignore case, so table_dim matches
                        ' Table_Dim.
                        Select Case vName

                            Case "Table_Dim"
                                ElmParameters.Table_Dim = p.AsString()
                                ElmParameters.AsTableDim = If(p.AsString() <> String.Empty, True, False)

                            Case "Api_Ident"
                                ElmParameters.ApiIdent = p.AsString()
                                ElmParameters.AsApiIdent = True

                            Case "Api_Type"
                                ElmParameters.ApiType = p.AsString()
                                ElmParameters.AsApiType = True

                            Case "Api_MayBe"
                                ElmParameters.ApiMayBe = p.AsInteger()
                                ElmParameters.AsApiMayBe = True

                            Case "UnionsMayBe"
                                ElmParameters.UnionsMayBe = p.AsInteger()
                                ElmParameters.AsUnionsMayBe = True

                            Case "CanBeUsedFor"
                                ElmParameters.CanBeUsedFor = p.AsInteger()

                            Case "DefaultTypeUnion"
                                ElmParameters.DefaultTypeUnion = p.AsInteger()
                                ElmParameters.AsDefaultTypeUnion = True

                            Case "Custom"
                                ' Any non-zero integer counts as True.
                                ElmParameters.Custom = (p.AsInteger() <> 0)

                            Case "NoArticle"
                                ' NoArticle and its suffix take Revit's formatted display text, so
                                ' units and number formatting come with the value, while
                                ' NoArticle_Text takes the raw string.
                                ElmParameters.NoArticle = p.AsValueString()

                            Case "NoArticle_Suffix"
                                ElmParameters.NoArticle_Suffix = p.AsValueString()

                            Case "NoArticle_Text"
                                ElmParameters.NoArticle_Text = p.AsString()

                            Case "Inverse", "Inversé"
                                ' The sign is flipped: a stored 1 becomes -1 and 0 stays 0.
                                ElmParameters.Inverse = p.AsInteger() * -1
                                ElmParameters.AsInverse = True

                            ' Three names share TypeFitting; the label keeps which one was read,
                            ' as spelled on the element, and the value is negated like Inverse.
                            Case "Equerre 90°", "Equerre (90°)", "Double coude 88°"
                                ElmParameters.TypeFitting = p.AsInteger() * -1
                                ElmParameters.AsTypeFitting = True
                                ElmParameters.TypeFittingLabel = vName

                            ' Converted from internal units into the unit the parameter itself
                            ' reports, so a different unit setting on that parameter gives a
                            ' different scale.
                            Case "Angle"
                                ' Angle unit = Radian
                                Dim vAngle As Double = UnitUtils.ConvertFromInternalUnits(p.AsDouble(), p.GetUnitTypeId())
                                ElmParameters.AsAngle = True
                                ElmParameters.Angle = vAngle

                        End Select
                    End If
                End If
            Next

            With ElmParameters
                ' These four are read from the type, the symbol of a family instance or a pipe's
                ' type element; any other element gets empty strings.
                .Model = GetBuiltInParameters(e, BuiltInParameter.ALL_MODEL_MODEL)
                .Design = GetBuiltInParameters(e, BuiltInParameter.ALL_MODEL_DESCRIPTION)
                .Fabricant = GetBuiltInParameters(e, BuiltInParameter.ALL_MODEL_MANUFACTURER)
                .URL = GetBuiltInParameters(e, BuiltInParameter.ALL_MODEL_URL)
            End With

            Return ElmParameters
        End Function

        ''' <summary>
        ''' A trimmed name qualifies when it is X or K followed by 1 to 4, or when it starts with an
        ''' enum name and an underscore. Names under two characters never qualify.
        ''' The equality test ignores case under Option Compare Text, but StartsWith does not.
        ''' </summary>
        Private Function IsTypeVariableParameter(Value As String) As Boolean
            Dim TypeVariable As String() = [Enum].GetNames(GetType(CsFittingParameterEnum.TypeVariable))

            ' Only the X/K equality depends on i; over the four passes it accepts X1 to X4 and K1
            ' to K4.
            For i As Integer = 1 To 4
                If Value.Length >= 2 Then
                    If Value.Trim() = "X" & i.ToString Or Value.Trim() = "K" & i.ToString Then
                        Return True
                    Else
                        ' Parameter with Type and Index
                        For Each item As String In TypeVariable
                            ' Example: X2_Diameter passes on the prefix X2_, while X5 fails both
                            ' tests and is rejected.
                            If Value.StartsWith(item & "_") Then
                                Return True
                            End If
                        Next

                    End If
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Returns the variable type and writes to Index the digit found at position vIndex. Index
        ''' is left untouched when the name does not qualify, so callers pass -1 in. vIndex is 1 for
        ''' most types, where the digit is the type's own, and 2 for K1 and K2, which need a further
        ''' digit after the type name.
        ''' </summary>
        Private Function GetTypeVariable(Value As String, ByRef Index As Integer) As CsFittingParameterEnum.TypeVariable
            Dim vType = CsFittingParameterEnum.TypeVariable.NONE
            Dim vIndex = 1

            If IsTypeVariableParameter(Value) = True Then
                Index = -1

                If Value.Trim() <> String.Empty Then

                    ' The tests stop at the first prefix match. A bare K3 reads its digit at
                    ' position 1 and yields type K3 with index 3.
                    If True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.K1.ToString) Then
                        vIndex = 2
                        vType = CsFittingParameterEnum.TypeVariable.K1

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.K2.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.K2
                        vIndex = 2

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.K3.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.K3

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.X1.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.X1

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.X2.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.X2

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.X3.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.X3

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.X4.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.X4

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.Y1.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.Y1

                    ElseIf True = Value.StartsWith(CsFittingParameterEnum.TypeVariable.Y2.ToString) Then
                        vType = CsFittingParameterEnum.TypeVariable.Y2

                    Else
                        vType = CsFittingParameterEnum.TypeVariable.NONE
                    End If

                    ' Without a digit 1 to 9 at the expected position, the name is not treated as
                    ' a variable and the type goes back to NONE. A bare K1 or K2 has no character
                    ' there: its type stays, but Index stays -1, so the caller skips it as well.
                    If vType <> CsFittingParameterEnum.TypeVariable.NONE AndAlso Value.Length > vIndex Then
                        If AsIndex(Value, vIndex) Then
                            Index = GetIndex(Value, vIndex)
                        Else
                            vType = CsFittingParameterEnum.TypeVariable.NONE
                        End If
                    End If
                End If
            End If

            Return vType
        End Function

        ''' <summary>
        ''' True when the single character at StartIndex is a digit 1 to 9; 0 is rejected. The
        ''' caller checks Length &gt; StartIndex first, so Substring stays in range. For X2_Diameter
        ''' at StartIndex 1 the character is 2.
        ''' </summary>
        Private Function AsIndex(Value As String, StartIndex As Integer) As Boolean
            For i = 1 To 9
                If Value.Substring(StartIndex, 1) = i.ToString Then
                    Return True
                End If
            Next

            Return False
        End Function

        ''' <summary>
        ''' Same scan as AsIndex but returns the digit; -1 comes back only for a character AsIndex
        ''' would reject, and the caller tests AsIndex first.
        ''' </summary>
        Private Function GetIndex(Value As String, StartIndex As Integer) As Integer
            For i = 1 To 9
                If Value.Substring(StartIndex, 1) = i.ToString Then
                    Return i
                End If
            Next

            Return -1
        End Function

        ''' <summary>
        ''' Maps a model text to a union type; under Option Compare Text the cases ignore case, so
        ''' pehd also matches. Any other text, including an empty model, yields NONE.
        ''' </summary>
        Private Function GetDefaultTypeUnion(Model As String) As CsFittingParameterEnum.TypesUnion
            Dim Union = CsFittingParameterEnum.TypesUnion.NONE

            Select Case Model

                ' PEHD - Butt-Welding
                Case "PEHD", "PE-HD"
                    Union = CsFittingParameterEnum.TypesUnion.BOUT_ELECTROSOUDABLE_PE

                ' PEDB20 - Butt-Welding
                Case "PEDB20", "PE-DB20"
                    Union = CsFittingParameterEnum.TypesUnion.BOUT_ELECTROSOUDABLE_PE

                ' FTEC - Flanged connector
                Case "FTEC", "FT-EC"
                    Union = CsFittingParameterEnum.TypesUnion.BRIDE_BRIDE_RACCORD

                Case "SANIPEX", "SANIPEX Classic"
                    Union = CsFittingParameterEnum.TypesUnion.SANIPEX

                Case Else
                    ' Unknown type union
            End Select

            Return Union
        End Function

        ''' <summary>
        ''' Reads one built-in parameter from the element's type as a string: from the symbol for a
        ''' family instance, from the type element for a pipe. Returns an empty string otherwise or
        ''' when the parameter is missing.
        ''' </summary>
        Private Function GetBuiltInParameters(e As Element, Bip As BuiltInParameter) As String
            Dim Model As String = String.Empty

            If TypeOf e Is FamilyInstance Then
                Dim Fis = TryCast(e, FamilyInstance)

                If Fis.Symbol Is Nothing = False Then
                    Dim p1 = ParameterUtils.ElementDesign(Fis.Symbol)
                    Dim p2 = ParameterUtils.ElementDesign(Fis.Symbol.Family)
                    Dim typeParameter = Fis.Symbol.Parameter(Bip)

                    If typeParameter IsNot Nothing Then
                        Dim v = typeParameter.AsValueString()
                        Model = typeParameter.AsString()
                    End If
                End If
            End If

            If TypeOf e Is Pipe Then
                Dim eTypeId = e.GetTypeId()
                If eTypeId IsNot Nothing Then
                    Dim typeParameter = e.Document.GetElement(eTypeId).Parameter(Bip)
                    If typeParameter IsNot Nothing Then
                        Dim v = typeParameter.AsValueString()
                        Model = typeParameter.AsString()
                    End If
                End If
            End If

            Return Model
        End Function

        Private Sub SetParameters(eElement As Element, ElmParameters As ElementParameters)
            Dim parameters As ParameterSet = eElement.Parameters

            For Each p As Autodesk.Revit.DB.Parameter In parameters
                If p IsNot Nothing Then
                    Dim vName As String = p.Definition.Name.Trim()

                    ' Test if parameter is TypeVariable with Index
                    Dim vIndex As Integer = -1
                    Dim vType = GetTypeVariable(vName, vIndex)
                End If
            Next

            Dim v = eElement.GetParameters("K")
        End Sub

        ''' <summary>
        ''' Finds or creates the branch for vIndex, then stores the parameter's value on it under a
        ''' key built from the type's letter. Every branch is created as X1 and looked up by X1 plus
        ''' the index, so X3_Length and K3 both land on the branch looked up as X13.
        ''' </summary>
        Private Sub SetBranchItem(ByRef pElm As ElementParameters, e As Element, parameters As ParameterSet, param As Autodesk.Revit.DB.Parameter,
                                  vName As String, vType As CsFittingParameterEnum.TypeVariable, vIndex As Integer)

            Dim vBranchItem As ElementBranchItem = Nothing
            Dim Fis = TryCast(e, FamilyInstance)

            Dim vBranchKey = (CsFittingParameterEnum.TypeVariable.X1).ToString() & vIndex.ToString()

            ' Create branch for X1
            If pElm.BranchColl.Count = 0 Then
                vBranchItem = New ElementBranchItem(CsFittingParameterEnum.TypeVariable.X1, vIndex)
                vBranchItem.X_Default_TypeUnion = pElm.DefaultTypeUnion
                pElm.Add(vBranchItem)
            Else
                If pElm.BranchColl.Exists(Function(x) x.Key = vBranchKey) Then
                    vBranchItem = pElm.BranchColl.Find(Function(x) x.Key.Contains(vBranchKey))

                Else
                    vBranchItem = New ElementBranchItem(CsFittingParameterEnum.TypeVariable.X1, vIndex)
                    vBranchItem.X_Default_TypeUnion = pElm.DefaultTypeUnion
                    pElm.Add(vBranchItem)
                End If
            End If

            ' The branch properties are named by the type's letter: X2_Diameter goes to X_Diameter.
            Dim vLetter As String = vType.ToString().Substring(0, 1)

            Select Case param.StorageType

                Case StorageType.Double
                    ' Converted from internal units into the unit the parameter reports.
                    Dim vDouble As Double = UnitUtils.ConvertFromInternalUnits(param.AsDouble(), param.GetUnitTypeId())

                    ' Only a bare two-character name is stored under the type's letter, the
                    ' branch property X or K.
                    If vName.Length = 2 And vName = vType.ToString() Then
                        ' K1, K2, K3
                        vBranchItem.SetValue(vLetter, vDouble)
                    ElseIf vName.StartsWith(vType.ToString() & "_") Then
                        ' X2_DiameterAssocied, X2_DiameterAlternative
                        Dim v As String = vName.Substring(3)
                        ' For "X2_Diameter" with type X2, Substring(3) gives "Diameter" and the
                        ' key becomes the branch property "X_Diameter".
                        Dim Key = vLetter & "_" & v
                        vBranchItem.SetValue(Key, vDouble)
                    End If

                Case StorageType.ElementId
                    Dim vElementId = New ElementId(param.AsElementId.IntegerValue)

                Case StorageType.Integer
                    Dim vInt As Integer = param.AsInteger()

                    ' Same routing as the Double case: a bare K3 is stored under K, and X3_Count
                    ' under X_Count.
                    If vName.Length = 2 And vName = vType.ToString() Then
                        ' K1, K2, K3
                        vBranchItem.SetValue(vLetter, vInt)

                    ElseIf vName.StartsWith(vType.ToString() & "_") Then
                        Dim v As String = vName.Substring(3)
                        Dim Key = vLetter & "_" & v

                        vBranchItem.SetValue(Key, vInt)
                    End If

                ' The string value names another parameter that holds the diameter. That parameter
                ' is searched on the instance first, then on the type. The branch gets the
                ' diameter in millimetres under letter_suffix (X_Diameter) and the parameter's name
                ' under letter_suffixAssocied.
                Case StorageType.String
                    ' add parameter X_DiameterAssocied value to Branch

                    If vName.StartsWith(vType.ToString() & "_") AndAlso vName.EndsWith("diameter", StringComparison.OrdinalIgnoreCase) Then
                        Dim pString As Autodesk.Revit.DB.Parameter = ParameterUtils.FindParaByName(parameters, vName)
                        If pString.HasValue = True Then
                            ' The text is the name of another parameter: for X2_Diameter holding
                            ' D1, the branch gets X_Diameter set to D1's value and
                            ' X_DiameterAssocied set to D1.
                            Dim vDiamValue As String = pString.AsString()

                            Dim pDiam As Autodesk.Revit.DB.Parameter = ParameterUtils.FindParaByName(parameters, vDiamValue)
                            If pDiam IsNot Nothing Then
                                Dim u = pDiam.AsDouble()
                                Dim vDouble = CsConvertUnitUtils.ConvertValueFromInternalUnits(pDiam.AsDouble(), UnitDisplayType.Millimeters)
                                Dim v As String = vName.Substring(3)
                                Dim Key As String = String.Empty

                                Key = vLetter & "_" & v
                                vBranchItem.SetValue(Key, vDouble)
                                Key = vLetter & "_" & v & "Associed"
                                vBranchItem.SetValue(Key, vDiamValue)

                            Else
                                ' Case pDiam is a TypeParameter
                                Dim pDiam2 As Autodesk.Revit.DB.Parameter = TryCast(e.Document.GetElement(e.GetTypeId()), ElementType).LookupParameter(vDiamValue)
                                If pDiam2 IsNot Nothing Then
                                    Dim vDouble = CsConvertUnitUtils.ConvertValueFromInternalUnits(pDiam2.AsDouble(), UnitDisplayType.Millimeters)
                                    Dim v As String = vName.Substring(3)
                                    Dim Key As String = String.Empty

                                    Key = vLetter & "_" & v
                                    vBranchItem.SetValue(Key, vDouble)
                                    Key = vLetter & "_" & v & "Associed"
                                    vBranchItem.SetValue(Key, vDiamValue)
                                End If

                            End If
                        End If
                    End If

                Case StorageType.None
                    ' Case none
            End Select

            ' Runs after each stored value, so the connection state is refreshed whenever a later
            ' parameter reaches this branch; it reads the family instance's connectors.
            If vBranchItem IsNot Nothing Then
                If vBranchItem.X_DiameterAssocied IsNot Nothing AndAlso vBranchItem.X_DiameterAssocied <> String.Empty Then
                    vBranchItem.X_IsConnected = IsConnected(vBranchItem.X_DiameterAssocied, Fis)
                End If
            End If
        End Sub

        ''' <summary>
        ''' Returns the instance parameter bound in the family to the connector's diameter, falling
        ''' back to one bound to its radius, or Nothing when the connector is tied to neither.
        ''' </summary>
        Private Function GetAssociatedParameter(Fis As FamilyInstance, eConnector As Connector) As Autodesk.Revit.DB.Parameter
            Dim Doc As Document = Fis.Document
            Dim Cif As MEPFamilyConnectorInfo

            eConnector.GetMEPConnectorInfo()
            Cif = eConnector.GetMEPConnectorInfo()

            ' Check if family has the parameter which uses "CONNECTOR_DIAMETER" parameter
            Dim paramId As ElementId = Cif.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.CONNECTOR_DIAMETER))
            Dim DiamValue = Cif.GetConnectorParameterValue(New ElementId(BuiltInParameter.CONNECTOR_DIAMETER))

            ' Radius is tried only when no family parameter drives the diameter.
            If paramId = ElementId.InvalidElementId Then paramId = Cif.GetAssociateFamilyParameterId(New ElementId(BuiltInParameter.CONNECTOR_RADIUS))

            ' Get the parameter connector.
            ' This will see if CONNECTOR_DIAMETER is being used.
            Dim pParam As Autodesk.Revit.DB.Parameter = Nothing

            If paramId <> ElementId.InvalidElementId Then
                ' The family parameter id resolves to a ParameterElement whose definition selects
                ' the matching parameter on the instance.
                Dim paramElement As ParameterElement = CType(Doc.GetElement(paramId), ParameterElement)

                pParam = Fis.Parameter(paramElement.GetDefinition)
                If pParam IsNot Nothing Then
                    Dim d = pParam.Definition
                    Dim n As String = pParam.Definition.Name
                    Dim v As Double = UnitsExtensionMethods.FeetToMilimeter(pParam.AsDouble)
                End If
            End If

            Return pParam
        End Function

        ''' <summary>
        ''' Walks all connectors of the instance and matches each connector's associated size
        ''' parameter by name, ignoring case under Option Compare Text. Later matches overwrite
        ''' earlier ones, so with two connectors on one parameter the last one's state is returned;
        ''' no match gives False.
        ''' </summary>
        Private Function IsConnected(X_DiameterAssocied As String, Fis As FamilyInstance) As Boolean
            Dim vIsConnected As Boolean = False

            If Fis.MEPModel.ConnectorManager Is Nothing = False Then
                Dim vConnectors = Fis.MEPModel.ConnectorManager.Connectors.ForwardIterator()

                While (vConnectors.MoveNext())

                    Dim eConnector As Connector = TryCast(vConnectors.Current, Connector)
                    Dim vParam As Autodesk.Revit.DB.Parameter = GetAssociatedParameter(Fis, eConnector)

                    If vParam IsNot Nothing Then
                        If vParam.Definition.Name = X_DiameterAssocied Then
                            vIsConnected = eConnector.IsConnected
                        End If
                    End If
                End While
            End If

            Return vIsConnected
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Plain holder for one parameter's descriptive fields as text, Revit type ids and flags; it
    ''' has no logic.
    ''' </summary>
    Public Class RawParameterInfo
        Public Property Name As String
        Public Property ID As String
        Public Property Value As String      'Value
        Public Property Group As GroupTypeId      'Parameter group
        Public Property Type As ForgeTypeId      'ParameterType
        Public Property Storage As StorageType     'Parameter type
        Public Property Unit As String      'Parameter Unit
        Public Property [Shared] As Boolean     'Shared
        Public Property [ReadOnly] As Boolean     'Read only
    End Class

    ''' <summary>
    ''' Helpers that read a parameter according to its StorageType; they differ in whether they
    ''' return display text, a raw value or nothing.
    ''' </summary>
    Module ParameterExtentions

        ''' <summary>
        ''' Returns text for each storage type: None gives an empty string, ElementId its ToString,
        ''' Integer the plain number, Double Revit's formatted display text, String the raw text.
        ''' The p.AsValueString call inside is the Parameter's own method, not this function, so it
        ''' does not recurse.
        ''' </summary>
        Public Function AsValueString(p As Autodesk.Revit.DB.Parameter) As String
            Dim vString As String = String.Empty

            Select Case p.StorageType

                Case StorageType.None

                Case StorageType.ElementId
                    vString = p.AsElementId().ToString()

                Case StorageType.Integer
                    vString = p.AsInteger().ToString()

                Case StorageType.Double
                    'convert these values to real values
                    vString = p.AsValueString()

                Case StorageType.String
                    vString = p.AsString()

            End Select

            Return vString
        End Function

        ''' <summary>
        ''' Returns the stored value boxed: a Double stays in Revit's internal units, unlike the
        ''' formatted text of AsValueString; None gives Nothing.
        ''' </summary>
        Public Function [AsValue](p As Autodesk.Revit.DB.Parameter) As Object
            Dim vObject As Object = Nothing

            Select Case p.StorageType

                Case StorageType.None

                Case StorageType.ElementId
                    vObject = p.AsElementId()

                Case StorageType.Integer
                    vObject = p.AsInteger()

                Case StorageType.String
                    vObject = p.AsString()

                Case StorageType.Double
                    vObject = p.AsDouble

            End Select

            Return vObject
        End Function

        ''' <summary>
        ''' Returns display text only for integers that are not Yes/No and for doubles; None,
        ''' ElementId, String and Yes/No values all give Nothing.
        ''' </summary>
        Public Function ShowValueParameterInformation(p As Autodesk.Revit.DB.Parameter) As String
            Dim vString As String = Nothing

            Select Case p.StorageType

                Case StorageType.None

                Case StorageType.ElementId

                Case StorageType.Integer
                    'if it's Yes/No doesn't display the value
                    If p.Definition.GetDataType = SpecTypeId.Boolean.YesNo Then
                        vString = Nothing
                    Else
                        vString = p.AsValueString
                    End If

                Case StorageType.String

                Case StorageType.Double
                    'convert these values to real values
                    vString = p.AsValueString

                Case Else
                    vString = Nothing

            End Select

            Return vString
        End Function


    End Module
End Namespace
