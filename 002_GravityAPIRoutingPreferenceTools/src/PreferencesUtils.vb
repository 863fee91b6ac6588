' Shared helpers for reading fitting family types in a Revit document: they look up parameters by
' name, test the Api_MayBe bit flags, filter elbow type ids, and find a type by family and type
' name. Option Compare Text makes the "=" string comparison in FindParaByName case-insensitive.
' The Equals calls in GetFamilySymbol are not affected by it and stay case-sensitive.
' FilterElbowsForUse and both GetMayBe overloads rely on FindParaByName to locate their
' parameters.
Option Compare Text

Imports System.Collections.Generic
Imports Autodesk
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.UI.Selection
Imports Autodesk.Revit
Imports Autodesk.Revit.DB
Imports Gravity.WPF.Preferences
Imports Gravity.WPF.RoutingPreference
Imports System.Linq

Public Class PreferencesUtils

    ''' <summary>
    ''' Returns an empty string for InvalidElementId. Otherwise it returns family name, a space,
    ''' then type name; for example, family Coude with type DN50 gives "Coude DN50".
    ''' </summary>
    Public Shared Function GetFamilyNameById(doc As Document, FittingId As ElementId) As String
        Dim fullName As String = String.Empty
        If Not FittingId = ElementId.InvalidElementId Then
            Dim FamilySy As FamilySymbol = TryCast(doc.GetElement(FittingId), FamilySymbol)
            fullName = FamilySy.Family.Name & " " & FamilySy.Name
        End If
        Return fullName
    End Function

    ''' <summary>
    ''' Scans the whole set and keeps the last parameter whose name matches, ignoring case. It
    ''' returns Nothing when no parameter matches.
    ''' </summary>
    Public Shared Function FindParaByName(Paras As ParameterSet, Name As String) As Parameter
        Dim Para As DB.Parameter = Nothing
        For Each p As Parameter In Paras
            If p.Definition.Name = Name Then Para = p
        Next
        Return Para
    End Function

    Public Shared Sub FilterElbowsForUse(doc As Document, ByRef Ids As List(Of ElementId))
        ' Walks backwards so that RemoveAt never shifts the entries still to be visited. The
        ' caller's list is changed in place.
        For index_i = Ids.Count - 1 To 0 Step -1
            Dim Id As ElementId = Ids(index_i)
            Dim FamilySymboltmp As FamilySymbol = TryCast(doc.GetElement(Id), FamilySymbol)
            Dim familytmp As Family = FamilySymboltmp.Family
            Dim FamilyElement As Element = doc.GetElement(familytmp.Id)
            Dim oParamTemp As IList(Of Parameter) = FamilySymboltmp.GetParameters("CanBeUsedForConflicts")
            ' Drops any type that has no CanBeUsedForConflicts parameter.
            If FindParaByName(FamilySymboltmp.Parameters, "CanBeUsedForConflicts") Is Nothing Then
                Ids.RemoveAt(index_i)
            Else
                Dim oLongDiameter = FindParaByName(FamilySymboltmp.Parameters, "Table_Dim")
                Dim oBranchDiameter = FindParaByName(FamilySymboltmp.Parameters, "Type")
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns True only if every bit of MayBe is set in Api_MayBe. For example, 5 And 4 gives 4,
    ''' so the result is True, while 5 And 2 gives 0, so the result is False. It returns False when
    ''' the element is not a FamilySymbol or the parameter is absent.
    ''' </summary>
    Public Shared Function GetMayBe(doc As Document, Id As ElementId, MayBe As CanBeUsedFor) As Boolean
        Dim ok As Boolean
        Dim FamilySymboltmp As FamilySymbol = TryCast(doc.GetElement(Id), FamilySymbol)
        If Not FamilySymboltmp Is Nothing Then
            Dim Paras As ParameterSet = FamilySymboltmp.Parameters
            Dim Para As Parameter = FindParaByName(Paras, "Api_MayBe")
            If Not Para Is Nothing Then
                ok = (Para.AsInteger() And MayBe) = MayBe
            End If
        End If
        Return ok
    End Function

    ''' <summary>
    ''' Applies the same bit test to a symbol already in hand, and returns False for Nothing.
    ''' </summary>
    Public Shared Function GetMayBe(FamilySymbol As FamilySymbol, MayBe As CanBeUsedFor) As Boolean
        Dim ok As Boolean
        If Not FamilySymbol Is Nothing Then
            Dim Paras As ParameterSet = FamilySymbol.Parameters
            Dim Para As Parameter = FindParaByName(Paras, "Api_MayBe")
            If Not Para Is Nothing Then
                ok = (Para.AsInteger() And MayBe) = MayBe
            End If
        End If
        Return ok
    End Function

    Public Shared Function GetFamilySymbol(Doc As Document, FamilyName As String, SymbolName As String) As FamilySymbol
        ' Takes the first family whose name matches exactly, with case counting, and returns
        ' Nothing when none does.
        Dim foundFamily As Family = New FilteredElementCollector(Doc).OfClass(GetType(Family)).OfType(Of Family)().FirstOrDefault(Function(fam) fam.Name.Equals(FamilyName))
        If foundFamily Is Nothing Then Return Nothing
        ' Returns the first type of that family whose name matches exactly, or Nothing when none
        ' does.
        Return foundFamily.GetFamilySymbolIds().Select(Function(id) Doc.GetElement(id)).OfType(Of FamilySymbol)().FirstOrDefault(Function(symbol) symbol.Name.Equals(SymbolName))
    End Function


End Class
