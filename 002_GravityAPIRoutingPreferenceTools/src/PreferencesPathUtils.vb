' Resolves folder locations for this add-in from HKLM registry values stored under the add-in
' version key. Both public functions read the DATAS values first. The LocalPath flag selects
' either the SupportLocal or the SupportReseau root, and a relative sub-folder setting is then
' appended to that root. The sub-folder is joined after its "..\" text has been stripped, so it
' ends up inside the root rather than beside it. Registry defaults stand in whenever a value is
' absent.
Imports Gravity.WIN.Common
Imports System
Imports System.IO
Imports System.Windows.Interop

Public Class PreferencesPathUtils

    ''' <summary>
    ''' Returns the routing-preference folder. It combines the chosen data root with
    ''' PathRoutingPreference; for example, root D:\Data and "..\RoutingPreference" give
    ''' D:\Data\RoutingPreference.
    ''' </summary>
    Public Shared Function GetPathRoutingPreference(AddinVersion As String) As String
        Dim ISRegistreLocalPath As Boolean = RegistreUtils.CsRegistre.GetRegBool(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "LocalPath", True)
        Dim SupportLocalPath As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "SupportLocal", "C:\ProgramData\Gravity\" & AddinVersion & "\Datas", False)
        Dim SupportNetworkPath As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "SupportReseau", "C:\ProgramData\Gravity\" & AddinVersion & "\Datas", False)

        ' Jeu Local
        Dim RootDatasPath As String = If(ISRegistreLocalPath, SupportLocalPath, SupportNetworkPath)
        Dim PathRoutingPreference As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "ROUTINGPREFERENCE", "PathRoutingPreference", "..\RoutingPreference", False)
        Dim pathFolderRP As String = CombinePath(RootDatasPath, PathRoutingPreference)
        ' When the combined folder does not exist, the XmlRoutingPreferenceFilePath value is used
        ' instead, defaulting to My Documents. This fallback is returned without an existence
        ' check.
        If Not IO.Directory.Exists(pathFolderRP) Then
            Dim DocumentPath As String = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
            pathFolderRP = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "ROUTINGPREFERENCE", "XmlRoutingPreferenceFilePath", DocumentPath, False)
        End If
        Return pathFolderRP
    End Function

    ''' <summary>
    ''' Returns the family library folder for the chosen root. Its default roots lack the trailing
    ''' Datas segment used by GetPathRoutingPreference.
    ''' </summary>
    Public Shared Function GetCurrentFamilyBasePath(AddinVersion As String) As String
        Dim CurrentRevitVersion As String = String.Empty
        Dim ISRegistreLocalPath As Boolean = RegistreUtils.CsRegistre.GetRegBool(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "LocalPath", True)
        Dim SupportLocalPath As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "SupportLocal", "C:\ProgramData\Gravity\" & AddinVersion, False)
        Dim SupportNetworkPath As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "DATAS", "SupportReseau", "C:\ProgramData\Gravity\" & AddinVersion, False)

        ' Jeu Local
        Dim RootDatasPath As String = If(ISRegistreLocalPath, SupportLocalPath, SupportNetworkPath)
        Dim pathLocalLibraryGravity As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "FAMILIES", "PathLocalLibraryGravity", "..\Libraries\French_INTL", False)
        Dim pathNetworkLibraryGravity As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKLM, AddinVersion, "FAMILIES", "PathNetworkLibraryGravity", "..\Libraries\French_INTL", False)
        ' A missing root falls back to the local support path even when the network root was
        ' selected.
        If Not IO.Directory.Exists(RootDatasPath) Then RootDatasPath = SupportLocalPath
        ' Replace removes every "..\" occurrence, so "..\Libraries\French_INTL" becomes
        ' Libraries\French_INTL under the root.
        Return If(ISRegistreLocalPath, Path.Combine(RootDatasPath, pathLocalLibraryGravity.Replace("..\", "")), Path.Combine(RootDatasPath, pathNetworkLibraryGravity.Replace("..\", "")))
    End Function

    ''' <summary>
    ''' Strips "..\" only when SubPath starts with it, but then removes every occurrence. An empty
    ''' SubPath makes Path.Combine return RootPath unchanged.
    ''' </summary>
    Public Shared Function CombinePath(RootPath As String, SubPath As String) As String
        If Not String.IsNullOrEmpty(SubPath) AndAlso SubPath.StartsWith("..\") Then SubPath = SubPath.Replace("..\", "")
        Return Path.Combine(RootPath, SubPath)
    End Function

End Class
