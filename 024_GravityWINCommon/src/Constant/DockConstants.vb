Imports System

Namespace Constant
''' <summary>
''' Dock Constants 
''' </summary>
''' <remarks></remarks>
Public Class DockConstants
    ''' <summary>
    ''' Dock Properties Name 
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DpPropertiesName As String = "Gravity Propriétés"
    ''' <summary>
    ''' Dock Properties ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly IdDpProperties As Guid = New Guid("{48330CE9-DAEB-40BD-ACB2-4582FC00C02D}")
    ''' <summary>
    ''' Dock Explorer Name
    ''' </summary>
    ''' <remarks></remarks>
    Public Const DpExplorerName As String = "Explorateur de familles"
    ''' <summary>
    ''' Dock Explorer ID
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared ReadOnly IdDpExplorer As Guid = New Guid("{8407EE25-F4FB-473D-AF5C-90AA03F7089C}")
End Class

End Namespace
