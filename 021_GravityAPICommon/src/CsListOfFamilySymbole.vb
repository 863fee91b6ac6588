' Gathers the family types of one category in a Revit document whose "Api_Type" parameter equals a
' filter string, and turns each into a FamilySymbolItem holding its ids, names, a 200 by 200
' preview, model and description. All the gathering runs once in the constructor, so later changes
' to Doc, Bic or ApiTypeFilter do not rebuild either list. The two Find methods then search the
' item list by family name and type name. Option Compare Text makes every string "=" here
' case-insensitive, so "valve" matches "Valve" in both the filter and the lookups.
Option Compare Text

Imports Autodesk.Revit.DB

Public Class CsListOfFamilySymbole

    Dim m_ListFamilySymbol As List(Of FamilySymbol)
    Dim m_CollFamilySymbol As List(Of FamilySymbolItem)
    ''' <summary>
    ''' The constructor always overwrites this default, since it is the only constructor.
    ''' </summary>
    Dim m_Bic As BuiltInCategory = BuiltInCategory.OST_PipeAccessory
    Dim m_ApiTypeFilter As String
    Dim m_Doc As Document

    Public Sub New(ByVal doc As Document, ByVal Bic As BuiltInCategory, ByVal ApiTypeFilter As String)
        Me.m_Doc = doc
        Me.m_Bic = Bic

        Me.m_ApiTypeFilter = ApiTypeFilter
        Me.m_CollFamilySymbol = New List(Of FamilySymbolItem)

        ' The collector keeps FamilySymbol elements of the category, and Where then calls
        ' PassesFilter once for each of them; ToList builds the list from those that pass.
        m_ListFamilySymbol = New FilteredElementCollector(doc) _
        .OfClass(GetType(FamilySymbol)) _
        .OfCategory(Bic) _
        .Cast(Of FamilySymbol) _
        .Where(Function(e)
                   Return PassesFilter(e, ApiTypeFilter)
               End Function) _
        .ToList

        If m_ListFamilySymbol IsNot Nothing Then

            ' Items are added in the collector's order, so the item list stays parallel to
            ' m_ListFamilySymbol.
            For Each e As FamilySymbol In m_ListFamilySymbol
                Dim m_FamilySymbolItem As New FamilySymbolItem(e.Family.Id, e.Id)

                m_FamilySymbolItem.FamilyName = e.FamilyName
                m_FamilySymbolItem.FamilySymbolName = e.Name
                m_FamilySymbolItem.Image = e.GetPreviewImage(New System.Drawing.Size(200, 200))


                ' Missing built-in parameters give an empty string rather than Nothing.
                m_FamilySymbolItem.Model = GetFisBuiltInParameters(e, BuiltInParameter.ALL_MODEL_MODEL)
                m_FamilySymbolItem.Description = GetFisBuiltInParameters(e, BuiltInParameter.ALL_MODEL_DESCRIPTION)

                Me.m_CollFamilySymbol.Add(m_FamilySymbolItem)
            Next

        End If

    End Sub
    Public Property ListFamilySymbol As List(Of FamilySymbol)
        Get
            Return Me.m_ListFamilySymbol
        End Get
        Set(ByVal value As List(Of FamilySymbol))
            Me.m_ListFamilySymbol = value
        End Set
    End Property

    Public Property Bic As BuiltInCategory
        Get
            Return Me.m_Bic
        End Get
        Set(ByVal value As BuiltInCategory)
            Me.m_Bic = value
        End Set
    End Property

    Public Property ApiTypeFilter As String
        Get
            Return Me.m_ApiTypeFilter
        End Get
        Set(ByVal value As String)
            Me.m_ApiTypeFilter = value
        End Set
    End Property

    Public Property Doc As Document
        Get
            Return Me.m_Doc
        End Get
        Set(ByVal value As Document)
            Me.m_Doc = value
        End Set
    End Property

    Public Property CollFamilySymbol As List(Of FamilySymbolItem)
        Get
            Return Me.m_CollFamilySymbol
        End Get
        Set(ByVal value As List(Of FamilySymbolItem))
            Me.m_CollFamilySymbol = value
        End Set
    End Property

    ''' <summary>
    ''' Reads and writes the same field as ApiTypeFilter, so the two properties always agree.
    ''' </summary>
    Public Property ApiTypeValue As String
        Get
            Return Me.m_ApiTypeFilter
        End Get
        Set(ByVal value As String)
            Me.m_ApiTypeFilter = value
        End Set
    End Property

    ''' <summary>
    ''' Tries LookupParameter by name first, then falls back to scanning every parameter for a
    ''' definition named "Api_Type". It returns False when the symbol has no such parameter. In VB,
    ''' a Nothing from AsString compares equal to an empty filter string.
    ''' </summary>
    Private Function PassesFilter(e As FamilySymbol, ApiTypeValue As String) As Boolean
        ' return True if the element should be in the list
        Dim paraList As IList(Of Parameter) = e.GetParameters("Api_Type")
        Dim paraApi As Parameter = e.LookupParameter("Api_Type")

        If paraApi IsNot Nothing Then
            Return paraApi.AsString = ApiTypeValue
        Else
            For Each para As Parameter In e.Parameters
                ' Stops at the first parameter with this name; any later duplicates are ignored.
                If para.Definition.Name = "Api_Type" Then
                    Return para.AsString = ApiTypeValue
                End If
            Next
        End If

        Return False
    End Function
    ''' <summary>
    ''' Returns the string value of the given built-in parameter, or String.Empty when the symbol or
    ''' the parameter is Nothing.
    ''' </summary>
    Private Function GetFisBuiltInParameters(Fs As FamilySymbol, Bip As BuiltInParameter) As String

        Dim m_ValueStr As String = String.Empty

        If Fs IsNot Nothing Then
            Dim m_Para As Parameter = Fs.Parameter(Bip)
            If m_Para IsNot Nothing Then
                m_Para.AsValueString()
                m_ValueStr = m_Para.AsString
            End If

        End If

        Return m_ValueStr

    End Function
    ''' <summary>
    ''' Returns the type id of the first item whose family name and type name both match. It returns
    ''' InvalidElementId when nothing matches or the list is empty.
    ''' </summary>
    Public Function FindIdSymboleByName(FamilyName As String, FamilySymbolName As String) As ElementId
        Dim ret As ElementId = ElementId.InvalidElementId

        If Me.m_CollFamilySymbol IsNot Nothing AndAlso Me.m_CollFamilySymbol.Count > 0 Then
            Dim found As FamilySymbolItem = Me.m_CollFamilySymbol.Find(Function(e)
                                                                          Return e.FamilyName = FamilyName And e.FamilySymbolName = FamilySymbolName
                                                                      End Function)
            If found IsNot Nothing Then
                ret = found.IdFamilySymbol
            End If

        End If
        Return ret
    End Function
    ''' <summary>
    ''' Uses the same match as FindIdSymboleByName but returns the whole item, or Nothing when no
    ''' item matches.
    ''' </summary>
    Public Function FindFamilySymbolItemByName(FamilyName As String, FamilySymbolName As String) As FamilySymbolItem
        Dim ret As FamilySymbolItem = Nothing

        If Me.m_CollFamilySymbol IsNot Nothing AndAlso Me.m_CollFamilySymbol.Count > 0 Then
            ret = Me.m_CollFamilySymbol.Find(Function(e)
                                                 Return e.FamilyName = FamilyName And e.FamilySymbolName = FamilySymbolName
                                             End Function)
        End If
        Return ret
    End Function


End Class
