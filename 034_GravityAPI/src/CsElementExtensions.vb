Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.DB.Plumbing

Namespace Common

    ''' <summary>
    ''' The extension forms the commands call of CsConnectorUtils, CsLevelUtility
    ''' (same results as the shared functions).
    ''' </summary>
    Public Module CsElementExtensions

        <Extension>
        Public Function GetFisConnectors(ByVal Instance As FamilyInstance) As List(Of Connector)
            Return CsConnectorUtils.GetFisConnectors(Instance)
        End Function

        <Extension>
        Public Function GetPipeConnectors(ByVal ePipe As Pipe) As List(Of Connector)
            Return CsConnectorUtils.GetPipeConnectors(ePipe)
        End Function

        <Extension>
        Public Function GetLevelId(ByVal e As Element) As ElementId
            Return CsLevelUtility.GetLevelId(e)
        End Function

    End Module

End Namespace

Namespace Common

    ''' <summary>
    ''' Marks a document while an updater writes to it (SetElementOn) until it is done
    ''' (SetElementOff); IsElementOn tells whether the mark is set.
    ''' </summary>
    Public Module CsDocumentExtensions
        Private ReadOnly m_On As New HashSet(Of Document)

        <Extension>
        Public Sub SetElementOn(ByVal Doc As Document)
            m_On.Add(Doc)
        End Sub

        <Extension>
        Public Sub SetElementOff(ByVal Doc As Document)
            m_On.Remove(Doc)
        End Sub

        <Extension>
        Public Function IsElementOn(ByVal Doc As Document) As Boolean
            Return m_On.Contains(Doc)
        End Function
    End Module

End Namespace
