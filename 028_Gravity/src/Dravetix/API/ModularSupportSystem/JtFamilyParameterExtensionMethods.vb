Imports Autodesk.Revit.DB
Imports System.Reflection

Namespace Dravetix.API.ModularSupportSystem
Public Module JtFamilyParameterExtensionMethods

    ''' <summary>
    ''' Calculates whether the passed parameter is a shared family parameter or a family parameter.
    ''' </summary>
    ''' <param name="familyParameter">The family parameter.</param>
    ''' <returns>True if it is a shared family parameter, False if it is a family parameter.</returns>
    ''' <exception cref="InvalidOperationException">In case of deeper internal changes in the Revit API, this method might throw an exception. In
    ''' this case it is necessary to finds another way to determine the information.</exception>
    <System.Runtime.CompilerServices.Extension()>
    Public Function IsShared(ByVal familyParameter As FamilyParameter) As Boolean
        ' The method is non-public and found by name at run time, so a change inside Revit makes
        ' this throw rather than answer wrongly.
        Dim getParameterMethod As MethodInfo = familyParameter.[GetType]().GetMethod("getParameter", BindingFlags.NonPublic Or BindingFlags.Instance)


        If getParameterMethod Is Nothing Then
            Throw New InvalidOperationException("Could not find getParameter method")
        End If
        ' If the call returns something other than a Parameter, reading IsShared throws.
        Dim parameter As Parameter = TryCast(getParameterMethod.Invoke(familyParameter, New Object() {}), Parameter)
        Return parameter.IsShared
    End Function
End Module
End Namespace
