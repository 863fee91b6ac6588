Imports System.Text
Imports Autodesk.Revit.DB

Namespace Common

    ''' <summary>
    ''' Diagnostics shared by the start and the commands.
    ''' </summary>
    Public Class CsDiverseUtils

        ''' <summary>
        ''' Writes the element's name, id and parameters (name = value) to the debug output and
        ''' returns the text. With AllParameters False, parameters without a value are left out.
        ''' The element is not changed.
        ''' </summary>
        Public Shared Function ElementDesign(ByVal e As Element, ByVal AllParameters As Boolean) As String
            If e Is Nothing Then Return String.Empty
            Dim sb As New StringBuilder
            sb.AppendLine(e.Name & " <" & e.Id.ToString() & ">")
            For Each p As Autodesk.Revit.DB.Parameter In e.Parameters
                Dim v As String = If(p.StorageType = StorageType.String, p.AsString(), p.AsValueString())
                If AllParameters OrElse Not String.IsNullOrEmpty(v) Then sb.AppendLine("  " & p.Definition.Name & " = " & v)
            Next
            Debug.Write(sb.ToString())
            Return sb.ToString()
        End Function

    End Class

End Namespace
