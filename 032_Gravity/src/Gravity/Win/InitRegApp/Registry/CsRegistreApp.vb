Option Strict On
Option Explicit On


Imports Microsoft.Win32
Imports System.IO
Imports System.Windows.Forms


Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Namespace Gravity.Win.InitRegApp.Registry
    ''' <summary>
    ''' Shared helpers for the current user's add-in keys, all placed under the root that
    ''' GetRegAppRacine gives for the AddinVersion.
    ''' </summary>
    Public Class CsRegistreApp

#Region "Disponibilité"
        ''' <summary>
        ''' Contrôle si le Registre possède déjà l'Admin pour la version de machine souhaitée.
        ''' </summary>
        ''' <param name="AddinVersion">Version de la machine utilisée.</param>
        ''' <returns>Boolean</returns>
        ''' <remarks></remarks>
        Public Shared Function ExistRegUserApplication(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)

            ' Only the root key is checked, so its APPLICATION subkey and values may still be
            ' missing.
            bReturn = RegistreUtils.CsRegistre.ExistKey(RegRootKey.CurrentUser, AddinVersion, strKeyRacinePath)

            Return bReturn

        End Function

        ''' <summary>
        ''' Returns True only when the APPLICATION key was absent and has just been created; an
        ''' existing key or a caught error both give False.
        ''' </summary>
        Public Shared Function CreateRegUserApplication(ByVal AddinVersion As String) As Boolean

            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)

            ' Path.Combine joins with a backslash, which is also the registry separator, giving
            ' the root followed by "\APPLICATION".
            Dim strKeyPath As String = Path.Combine(strKeyRacinePath, "APPLICATION")

            '--------------------------------------------------
            ' Déclaration des objets Microsoft.Win32.RegistryKey
            '
            Dim rkRoot As RegistryKey = Nothing
            Dim rkKey As RegistryKey = Nothing


            Try

                '--------------------------------------------------
                ' Recherche de l'objet rkKey
                '
                rkRoot = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(strKeyPath, True)

                '--------------------------------------------------
                ' Si l'objet rkRoot est nul on le crée
                '
                If rkRoot Is Nothing Then
                    rkKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKeyPath)
                    bReturn = True
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "GetRegSZ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' Both handles are closed here so they are released even when opening or creating
                ' throws.
                If Not rkRoot Is Nothing Then rkRoot.Close()
                If Not rkKey Is Nothing Then rkKey.Close()
            End Try

            Return bReturn
        End Function

        ''' <summary>
        ''' Verifie que l'utilisateur possède déjà les clés de config registre.
        ''' </summary>
        ''' <param name="AddinVersion">Version de la machine utilisée.</param>
        ''' <returns>Boolean</returns>
        ''' <remarks>Appeler en cas de présences de l'utilisateur, clées uniquement pour les fichiers de config.</remarks>
        Public Shared Function ExistRegUserApplication_AppKeys(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim listOfValue As New List(Of String)(New String() {"AppName", "AppVerName", "AppVersion"})
            If RegistreUtils.CsRegistre.ExistKey(RegRootKey.CurrentUser, AddinVersion, strKeyRacinePath) Then
                ' And, not AndAlso, so all three lookups always run, and the result is True only
                ' when every value exists. If the root key is missing, False is returned without
                ' looking at any value.
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(1), False) _
                          And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(2), False)

            End If

            Return bReturn

        End Function

        Public Shared Function ExistRegUserApplication_PathsKeys(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim listOfValue As New List(Of String)(New String() {"CustomDataPath", "GravityTemplateBasePath"})
            If RegistreUtils.CsRegistre.ExistKey(RegRootKey.CurrentUser, AddinVersion, strKeyRacinePath) Then
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(1), False)

            End If

            Return bReturn

        End Function

        Public Shared Function ExistRegUserRoutingPrefernce_PathsKeys(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim listOfValue As New List(Of String)(New String() {"RevitFamilyBasePath", "GravityTemplateBasePath"})
            If RegistreUtils.CsRegistre.ExistKey(RegRootKey.CurrentUser, AddinVersion, strKeyRacinePath) Then
                ' Values are looked up under ROUTINGPREFERENCE, while the guard above tests only
                ' the root key.
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "ROUTINGPREFERENCE", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "ROUTINGPREFERENCE", listOfValue(1), False)

            End If
            Return bReturn
        End Function


        ''' <summary>
        ''' Returns None when the value names an existing folder, Updated when it names a missing
        ''' one, Writed when the key or value is absent, and AsError when writing DefaultPathValue
        ''' fails.
        ''' </summary>
        Public Shared Function SetRegUser_PathsKey(ByVal AddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefaultPathValue As String) As RegistryPathsStatus
            Dim eReturn As RegistryPathsStatus = RegistryPathsStatus.None

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim strKeyPath As String = Path.Combine(strKeyRacinePath, sKeyName)
            '
            If RegistreUtils.CsRegistre.ExistKey(RegRootKey.CurrentUser, AddinVersion, strKeyPath) Then
                'exists
                If RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, sKeyName, sValueName, False) Then
                    'exist, if Is file check exist
                    If Not Directory.Exists(RegistreUtils.CsRegistre.GetRegSZ(RegRootKey.CurrentUser, AddinVersion, sKeyName, sValueName, String.Empty, False)) Then
                        'update needed
                        eReturn = RegistryPathsStatus.Updated
                    Else
                        'else do nothing
                        eReturn = RegistryPathsStatus.None
                    End If
                Else
                    'doesn't exist >> Write needed
                    eReturn = RegistryPathsStatus.Writed
                End If
            Else
                'doesn't exist >> Create and Write needed
                eReturn = RegistryPathsStatus.Writed
            End If


            ' Only Writed and Updated lead to a write; a failed write replaces that status with
            ' AsError, so callers cannot tell which case it was.
            If (eReturn = RegistryPathsStatus.Writed Or eReturn = RegistryPathsStatus.Updated) Then
                If Not RegistreUtils.CsRegistre.SetRegSZ(RegRootKey.CurrentUser, AddinVersion, sKeyName, sValueName, DefaultPathValue, False) Then
                    eReturn = RegistryPathsStatus.AsError
                End If
            End If


            Return eReturn
        End Function

#End Region

#Region "Suppression"
        ''' <summary>
        ''' Supprimer la clé dans le regsitre quand la Desinstallation est effectuer.
        ''' </summary>
        Private Shared Function DeleteRegUser(ByVal AddinVersion As String) As Boolean
            ' Removes the APPLICATION subkey under the fixed path, and the False argument means a
            ' missing subkey raises no error. DeleteSubKey still throws if the subkey has
            ' children, which ends in a message and False.
            Dim bReturn As Boolean
            '----------------------------------------------------------------------------------
            ' Déclaration des objets Microsoft.Win32.RegistryKey
            Dim rkKey As Microsoft.Win32.RegistryKey = Nothing

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)

            Try
                ' Recherche de la Version 
                rkKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey("SOFTWARE\SELRILIN\GRAVITY\", True)

                If Not rkKey Is Nothing Then
                    'Supression de la clé correspondante
                    rkKey.DeleteSubKey("APPLICATION", False)
                End If

                ' Also True when the parent key does not exist.
                bReturn = True

            Catch ex As Exception
                MessageBox.Show(ex.Message, "DeleteRegUser", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not rkKey Is Nothing Then rkKey.Close()
            End Try
            Return bReturn

        End Function

#End Region

    End Class
End Namespace
