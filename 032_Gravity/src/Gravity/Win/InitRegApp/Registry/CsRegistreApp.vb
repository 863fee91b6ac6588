' Checks, creates and fills per-user registry keys under HKEY_CURRENT_USER, all rooted at a
' version-specific path that CsRegistre.GetRegAppRacine builds from the version string. The Exist…
' functions only read the registry and report whether the root and certain values are present.
' SetRegUser_PathsKey first decides whether a path value is missing or stale and then writes the
' default. Migration is split in two: MigrateGravityToSelrilin copies an old tree into a new one
' through the recursive CopyRegKey, and DeleteOldRegistry removes the old tree afterwards.
' Deleting first would make the migration return False, since the source key would be gone.
Option Strict On
Option Explicit On


Imports Microsoft.Win32
Imports System.IO
Imports System.Windows.Forms


Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Namespace Gravity.Win.InitRegApp.Registry
    ''' <summary>
    ''' All members are Shared and keep no state between calls, so every call opens and closes its
    ''' own registry handles.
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
            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)

            ' Only the root key is tested here; no value under it is looked at.
            Return RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, strKeyRacinePath)

        End Function

        ''' <summary>
        ''' Creates root\APPLICATION when it is missing. Returns True only when the key had to be
        ''' created; an existing key, or an exception (reported in a message box), gives False.
        ''' </summary>
        Public Shared Function CreateRegUserApplication(ByVal AddinVersion As String) As Boolean

            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)

            ' Path.Combine is used here only to join registry key names with a backslash.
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
                    ' CreateSubKey also creates any missing intermediate keys between HKCU and
                    ' APPLICATION.
                    rkKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(strKeyPath)
                    bReturn = True
                End If

            Catch ex As Exception
                MessageBox.Show(ex.Message, "GetRegSZ", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                ' In a normal run only one of the two handles is set, rkRoot when the key existed
                ' and rkKey when it was created; both are checked so either case closes cleanly.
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
            ' Values are looked up only when the version root exists; otherwise the result stays
            ' False.
            If RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, strKeyRacinePath) Then
                ' The non-short-circuit And evaluates all three ExistValue calls even after one
                ' returns False. The result is True only when AppName, AppVerName and AppVersion
                ' are all present under APPLICATION.
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(1), False) _
                          And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(2), False)

            End If

            Return bReturn

        End Function

        ''' <summary>
        ''' Same pattern as the AppKeys check, but for CustomDataPath and GravityTemplateBasePath
        ''' under APPLICATION.
        ''' </summary>
        Public Shared Function ExistRegUserApplication_PathsKeys(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim listOfValue As New List(Of String)(New String() {"CustomDataPath", "GravityTemplateBasePath"})
            If RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, strKeyRacinePath) Then
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "APPLICATION", listOfValue(1), False)

            End If

            Return bReturn

        End Function

        ''' <summary>
        ''' The guard tests the version root, while both values are looked up in the
        ''' ROUTINGPREFERENCE subkey.
        ''' </summary>
        Public Shared Function ExistRegUserRoutingPrefernce_PathsKeys(ByVal AddinVersion As String) As Boolean
            Dim bReturn As Boolean

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim listOfValue As New List(Of String)(New String() {"RevitFamilyBasePath", "GravityTemplateBasePath"})
            If RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, strKeyRacinePath) Then
                bReturn = RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "ROUTINGPREFERENCE", listOfValue(0), False) _
                           And RegistreUtils.CsRegistre.ExistValue(RegRootKey.CurrentUser, AddinVersion, "ROUTINGPREFERENCE", listOfValue(1), False)

            End If
            Return bReturn
        End Function


        ''' <summary>
        ''' Classifies the value before writing. A missing key or missing value gives Writed. A
        ''' value whose text is not an existing directory gives Updated. An existing directory gives
        ''' None and nothing is written. For example, a stored folder that was deleted from disk is
        ''' overwritten with DefaultPathValue and the call returns Updated.
        ''' </summary>
        Public Shared Function SetRegUser_PathsKey(ByVal AddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefaultPathValue As String) As RegistryPathsStatus
            Dim eReturn As RegistryPathsStatus = RegistryPathsStatus.None

            Dim strKeyRacinePath As String = RegistreUtils.CsRegistre.GetRegAppRacine(RegRootKey.CurrentUser, AddinVersion)
            Dim strKeyPath As String = Path.Combine(strKeyRacinePath, sKeyName)
            '
            If RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, strKeyPath) Then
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


            ' Only Writed and Updated lead to a write; None returns without touching the registry.
            If (eReturn = RegistryPathsStatus.Writed Or eReturn = RegistryPathsStatus.Updated) Then
                If Not RegistreUtils.CsRegistre.SetRegSZ(RegRootKey.CurrentUser, AddinVersion, sKeyName, sValueName, DefaultPathValue, False) Then
                    ' AsError replaces the planned status, so the caller cannot tell whether a
                    ' first write or an update failed.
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

                bReturn = True

            Catch ex As Exception
                MessageBox.Show(ex.Message, "DeleteRegUser", MessageBoxButtons.OK, MessageBoxIcon.Error)
            Finally
                If Not rkKey Is Nothing Then rkKey.Close()
            End Try
            Return bReturn

        End Function

#End Region

#Region "Migration"
        ''' <summary>
        ''' Copies every value and subkey of HKCU OldKey into HKCU NewKey, over what NewKey holds,
        ''' except the values named in ItemsToAvoid, which are left behind and counted in
        ''' DeleteExtraItemsQty; ConvertItemsQty counts the values copied. OldKey itself is left
        ''' for DeleteOldRegistry. False when OldKey is missing or the registry fails.
        ''' </summary>
        Public Shared Function MigrateGravityToSelrilin(ByVal AppVersion As String, ByVal OldKey As String, ByVal NewKey As String, ByVal ItemsToAvoid() As String,
                                                        ByRef DeleteExtraItemsQty As Integer, ByRef ConvertItemsQty As Integer, ByVal DisplayMsg As Boolean) As Boolean
            Dim sMessage As String
            Dim bReturn As Boolean
            Try
                ' The old key is opened read-only. Returning here still disposes it, and no
                ' message is written or shown for a missing OldKey.
                Using rkOld As RegistryKey = Microsoft.Win32.Registry.CurrentUser.OpenSubKey(OldKey, False)
                    If rkOld Is Nothing Then Return False
                    ' CreateSubKey opens NewKey or creates it. Values with the same names are
                    ' overwritten, and other values already in NewKey remain.
                    Using rkNew As RegistryKey = Microsoft.Win32.Registry.CurrentUser.CreateSubKey(NewKey)
                        ' The counters are passed on ByRef and never reset, so they add to
                        ' whatever the caller passed in. For example, starting from 0 and 0, an
                        ' old key with values A and B plus a subkey holding C, and ItemsToAvoid
                        ' {"b"}, ends with ConvertItemsQty 2 and DeleteExtraItemsQty 1.
                        CopyRegKey(rkOld, rkNew, ItemsToAvoid, DeleteExtraItemsQty, ConvertItemsQty)
                    End Using
                End Using
                sMessage = String.Format("GRAVITY {0} : {1} valeur(s) migrée(s), {2} écartée(s) de {3} vers {4}", AppVersion, ConvertItemsQty, DeleteExtraItemsQty, OldKey, NewKey)
                bReturn = True
            Catch ex As Exception
                ' The counters may already hold partial totals here, since they are updated while
                ' the copy runs.
                sMessage = "MigrateGravityToSelrilin : " & ex.Message
            End Try
            ' The message always goes to the console; the message box appears only when DisplayMsg
            ' is set.
            Console.WriteLine(sMessage)
            If DisplayMsg Then MessageBox.Show(sMessage, "Install", MessageBoxButtons.OK, If(bReturn, MessageBoxIcon.Information, MessageBoxIcon.Error))
            Return bReturn
        End Function

        ''' <summary>
        ''' Copies depth-first. ItemsToAvoid filters value names at every level but never subkey
        ''' names, so each subkey is created in the new tree even when all its values are skipped.
        ''' </summary>
        Private Shared Sub CopyRegKey(ByVal rkOld As RegistryKey, ByVal rkNew As RegistryKey, ByVal ItemsToAvoid() As String, ByRef DeleteExtraItemsQty As Integer, ByRef ConvertItemsQty As Integer)
            For Each sValueName As String In rkOld.GetValueNames()
                ' Matching ignores case, so "appname" in ItemsToAvoid also skips a value named
                ' AppName.
                If ItemsToAvoid.Contains(sValueName, StringComparer.OrdinalIgnoreCase) Then
                    DeleteExtraItemsQty += 1
                Else
                    ' DoNotExpandEnvironmentNames keeps expandable strings in their raw %VAR%
                    ' form, and passing GetValueKind keeps their registry type, so they stay
                    ' expandable in the new key.
                    rkNew.SetValue(sValueName, rkOld.GetValue(sValueName, Nothing, RegistryValueOptions.DoNotExpandEnvironmentNames), rkOld.GetValueKind(sValueName))
                    ConvertItemsQty += 1
                End If
            Next
            For Each sSubKeyName As String In rkOld.GetSubKeyNames()
                ' Both subkey handles are disposed before the next sibling is opened, so open
                ' handles grow only with the depth of the tree.
                Using rkOldSub As RegistryKey = rkOld.OpenSubKey(sSubKeyName, False), rkNewSub As RegistryKey = rkNew.CreateSubKey(sSubKeyName)
                    CopyRegKey(rkOldSub, rkNewSub, ItemsToAvoid, DeleteExtraItemsQty, ConvertItemsQty)
                End Using
            Next
        End Sub

        ''' <summary>
        ''' Deletes HKCU ParentKey\KeyName with its subkeys; True also when it is already gone.
        ''' </summary>
        Public Shared Function DeleteOldRegistry(ByVal ParentKey As String, ByVal KeyName As String) As Boolean
            ' When ParentKey itself is absent there is nothing to delete, so True is returned
            ' without calling DeleteFullKeyTree.
            If Not RegistreUtils.CsRegistre.ExistFullKey(RegRootKey.CurrentUser, ParentKey) Then Return True
            ' Otherwise the result is whatever DeleteFullKeyTree reports for KeyName under
            ' ParentKey.
            Return RegistreUtils.CsRegistre.DeleteFullKeyTree(RegRootKey.CurrentUser, ParentKey, KeyName)
        End Function
#End Region

    End Class
End Namespace
