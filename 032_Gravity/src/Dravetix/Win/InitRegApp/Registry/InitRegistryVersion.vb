' Enumerations of result codes, registry-path states and initialisation options; their Description
' attributes carry display text, and InitOptions is the value the form hands to
' CsInitRegistryVersion.
Imports System.Resources

Namespace Gravity.Win.InitRegApp.Registry

    ''' <summary>
    ''' Each member carries a Description attribute with a readable label; None is the first member
    ''' and so the default value.
    ''' </summary>
    Public Enum InitUserResult
        <ComponentModel.Description("Aucun")> None
        <ComponentModel.Description("Registry Application Success")> RegAppSuccess
        <ComponentModel.Description("Registry Application As Error")> RegAppError
        <ComponentModel.Description("Registry Paths Success")> RegPathsSuccess
        <ComponentModel.Description("Registry Paths As Error")> RegPathsrror
    End Enum

    Public Enum RegistryPathsStatus
        <ComponentModel.Description("Aucun")> None
        <ComponentModel.Description("Registry Paths As Error")> AsError
        <ComponentModel.Description("Registry Paths Writed")> Writed
        <ComponentModel.Description("Registry Paths Updated")> Updated
    End Enum

    ''' <summary>
    ''' No explicit values, so All is 0 and the default.
    ''' </summary>
    Public Enum InitOptions
        All
        Unique
        Custom
    End Enum
End Namespace
