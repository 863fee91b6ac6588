Option Compare Text

Imports Autodesk.Revit.DB.PointClouds
Imports Autodesk.Revit.DB

Public Class ElementExplorerFilter

#Region "Elementfilter"

  ''' <summary>
  ''' Verify if the family is parametred as a clamp type
  ''' </summary>
  ''' <param name="Fis">Element</param>
  ''' <returns>Return true if Is Built</returns>
  ''' <remarks></remarks>
  Public Shared Function IsClampType(Fis As FamilySymbol) _
                          As Boolean
    ' Api_Type, read as text, is checked first. Only when it is missing or differs are all
    ' parameters scanned for Api_Type, compared by its display string. Option Compare Text makes
    ' both comparisons case-insensitive.
    Dim FindCat As Boolean = False
    Dim pSet As ParameterSet = Fis.Parameters
    Dim pMod As Parameter = Fis.LookupParameter("Api_Type")
    If pMod IsNot Nothing Then
      FindCat = (pMod.AsString = BuiltInApiType.CLAMP.ToString)
    End If

    If Not FindCat Then
      For Each p As Parameter In pSet
        ' The loop does not stop on a match, so the last Api_Type parameter found decides the
        ' result.
        If p.Definition.Name = "Api_Type" Then
          FindCat = (p.AsValueString = BuiltInApiType.CLAMP.ToString)
        End If
      Next
    End If

    Return FindCat
  End Function
  ''' <summary>
  ''' Verify if the family Element Construction
  ''' </summary>
  ''' <param name="Fis">An element type </param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function IsConstructionElementType(Fis As FamilySymbol) _
                       As Boolean
    ' Same two-step test as IsClampType, against ELM_CONSTRUCTION.
    Dim FindCat As Boolean = False
    Dim pSet As ParameterSet = Fis.Parameters
    Dim pMod As Parameter = Fis.LookupParameter("Api_Type")
    If pMod IsNot Nothing Then
      FindCat = (pMod.AsString = BuiltInApiType.ELM_CONSTRUCTION.ToString)
    End If


    If Not FindCat Then
      For Each p As Parameter In pSet
        If p.Definition.Name = "Api_Type" Then
          FindCat = (p.AsValueString = BuiltInApiType.ELM_CONSTRUCTION.ToString)
        End If
      Next
    End If

    Return FindCat
  End Function

  ''' <summary>
  ''' Verify the constructor's name
  ''' </summary>
  ''' <param name="doc">Document Revit</param>
  ''' <param name="eFamily">Type of family</param>
  ''' <param name="FabricantNames">Filter names of constructor </param>
  ''' <returns>Return true is fabricant name is in the list</returns>
  ''' <remarks></remarks>
  Public Shared Function IsFabricantName(doc As Document, eFamily As Family, FabricantNames As List(Of String)) As Boolean

    ' Only the first type of the family is tested; a family without types returns False, the
    ' default value.
    Dim idsSymbol As ISet(Of ElementId) = eFamily.GetFamilySymbolIds()

    If idsSymbol.Count > 0 Then
      Return IsFabricantName(DirectCast(doc.GetElement(idsSymbol(0)), FamilySymbol), FabricantNames)
    End If

  End Function
  ''' <summary>
  ''' Verify the constructor's name in the filter
  ''' </summary>
  ''' <param name="Fis">An element type </param>
  ''' <param name="FabricantsFilter">the filter fabricant names</param>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Shared Function IsFabricantName(Fis As FamilySymbol,
                                    FabricantsFilter As List(Of String)) _
                                    As Boolean
    ' An empty filter returns False, so every family fails the test. Names must equal the
    ' manufacturer parameter, ignoring case.
    If FabricantsFilter.Count > 0 Then
      For Each fbr As String In FabricantsFilter
        If GetFisBuiltInParameters(Fis, BuiltInParameter.ALL_MODEL_MANUFACTURER) = fbr Then
          Return True
        End If
      Next
    End If
    Return False
  End Function

  ''' <summary>
  ''' Is Api Type
  ''' </summary>
  ''' <param name="doc">document rvit</param>
  ''' <param name="eFamily">Type of family</param>
  ''' <param name="ApiTypeFilter">Api Type</param>
  ''' <returns>true if the element is the type api</returns>
  ''' <remarks></remarks>
  Public Shared Function IsAPI_Type(doc As Document, eFamily As Family,
                                    ApiTypeFilter As List(Of String)) _
                                    As Boolean

    Dim idsSymbol As ISet(Of ElementId) = eFamily.GetFamilySymbolIds()

    ' An empty filter, or ALL as the first entry, accepts the family; a family without types
    ' returns False.
    If idsSymbol.Count > 0 Then

      Dim Fis As FamilySymbol = DirectCast(doc.GetElement(idsSymbol(0)), FamilySymbol)

      ' Get Filter
      If ApiTypeFilter.Count = 0 OrElse ApiTypeFilter(0) = BuiltInApiType.ALL.ToString Then
        Return True
      Else
        Return IsAPI_Type(Fis, ApiTypeFilter)
      End If

    End If

  End Function
  ''' <summary>
  ''' Is Api Type
  ''' </summary>
  ''' <param name="Fis">familytype</param>
  ''' <param name="ApiTypeFilter">Api Type</param>
  ''' <returns>True if the familyType has the same ApiType in the filter</returns>
  ''' <remarks></remarks>
  Public Shared Function IsAPI_Type(Fis As FamilySymbol,
                                    ApiTypeFilter As List(Of String)) _
                                    As Boolean
    ' Api_Type takes priority over ApiType; the result is False when neither exists or the
    ' filter is empty.
    Dim et As ElementType = Fis
    Dim Pset As ParameterSet = Fis.Parameters
    For Each ApiStr As String In ApiTypeFilter
      Dim pMod As Parameter = et.LookupParameter("Api_Type")
      If pMod IsNot Nothing Then
        If pMod.AsString = ApiStr Then Return True
      Else
        For Each p As Parameter In Pset
          If p.Definition.Name = "ApiType" Then
            If p.AsValueString = ApiStr Then Return True
            Exit For
          End If
        Next
      End If
    Next

    Return False

  End Function
  ''' <summary>
  ''' Get constructor's name of the Modele
  ''' </summary>
  ''' <param name="Fs">An element type </param>
  ''' <param name="Bip">The builtinParameter to read</param>
  ''' <returns>A string representing the constructor's name of mode</returns>
  ''' <remarks></remarks>
  Private Shared Function GetFisBuiltInParameters(Fs As FamilySymbol, Bip As BuiltInParameter) As String
    ' Returns an empty string when the type or the parameter is missing.
    Dim StrValue As String = String.Empty

    If Not Fs Is Nothing Then

      Dim pMod As Parameter = Fs.Parameter(Bip)

      If pMod IsNot Nothing Then
        Dim FmModROrIs As String = pMod.AsValueString()
        StrValue = pMod.AsString()
      End If
    End If
    Return StrValue
  End Function

#End Region

End Class
