' Turns a Revit ElementId into the decimal text of its Value.
Imports Autodesk.Revit.DB
Imports System.Runtime.CompilerServices

Namespace Dravetix.API.ModularSupportSystem
Module ElementIdExtensionMethods

    ''' <summary>
    ''' This has no Extension attribute, so it is called as a plain module function; passing Nothing
    ''' throws when Value is read.
    ''' </summary>
    Public Function ElementIdToString(e As ElementId) As String
        Return e.Value.ToString
    End Function

End Module
End Namespace
