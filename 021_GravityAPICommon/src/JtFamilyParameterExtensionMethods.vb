Imports System.Reflection
Imports System.Runtime.CompilerServices
Imports Autodesk.Revit.DB

Public Module JtFamilyParameterExtensionMethods
    <Extension()>
    Public Function IsShared(familyParameter As FamilyParameter) As Boolean
        Dim familyDefinition As Parameter
        Dim familyType As Type = familyParameter.[GetType]
        Dim getParameterMethod As MethodInfo = familyType.GetMethod("getParameter", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Throws when the runtime type has no such method rather than returning a guess.
        If getParameterMethod Is Nothing Then Throw New InvalidOperationException("Could not find getParameter method")

        'MethodInfo.Invoke(obj, parameters())
        '   obj :        the instance on which to invoke the method
        '   parameters:  array containing the parameters to the invoked method 

        familyDefinition = TryCast(getParameterMethod.Invoke(familyParameter, New Object(-1) {}), Parameter)
        Return familyDefinition.IsShared
    End Function
End Module
