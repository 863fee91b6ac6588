' Reads, writes, tests and deletes Windows registry values through shared methods. Every key a
' method opens is closed again in its Finally block. Most paths are built with RegKeyCombine on
' top of GetRegAppRacine, which resolves a version root below REG_KEY_GRAVITY_KEYNAME in
' HKEY_CURRENT_USER or HKEY_LOCAL_MACHINE. The X region works below REG_KEY_SELRILIN_KEYNAME, the
' licence region on REG_FULLKEY_GRAVITY_LICENCE, and the date regions on REG_KEY_PATH plus
' REG_KEY_LIC in HKEY_CLASSES_ROOT. Registry access sits in Try blocks: a failure is shown in a
' message box, usually kept in the shared m_LastError, and the method falls back to its default,
' empty string, zero or False. Option Compare Text makes the = string tests here case-insensitive.
Option Compare Text

Imports Microsoft.Win32
Imports System.IO
Imports System.Windows

Namespace RegistreUtils
''' <summary>
''' All members are Shared and no instance state exists. The only mutable state is m_LastError,
''' which every caller on every thread shares, so it reports whichever failure was stored last by
''' any call.
''' </summary>
Public Class CsRegistre

    ''' <summary>
    ''' Holds the last exception caught by a method that records failures. Each new failure
    ''' overwrites it and a success never resets it, so call ClearLastRegistreError before an
    ''' operation when you must know whether that particular operation failed.
    ''' </summary>
    Private Shared m_LastError As Exception
    Public Const REG_APPNAME As String = "GRAVITY"
    ''' <summary>
    ''' Name of the subkey below a version root that GetValueInRegApplication reads and that
    ''' GetRootKeyApplication probes.
    ''' </summary>
    Public Const REG_SECTION_APPLICATION As String = "APPLICATION"

    Public Const REG_SECTION_GRAVITY As String = "Gravity"
    Public Const REG_SECTION_SETUP As String = "Setup"
    Public Const REG_SECTION_DATA As String = "Data"

    Public Const REG_VALUE_APP_NAME As String = "AppName"
    Public Const REG_VALUE_APP_PATH As String = "AppPath"
    Public Const REG_VALUE_APP_VERSION_NAME As String = "AppVerName"
    Public Const REG_VALUE_APP_VERSION As String = "AppVersion"
    Public Const REG_VALUE_ADDIN_VERSION As String = "AddInVersion"

    'Les 3 cles mise a jour par le setup
    Public Const REG_KEY_SELRILIN_KEYNAME As String = "SOFTWARE\SELRILIN\"
    ''' <summary>
    ''' Keeps a trailing backslash. RegKeyCombine with "22.11.00" first builds ...GRAVITY\\22.11.00,
    ''' then collapses the doubled separator to give ...GRAVITY\22.11.00.
    ''' </summary>
    Public Const REG_KEY_GRAVITY_KEYNAME As String = "SOFTWARE\SELRILIN\GRAVITY\"
    ''' <summary>
    ''' Same base as REG_KEY_GRAVITY_KEYNAME followed directly by APPLICATION, with no version
    ''' segment between them.
    ''' </summary>
    Public Const REG_FULLKEY_GRAVITY_APPLICATION As String = "SOFTWARE\SELRILIN\GRAVITY\APPLICATION"

    Public Const REG_KEY_GRAVITY_ADMIN_KEYNAME As String = "SOFTWARE\SELRILIN\GRAVITY\ADMIN"
    Public Const REG_FULLKEY_GRAVITY_ADMIN_APPLICATION As String = "SOFTWARE\SELRILIN\GRAVITY\ADMIN\APPLICATION"

    ''' <summary>
    ''' Relative names, some with an embedded backslash. Passed as sKeyName they become nested
    ''' subkeys of the version root, e.g. RegKeyCombine(root, "ADMIN\FTP") gives root\ADMIN\FTP.
    ''' </summary>
    Public Const REG_SECTION_GRAVITY_ADMIN As String = "ADMIN"
    Public Const REG_SECTION_GRAVITY_ADMIN_APPLICATION As String = "ADMIN\APPLICATION"
    Public Const REG_SECTION_GRAVITY_ADMIN_FTP As String = "ADMIN\FTP"
    Public Const REG_SECTION_GRAVITY_ADMIN_UPDATE As String = "ADMIN\UPDATE"
    Public Const REG_SECTION_GRAVITY_ADMIN_GESTDOWNLOAD As String = "ADMIN\GESTDOWNLOAD"

    Public Const REG_SECTION_GRAVITY_ADMIN_UPDATE_LastVersion As String = "2025.15.00"
    Public Const REG_SECTION_GRAVITY_ADMIN_UPDATE_NewVersion As String = "2026.00.00"

    ''' <summary>
    ''' Relative to HKEY_CLASSES_ROOT. Its trailing backslash lets plain concatenation with
    ''' REG_KEY_LIC form a single-separator path, and Path.Combine adds no second separator, so both
    ''' forms used below name the same key.
    ''' </summary>
    Public Const REG_KEY_PATH As String = "CLSID\"
    Public Const REG_HKCU_KEY_PATH As String = "SOFTWARE\Classes\CLSID\"
    ''' <summary>
    ''' Subkey name below REG_KEY_PATH that every method of the two date regions and GetHKCRRegGuid
    ''' opens.
    ''' </summary>
    Public Const REG_KEY_LIC As String = "{E84E32CD-D9AC-4B11-81DD-1A9321CDE824}"
    Public Const REG_KEY_FIRST As String = "ProgId"
    Public Const REG_KEY_START As String = "ProgId0"
    Public Const REG_KEY_END As String = "ProgId1"
    Public Const REG_KEY_GUID As String = "GuidId"
    Public Const REG_KEY_FIRSTYEAR As Integer = 2025

    Public Const REG_KEY_REVIT_KEYNAME As String = "SOFTWARE\Autodesk\Revit"
    Public Const REG_VALUE_REVIT_LOCATION As String = "InstallationLocation"
    Public Const REG_VALUE_REVIT_PRODUCTNAME As String = "ProductName"
    Public Const REG_VALUE_REVIT_VERSION As String = "Version"
    Public Const REG_VALUE_REVIT_SERIALNUMBER As String = "SerialNumber"

    ''' <summary>
    ''' Fixed key used in HKEY_CURRENT_USER only by the licence region. GetValueInRegLicence and
    ''' SetValueInRegLicence add no version segment to it; only GetRegLicRacine appends one.
    ''' </summary>
    Public Const REG_FULLKEY_GRAVITY_LICENCE As String = "SOFTWARE\SELRILIN\Licence\GRAVITY"
    ''' <summary>
    ''' Relative to REG_KEY_SELRILIN_KEYNAME, the base used by the X functions. Combining the two
    ''' gives REG_FULLKEY_GRAVITY_LICENCE.
    ''' </summary>
    Public Const REG_SECTION_LICENSE As String = "Licence\GRAVITY"
    Public Const REG_VALUE_IDENT_NWADDRESS As String = "IdentNwAddress"
    Public Const REG_VALUE_DEF_NWADDRESS As String = "BC5FF4EFBF02"
    Public Const REG_VALUE_SHOWMSG_NWADDRESS As String = "ShowIdentNwMsg"

    Public Const REG_KEY_SETTINGS As String = "SETTINGS"
    Public Const REG_KEY_ALIGN_INSTANCE As String = "ALIGN_INSTANCE"
    Public Const REG_KEY_ROTATE_ELEMENT As String = "ROTATE_ELEMENT"
    Public Const REG_SECTION_WINDOWS As String = "Win"

    Public Const REG_KEY_FAMILIES As String = "FAMILIES"
    Public Const REG_KEY_AUTOPARAMETER As String = "AUTOPARAMETER"
    Public Const REG_KEY_FILEUPGRADER As String = "FILEUPGRADER"
    Public Const REG_KEY_ROUTINGPREFERENCE As String = "ROUTINGPREFERENCE"
    Public Const REG_KEY_PIPECONFLICTS As String = "PIPECONFLICTS"
    Public Const REG_KEY_ELEMENT_ROTATE As String = "ELEMENTROTATE"
    Public Const REG_KEY_ELEMENT_ALIGN As String = "ELEMENTALIGN"
    Public Const REG_KEY_ROLLING_OFFSET As String = "ROLLINGOFFSET"
    Public Const REG_KEY_NAPPE_TOOLS As String = "NAPPETOOLS"
    Public Const REG_KEY_EXPLORER_FAMILIES As String = "FAMILIES EXPLORER"
    Public Const REG_KEY_SYMBOL_MANAGER As String = "SYMBOLMANAGER"


    Public Const REG_SECTION_DOWNLOAD As String = "FTPDOWNLOAD"
    Public Const REG_SECTION_FTPGESTION As String = "FTPGESTION"

    Public Const REG_VALUE_TRUSTEDPATHS As String = "TRUSTEDPATHS"

#Region "Gestion de la cle principale de GRAVITY"

    ''' <summary>
    ''' Shows a failure in the error box. Kept in its own method so that a runtime without WPF
    ''' (Mono) needs WPF only when a box is really shown, not to run the registry methods.
    ''' </summary>
    Private Shared Sub ShowError(ByVal Message As String, ByVal Title As String)
        ' The box is modal, so the registry method that failed does not return its fallback value
        ' until the user closes it.
        MessageBox.Show(Message, Title, MessageBoxButton.OK, vbCritical)
    End Sub


    ''' <summary>
    ''' Returns Nothing when no failure has been stored since start-up or since
    ''' ClearLastRegistreError. The HKCR and HKCU date methods show their errors without storing
    ''' them here.
    ''' </summary>
    Public Shared Function GetLastRegistreError() As Exception
        Return m_LastError
    End Function

    ''' <summary>
    ''' Reset this before a call so that a non-Nothing result from GetLastRegistreError afterwards
    ''' belongs to that call.
    ''' </summary>
    Public Shared Sub ClearLastRegistreError()
        m_LastError = Nothing
    End Sub

    Public Shared Function RegKeyCombine(ByVal ParameterArray() As String) As String
        ' The array form joins any number of parts with backslashes, then trims outer whitespace
        ' and collapses doubled backslashes, e.g. {"A\", "B", "C"} gives "A\\B\C" and then
        ' "A\B\C".
        Dim sResult As String = String.Empty
        If (ParameterArray.Length > 1) Then
            For i As Integer = 0 To ParameterArray.Length - 1
                If (i = 0) Then
                    sResult = ParameterArray(0)
                Else
                    sResult = sResult & "\" & ParameterArray(i)
                End If
            Next
        Else
            ' A one-element array returns that element, trimmed and collapsed. An empty array
            ' throws here, because element 0 is read without a length check.
            sResult = ParameterArray(0)
        End If
        ' Replace makes a single left-to-right pass, so three backslashes in a row become two, not
        ' one. Trim removes whitespace only, never a leading or trailing backslash.
        Return sResult.Trim.Replace("\\", "\")
    End Function

    Public Shared Function RegKeyCombine(ByVal Key1 As String, ByVal Key2 As String) As String
        ' Two-part join with the same cleanup. An empty part leaves a separator at the edge: ("",
        ' "APPLICATION") gives "\APPLICATION" and ("A", "") gives "A\".
        Return (Key1 & "\" & Key2).Trim.Replace("\\", "\")
    End Function

    Public Shared Function RegKeyCombine(ByVal Key1 As String, ByVal Key2 As String, ByVal Key3 As String) As String
        ' Three-part join, same rules, e.g. (root, "ADMIN", "FTP") gives root\ADMIN\FTP.
        Return (Key1 & "\" & Key2 & "\" & Key3).Trim.Replace("\\", "\")
    End Function

    Public Shared Function RegKeyCombine(ByVal Key1 As String, ByVal Key2 As String, ByVal Key3 As String, ByVal Key4 As String) As String
        ' Four-part join. Only doubled separators are collapsed, so empty middle parts such as
        ' ("A", "", "", "B") leave "A\\B" after one pass over "A\\\B".
        Return (Key1 & "\" & Key2 & "\" & Key3 & "\" & Key4).Trim.Replace("\\", "\")
    End Function

    ''' <summary>
    ''' Cherche dans laquelle des 2 "racines" se trouve la partie
    ''' </summary>
    Public Shared Function GetRootKeyApplication(ByVal sAddinVersion As String, ByVal sValueName As String) As RegRootKey
        ' Only a value present under APPLICATION in the HKCU version root selects
        ' HKEY_CURRENT_USER. Any other outcome, including a failure, picks HKEY_LOCAL_MACHINE
        ' without checking that the value exists there. ExistValue goes through GetRegAppRacine,
        ' so this probe creates the HKCU version key when it is missing.
        If (ExistValue(RegRootKey.HKEY_CURRENT_USER, sAddinVersion, REG_SECTION_APPLICATION, sValueName, False)) Then
            Return RegRootKey.HKEY_CURRENT_USER
        Else
            Return RegRootKey.HKEY_LOCAL_MACHINE
        End If
    End Function

    ''' <summary>
    ''' Returns the version root as a path relative to the hive, for example
    ''' "SOFTWARE\SELRILIN\GRAVITY\22.11.00", not a handle. Under HKEY_CURRENT_USER a missing key is
    ''' created, so a path always comes back. Under HKEY_LOCAL_MACHINE a missing key gives
    ''' String.Empty, and so does any other RootKey value.
    ''' </summary>
    Public Shared Function GetRegAppRacine(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String) As String
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyRacine As String = String.Empty
        ' With a version such as "22.11.00", RegKeyCombine collapses the base key's trailing
        ' backslash into a single separator before the version.
        Dim sKeyName As String = RegKeyCombine(REG_KEY_GRAVITY_KEYNAME, sAddinVersion)
        ' A Nothing version also equals String.Empty in a VB string comparison. Both select the
        ' unversioned base key, which keeps its trailing backslash.
        If (sAddinVersion = String.Empty) Then sKeyName = REG_KEY_GRAVITY_KEYNAME
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, False)
                    ' The key is first opened read-only and created only when that open fails. The
                    ' creation happens even for callers that only read, so every HKCU helper built
                    ' on this root leaves at least an empty version key behind.
                    If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sKeyName, True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sKeyName, False)
            End Select
            ' Only the path proves success. The handle itself is closed in Finally and never
            ' leaves the method, so callers reopen the key with the rights they need.
            If (Not oRegKey Is Nothing) Then sKeyRacine = sKeyName
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegAppRacine")
            ' On failure the computed path is still returned, so callers go on and try to open it
            ' themselves instead of working from an empty root.
            sKeyRacine = sKeyName
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        Return sKeyRacine
    End Function

    Public Shared Function GetValueInRegApplication(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sValueName As String) As Object
        Dim oValueReturn As Object = Nothing
        Dim oRegKey As RegistryKey = Nothing
        ' For HKEY_LOCAL_MACHINE without a version key the root is String.Empty, and the combined
        ' path becomes "\APPLICATION".
        Dim sKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), REG_SECTION_APPLICATION)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sKeyName, False)
            End Select
            ' GetValue without a default gives Nothing for a missing value. Nothing therefore
            ' covers a missing key, a missing value and a failure alike.
            If Not oRegKey Is Nothing Then oValueReturn = oRegKey.GetValue(sValueName)
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetValueInRegApplication")
        Finally
            If Not oRegKey Is Nothing Then oRegKey.Close()
        End Try
        Return oValueReturn
    End Function

    Public Shared Function GetValueStrInRegApplication(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sValueName As String) As String
        Dim sValueReturn As String = String.Empty
        Dim oVal As Object = GetValueInRegApplication(RootKey, sAddinVersion, sValueName)
        ' ToString turns the stored value into text, e.g. a DWORD 5 into "5". A Nothing result
        ' stays String.Empty.
        If Not oVal Is Nothing Then sValueReturn = oVal.ToString
        Return sValueReturn
    End Function
#End Region

#Region "Gestion des cles de licence"

    ''' <summary>
    ''' Cherche à créer la cle principale de configuration au niveau HKEY_CURRENT_USER si elle n'existe pas
    ''' </summary>
    Public Shared Function CreateKeyLic() As Boolean
        Dim sKeyName As String = REG_FULLKEY_GRAVITY_LICENCE
        ' Returns True only when this call created the key. If the key already exists, or creation
        ' fails, execution reaches End Function and VB returns the default False.
        If Not ExistFullKey(RegRootKey.HKEY_CURRENT_USER, sKeyName) Then
            Dim oRegKey As RegistryKey = Nothing
            Try
                ' CreateSubKey creates any missing intermediate keys of the path in the same call.
                oRegKey = Registry.CurrentUser.CreateSubKey(REG_FULLKEY_GRAVITY_LICENCE)
                If (Not oRegKey Is Nothing) Then Return True
            Catch ex As Exception
                m_LastError = ex
                ShowError(ex.Message, "CreateKeyLic")
            Finally
                If (Not oRegKey Is Nothing) Then oRegKey.Close()
            End Try
        End If
    End Function

    ''' <summary>
    ''' Obtenir la racine de registre Licence\GRAVITY\[VERSION_NUMBER]
    ''' </summary>
    ''' <returns>Chaine de caractères de la clé de registre</returns>
    ''' <remarks>Exemple : "SOFTWARE\SELRILIN\Licence\GRAVITY\22.11.00"</remarks>
    Public Shared Function GetRegLicRacine(ByVal sAddinVersion As String) As String
        Dim sKeyRacine As String = String.Empty
        Dim oRegKey As RegistryKey = Nothing
        ' Unlike GetRegAppRacine this never creates the key. A missing version subkey gives
        ' String.Empty, while a failure still returns the computed path.
        Dim sKeyName As String = RegKeyCombine(REG_FULLKEY_GRAVITY_LICENCE, sAddinVersion)
        Try
            oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, False)
            If (Not oRegKey Is Nothing) Then sKeyRacine = sKeyName
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegLicRacine")
            sKeyRacine = sKeyName
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        Return sKeyRacine
    End Function

    Public Shared Function GetValueInRegLicence(ByVal sValueName As String, ByVal oDefaultValue As Object) As Object
        Dim oValueReturn As Object = Nothing
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_FULLKEY_GRAVITY_LICENCE
        Try
            oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, False)
            ' The caller's default applies only when the key exists and the value does not. A
            ' missing key or a failure returns Nothing regardless of oDefaultValue.
            If Not oRegKey Is Nothing Then oValueReturn = oRegKey.GetValue(sValueName, oDefaultValue)
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetValueInRegLicence")
        Finally
            If Not oRegKey Is Nothing Then oRegKey.Close()
        End Try
        Return oValueReturn
    End Function

    Public Shared Function GetValueStrInRegLicence(ByVal sValueName As String) As String
        Dim sValueReturn As String = String.Empty
        ' Passing Nothing as the default keeps a missing value as Nothing, which then maps to
        ' String.Empty.
        Dim oVal As Object = GetValueInRegLicence(sValueName, Nothing)
        If Not oVal Is Nothing Then sValueReturn = oVal.ToString
        Return sValueReturn
    End Function

    Public Shared Function GetValueStrInRegLicence(ByVal sValueName As String, ByVal sDefaultValue As String) As String
        Dim sValueReturn As String = sDefaultValue
        ' sDefaultValue is applied here rather than passed down, so it covers a missing key and a
        ' failure as well as a missing value.
        Dim oVal As Object = GetValueInRegLicence(sValueName, Nothing)
        If Not oVal Is Nothing Then sValueReturn = oVal.ToString
        Return sValueReturn
    End Function

    Public Shared Function SetValueInRegLicence(ByVal sValueName As String, ByVal oValue As Object, ByVal TypeValue As RegistryValueKind) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_FULLKEY_GRAVITY_LICENCE
        Try
            ' The key is opened for writing but never created. Call CreateKeyLic first; otherwise
            ' this falls through to VB's default False without writing anything.
            oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, True)
            If Not oRegKey Is Nothing Then
                ' TypeValue fixes the stored kind. SetValue throws when oValue does not fit that
                ' kind, and the Catch then reports the failure and the method returns False.
                oRegKey.SetValue(sValueName, oValue, TypeValue)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetValueInRegLicence")
        Finally
            If Not oRegKey Is Nothing Then oRegKey.Close()
        End Try
    End Function
#End Region

#Region "Fonctions génériques"
    ''' <summary>
    ''' sFullKeyName is taken relative to the hive root, with no version prefix. A RootKey other
    ''' than the two handled leaves the key Nothing and gives False.
    ''' </summary>
    Public Shared Function ExistFullKey(ByVal RootKey As RegRootKey, ByVal sFullKeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            ' A Return inside Try still runs the Finally block, so the handle is closed after the
            ' result has been computed.
            Return (Not oRegKey Is Nothing)
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "ExistFullKey")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function ExistKey(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        ' The test goes through GetRegAppRacine, so for HKEY_CURRENT_USER the version key is
        ' created as a side effect even though this only checks existence.
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            Return (Not oRegKey Is Nothing)
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "ExistKey")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function ExistValue(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        ' FullKey makes sKeyName a hive-relative path and ignores sAddinVersion. GetRegAppRacine
        ' has already run on the line above, so HKCU may still gain a version key.
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            ' A value holding an empty string still counts, since only Nothing means absent. Every
            ' path that misses this Return ends with VB's default False.
            If ((Not oRegKey Is Nothing) AndAlso (Not oRegKey.GetValue(sValueName) Is Nothing)) Then Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "ExistValue")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetRegSZ(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, Optional ByVal FullKey As Boolean = False) As String
        Dim sResult As String = String.Empty
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        ' FullKey replaces the version-based path with sKeyName taken from the hive root, exactly
        ' as in ExistValue.
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' CStr converts a non-string value, e.g. a DWORD 1 to "1". A multi-string array
                ' cannot be converted, so it throws and the Catch leaves String.Empty.
                sResult = CStr(oRegKey.GetValue(sValueName, String.Empty))
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegSZ")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        Return sResult
    End Function
    Public Shared Function GetRegSZ(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String,
                                    ByVal sDefautValue As String, Optional ByVal DefautValueIsEmpty As Boolean = False) As String
        Dim ValeurReturn As String = String.Empty
        Dim oRegKey As RegistryKey = Nothing
        ' This overload has no FullKey switch, so sKeyName is always resolved below the version
        ' root.
        Dim sKeyFullName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sKeyFullName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sKeyFullName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' The default covers a missing value here. The Else and Catch branches apply the
                ' same default to a missing key and to a failure.
                ValeurReturn = CStr(oRegKey.GetValue(sValueName, sDefautValue))
            Else
                ValeurReturn = sDefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegSZ")
            ValeurReturn = sDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        ' With DefautValueIsEmpty, a value that exists but is empty also yields the default: a
        ' stored "" with default "X" gives "X". Without the flag the stored empty string is
        ' returned.
        If DefautValueIsEmpty Then
            If ValeurReturn = String.Empty Then
                ValeurReturn = sDefautValue
            End If
        End If
        Return ValeurReturn
    End Function

    Public Shared Function SetRegSZ(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal sValue As String, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                    ' A missing section subkey, and any missing parents, is created here, so a
                    ' write does not fail just because the section has never been written before.
                    If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sFullKeyName)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
                    ' Creating or opening for write under HKEY_LOCAL_MACHINE can be refused when
                    ' access is denied. The exception is shown, stored, and the method returns
                    ' VB's default False.
                    If (oRegKey Is Nothing) Then oRegKey = Registry.LocalMachine.CreateSubKey(sFullKeyName)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' A String argument is stored as REG_SZ by SetValue.
                oRegKey.SetValue(sValueName, sValue)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetRegSZ")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetRegDword(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal IntDefautValue As Integer, Optional ByVal FullKey As Boolean = False) As Integer
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        ' FullKey turns sKeyName into a hive-relative path, as in the other readers with that
        ' switch.
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' CInt converts a DWORD directly and also numeric text, e.g. "12" gives 12. A
                ' QWORD beyond the Integer range overflows, and the Catch returns IntDefautValue.
                Return CInt(oRegKey.GetValue(sValueName, IntDefautValue))
            Else
                Return IntDefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegDWORD")
            Return IntDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetRegDword(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal IntValue As Integer, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sFullKeyName)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.LocalMachine.CreateSubKey(sFullKeyName)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' An Integer argument is stored as REG_DWORD by SetValue.
                oRegKey.SetValue(sValueName, IntValue)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetRegDWORD")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetRegQWORD(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefautValue As Long) As Long
        Dim oRegKey As RegistryKey = Nothing
        ' No FullKey switch exists here, so the path is always below the version root.
        Dim sKeyFullName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sKeyFullName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sKeyFullName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' CLng accepts DWORD and QWORD values as well as numeric text. The default is used
                ' only for a missing value, a missing key or a failure.
                Return CLng(oRegKey.GetValue(sValueName, DefautValue))
            Else
                Return DefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegDWORD")
            Return DefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetRegBool(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefautValue As Boolean) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyFullName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sKeyFullName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sKeyFullName, False)
            End Select
            If Not oRegKey Is Nothing Then
                Dim oVal As Object = oRegKey.GetValue(sValueName)
                If Not oVal Is Nothing Then
                    ' Only a stored 1 reads as True; 0, 2 or -1 all give False. The text "1" also
                    ' converts to True, while non-numeric text throws and the Catch returns
                    ' DefautValue.
                    Return (CInt(oVal) = 1)
                Else
                    Return DefautValue
                End If
            Else
                Return DefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegDWORD")
            Return DefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function
    Public Shared Function GetRegBool(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefautValue As Boolean, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        ' This overload differs from the one above only by the optional FullKey, which lets the
        ' path bypass the version root.
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If Not oRegKey Is Nothing Then
                Dim oVal As Object = oRegKey.GetValue(sValueName)
                If Not oVal Is Nothing Then
                    ' The value maps to True or False by the same rule as the overload above: only
                    ' 1 is True.
                    Return (CInt(oVal) = 1)
                Else
                    Return DefautValue
                End If
            Else
                Return DefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegDWORD")
            Return DefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetRegBool(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal BoolValue As Boolean, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim bValRes As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim iBoolValue As Integer
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        ' With FullKey the value is written at a hive-relative path rather than below the version
        ' root.
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sFullKeyName)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.LocalMachine.CreateSubKey(sFullKeyName)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' Booleans are written as DWORD 1 or 0, the only forms that GetRegBool and
                ' GetXRegBOOL read back faithfully.
                If BoolValue Then
                    iBoolValue = 1
                Else
                    iBoolValue = 0
                End If
                oRegKey.SetValue(sValueName, iBoolValue)
                bValRes = True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetRegDWORD")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        ' bValRes stays False unless SetValue completed, so an unopenable key and a failure both
        ' give False.
        Return bValRes
    End Function

    Public Shared Function GetRegDouble(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DblDefautValue As Double, Optional ByVal FullKey As Boolean = False) As Double
        Dim oRegKey As RegistryKey = Nothing
        ' The default is turned into a string so that a missing value and a stored string go
        ' through the same CDbl parse.
        Dim strDefaultValue As String = DblDefautValue.ToString
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' CDbl parses text with the current culture, matching the ToString used by
                ' SetRegDouble. A value written under one decimal separator and read under another
                ' may parse to a different number or throw, which falls back to DblDefautValue.
                Return CDbl(oRegKey.GetValue(sValueName, strDefaultValue))
            Else
                Return DblDefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegDouble")
            Return DblDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetRegDouble(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String, ByVal DblValue As Double, Optional ByVal FullKey As Boolean = False) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        If FullKey Then sFullKeyName = sKeyName
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sFullKeyName)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
                    If (oRegKey Is Nothing) Then oRegKey = Registry.LocalMachine.CreateSubKey(sFullKeyName)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' Stored as REG_SZ text in the current culture, e.g. 1.5 as "1.5" or "1,5"
                ' depending on the decimal separator in effect.
                oRegKey.SetValue(sValueName, DblValue.ToString)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetRegDouble")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetRegRecent(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String) As ArrayList
        Dim oRegKey As RegistryKey = Nothing
        Dim RetArray As New ArrayList
        ' For HKEY_CURRENT_USER this path resolution creates the version key if needed, but not
        ' the list subkey itself.
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                Dim ValueNames As String() = oRegKey.GetValueNames
                If (ValueNames.Length > 0) Then
                    For j As Integer = 0 To ValueNames.Length - 1
                        ' Each value is reread through GetRegSZ, which reopens the same key for
                        ' every name. Entries appear in the order GetValueNames returns them, and
                        ' an unreadable one contributes an empty string.
                        RetArray.Add(GetRegSZ(RootKey, sAddinVersion, sKeyName, ValueNames(j), "", False))
                    Next
                End If
                Return RetArray
            Else
                Return RetArray
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegRecent")
            Return RetArray
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetRegRecent(ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValue As String, ByVal MaxRecent As Integer) As Boolean
        ' Blank or whitespace-only entries are skipped and reported as success. A Nothing sValue
        ' throws here, before any Try block.
        If sValue.Trim = "" Then Return True
        Dim oRegKey As RegistryKey = Nothing
        Dim ValueNames() As String
        Dim RecentValues As New ArrayList
        ' The list always lives in HKEY_CURRENT_USER, whatever hive the reader is later asked to
        ' use.
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RegRootKey.HKEY_CURRENT_USER, sAddinVersion), sKeyName)
        ' A MaxRecent below 1 is raised to 1, so the new entry is always kept.
        If MaxRecent < 1 Then MaxRecent = 1
        Try
            oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
            If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(sFullKeyName)
            If (Not oRegKey Is Nothing) Then
                ValueNames = oRegKey.GetValueNames
                If (ValueNames.Length > 0) Then
                    For j As Integer = 0 To ValueNames.Length - 1
                        RecentValues.Add(GetRegSZ(RegRootKey.HKEY_CURRENT_USER, sAddinVersion, sKeyName, ValueNames(j), "", False))
                    Next
                    ' Contains uses String.Equals, so this check is case-sensitive despite Option
                    ' Compare Text. An entry already present leaves the list untouched; it is not
                    ' moved to the front.
                    If Not RecentValues.Contains(sValue) Then
                        ' The list is rebuilt with the new entry first, followed by the old
                        ' entries read again in GetValueNames order.
                        RecentValues.Clear()
                        RecentValues.Add(sValue)
                        For j As Integer = 0 To ValueNames.Length - 1
                            RecentValues.Add(GetRegSZ(RegRootKey.HKEY_CURRENT_USER, sAddinVersion, sKeyName, ValueNames(j), "", False))
                        Next
                        ' Every value is deleted before rewriting, so old Recent names beyond the
                        ' new count do not survive. oRegKey stays open and writable across this
                        ' separate call.
                        DeleteRegValues(RegRootKey.HKEY_CURRENT_USER, sAddinVersion, sKeyName)
                        ' Example with MaxRecent 3 and stored A, B, C: adding D builds D, A, B, C.
                        ' Only Recent0=D, Recent1=A and Recent2=B are written, so C is dropped.
                        If RecentValues.Count >= MaxRecent Then
                            For j As Integer = 0 To MaxRecent - 1
                                oRegKey.SetValue("Recent" & j.ToString, RecentValues(j))
                            Next
                        Else
                            ' With fewer entries than MaxRecent every entry is written, e.g. A
                            ' plus new D gives Recent0=D and Recent1=A.
                            For j As Integer = 0 To RecentValues.Count - 1
                                oRegKey.SetValue("Recent" & j.ToString, RecentValues(j))
                            Next
                        End If
                    End If
                Else
                    ' An empty list key simply receives Recent0.
                    oRegKey.SetValue("Recent0", sValue)
                End If
                ' Reached both when something was written and when the entry was already present,
                ' so True does not mean the list changed.
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetRegRecent")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function DeleteRegValue(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sValueName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    ' Path.Combine rather than RegKeyCombine: when the HKLM root is String.Empty
                    ' the result is just sKeyName, which is then opened from the hive root.
                    oRegKey = Registry.CurrentUser.OpenSubKey(Path.Combine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName), True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(Path.Combine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName), True)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' With throwOnMissingValue set to False a missing value is not an error. True
                ' means the key opened, not that a value was removed.
                oRegKey.DeleteValue(sValueName, False)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "DeleteRegValue")
        Finally
            oRegKey?.Close()
        End Try
    End Function

    Public Shared Function DeleteFullRegValue(ByVal RootKey As RegRootKey, ByVal sFullKeyName As String, ByVal sValueName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    ' Same flow as DeleteRegValue, but the caller supplies the full hive-relative
                    ' path and no version root is involved.
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
            End Select
            If (Not oRegKey Is Nothing) Then
                oRegKey.DeleteValue(sValueName, False)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "DeleteFullRegValue")
        Finally
            oRegKey?.Close()
        End Try
    End Function

    Public Shared Function DeleteFullKeyTree(ByVal RootKey As RegRootKey, ByVal sFullKeyName As String, ByVal KeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' Removes the subkey KeyName and everything below it. With throwOnMissingSubKey
                ' set to False, a missing subkey still leads to True.
                oRegKey.DeleteSubKeyTree(KeyName, False)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "DeleteFullKeyTree")
        Finally
            oRegKey?.Close()
        End Try
    End Function

    Public Shared Function DeleteRegValues(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    ' Only an existing key is cleared. Nothing is created, and a missing key gives
                    ' VB's default False.
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, True)
            End Select
            If (Not oRegKey Is Nothing) Then
                Dim ValueNames As String() = oRegKey.GetValueNames
                Dim ValueName As String
                If (ValueNames.Length > 0) Then
                    For Each ValueName In ValueNames
                        ' Only values are removed; subkeys stay. True means the key existed, even
                        ' when it held no values.
                        oRegKey.DeleteValue(ValueName)
                    Next
                End If
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "DeleteRegValues")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetValueNames(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String) As List(Of String)
        Dim oRegKey As RegistryKey = Nothing
        Dim ResultList As New List(Of String)
        Dim sFullKeyName As String = RegKeyCombine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName)
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(sFullKeyName, False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(sFullKeyName, False)
            End Select
            If (Not oRegKey Is Nothing) Then
                Dim ValueNames As String() = oRegKey.GetValueNames
                If (ValueNames.Length > 0) Then
                    For j As Integer = 0 To ValueNames.Length - 1
                        ' Only names are returned, not data. A missing key or a failure gives an
                        ' empty list, never Nothing.
                        ResultList.Add(ValueNames(j))
                    Next
                End If
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetValueNames")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        Return ResultList
    End Function

    Public Shared Function CreateKey(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String, ByVal sSubKeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim oSubKey As RegistryKey = Nothing
        ' ExistKey resolves sKeyName\sSubKeyName below the version root. When that test finds the
        ' subkey the method skips everything and returns VB's default False.
        If (Not ExistKey(RootKey, sAddinVersion, Path.Combine(sKeyName, sSubKeyName))) Then
            Try
                Select Case RootKey
                    Case RegRootKey.HKEY_CURRENT_USER
                        oRegKey = Registry.CurrentUser.OpenSubKey(sKeyName, True)
                    Case RegRootKey.HKEY_LOCAL_MACHINE
                        oRegKey = Registry.LocalMachine.OpenSubKey(sKeyName, True)
                End Select
                If (Not oRegKey Is Nothing) Then
                    ' CreateSubKey also opens a subkey that already exists, so True means the
                    ' subkey is present afterwards. Both handles are closed in Finally.
                    oSubKey = oRegKey?.CreateSubKey(sSubKeyName)
                    Return True
                End If
            Catch ex As Exception
                m_LastError = ex
                ShowError(ex.Message, "CreateRegKey")
            Finally
                If (Not oRegKey Is Nothing) Then oRegKey.Close()
                If (Not oSubKey Is Nothing) Then oSubKey.Close()
            End Try
        End If
    End Function

    Public Shared Function CountRegValues(ByVal RootKey As RegRootKey, ByVal sAddinVersion As String, ByVal sKeyName As String) As Integer
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    ' OpenSubKey without a writable flag opens read-only. A missing key or a
                    ' failure returns VB's default 0.
                    oRegKey = Registry.CurrentUser.OpenSubKey(Path.Combine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName))
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(Path.Combine(GetRegAppRacine(RootKey, sAddinVersion), sKeyName))
            End Select
            If (Not oRegKey Is Nothing) Then
                Dim ValueNames As String() = oRegKey.GetValueNames
                Return ValueNames.Length
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "CountRegValues")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

#End Region

#Region "Fonctions génériques avec clé de base X"

    ''' <summary>
    ''' Paths in this region are relative to REG_KEY_SELRILIN_KEYNAME and never go through
    ''' GetRegAppRacine, so reads create nothing.
    ''' </summary>
    Public Shared Function ExistXKey(ByVal RootKey As RegRootKey, ByVal sKeyName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
            End Select
            ' Only an opened key returns True. A missing key or a failure falls through to VB's
            ' default False.
            If (Not oRegKey Is Nothing) Then Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "ExistKey")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function ExistXValue(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
            End Select
            ' As in ExistValue, a value holding an empty string counts as present; only Nothing
            ' means absent.
            If ((Not oRegKey Is Nothing) AndAlso (Not oRegKey.GetValue(sValueName) Is Nothing)) Then Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "ExistXValue")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function DeleteXRegValue(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' A missing value is not an error here either. True means only that the key opened
                ' for writing.
                oRegKey.DeleteValue(sValueName, False)
                Return True
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "DeleteXValue")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetXRegSZ(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal sDefautValue As String) As String
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' CStr turns non-string kinds such as a DWORD into text. sDefautValue covers a
                ' missing value, a missing key and a failure alike.
                Return CStr(oRegKey.GetValue(sValueName, sDefautValue))
            Else
                Return sDefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetXRegSZ")
            Return sDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function RenameXRegSZ(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sHoldValueName As String, ByVal sNewValueName As String) As Boolean
        Dim sBufValue As String = String.Empty
        ' The rename is a copy followed by a delete. It returns True only when the old value
        ' exists, the new name is free, the copy is written and the old value is deleted.
        If ExistXValue(RootKey, sKeyName, sHoldValueName) Then
            sBufValue = GetXRegSZ(RootKey, sKeyName, sHoldValueName, String.Empty)
            ' The value travels as a string, so a DWORD under the old name ends up as REG_SZ under
            ' the new name. If the new name already exists nothing changes and the result is
            ' False.
            If Not ExistXValue(RootKey, sKeyName, sNewValueName) AndAlso SetXRegSZ(RootKey, sKeyName, sNewValueName, sBufValue) Then
                ' If this delete fails after the copy succeeded, both names remain and False is
                ' returned.
                Return DeleteXRegValue(RootKey, sKeyName, sHoldValueName)
            End If
        End If
    End Function

    Public Shared Function GetXRegDWORD(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal IntDefautValue As Integer) As Integer
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' Same conversion as GetRegDword: numeric text converts, and out-of-range values
                ' fall to IntDefautValue through the Catch.
                Return CInt(oRegKey.GetValue(sValueName, IntDefautValue))
            Else
                Return IntDefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetXRegDWORD")
            Return IntDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function GetXRegBOOL(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal DefautValue As Boolean) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim iDefaultValue As Integer
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), False)
            End Select
            If (Not oRegKey Is Nothing) Then
                ' The default is mapped to 1 or 0 before GetValue so that a missing value comes
                ' back as the default. Any stored value other than 1 reads as False.
                If DefautValue Then iDefaultValue = 1 Else iDefaultValue = 0
                Dim iRetVal As Integer = CInt(oRegKey.GetValue(sValueName, iDefaultValue))
                If iRetVal = 1 Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return DefautValue
            End If
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "GetXRegDWORD")
            Return DefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetXRegSZ(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal StrValue As String) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
            End Select
            If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName))
            ' SetValue stores the string as REG_SZ. A failure, including one raised while creating
            ' the key, returns False through the Catch.
            oRegKey.SetValue(sValueName, StrValue)
            Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetXRegSZ")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetXRegDWORD(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal IntValue As Integer) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
            End Select
            If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName))
            ' SetValue stores the Integer as REG_DWORD; this is the form GetXRegDWORD reads back.
            oRegKey.SetValue(sValueName, IntValue)
            Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetXRegDWORD")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetXRegBOOL(ByVal RootKey As RegRootKey, ByVal sKeyName As String, ByVal sValueName As String, ByVal Value As Boolean) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Try
            Select Case RootKey
                Case RegRootKey.HKEY_CURRENT_USER
                    oRegKey = Registry.CurrentUser.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
                Case RegRootKey.HKEY_LOCAL_MACHINE
                    oRegKey = Registry.LocalMachine.OpenSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName), True)
            End Select
            If (oRegKey Is Nothing) Then oRegKey = Registry.CurrentUser.CreateSubKey(RegKeyCombine(REG_KEY_SELRILIN_KEYNAME, sKeyName))
            Dim iValue As Integer
            ' Written as DWORD 1 or 0, the only values GetXRegBOOL maps back exactly.
            If Value Then iValue = 1 Else iValue = 0
            oRegKey.SetValue(sValueName, iValue)
            Return True
        Catch ex As Exception
            m_LastError = ex
            ShowError(ex.Message, "SetXRegDWORD")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function
#End Region

#Region "Fonctions spécifiques à la clé HKCRH"

    Public Shared Function GetHKCRRegGuid(ByVal sValueName As String) As String
        Dim sValueReturn As String = String.Empty
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_KEY_LIC
        ' Concatenation gives CLSID\ followed by REG_KEY_LIC, relative to HKEY_CLASSES_ROOT.
        Dim sFullKeyName As String = REG_KEY_PATH & sKeyName
        Try
            oRegKey = Registry.ClassesRoot.OpenSubKey(sFullKeyName, False)
            If (Not oRegKey Is Nothing) Then
                ' A key with no values returns String.Empty without looking up sValueName. A
                ' missing value also gives String.Empty through the GetValue default, and a DWORD
                ' becomes its digits via ToString.
                If oRegKey.ValueCount > 0 Then sValueReturn = oRegKey.GetValue(sValueName, String.Empty).ToString
            End If
        Catch ex As Exception
            ' The methods in the two date regions and this one show a failure without storing it
            ' in m_LastError, so GetLastRegistreError does not see these failures.
            ShowError(ex.Message, "GetHKCRRegGuid")
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
        Return sValueReturn
    End Function

    Public Shared Function GetHKCRRegDate(ByVal sValueName As String, ByVal LngDefautValue As Long) As Long
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_KEY_LIC
        Dim sFullKeyName As String = REG_KEY_PATH & sKeyName
        Try
            oRegKey = Registry.ClassesRoot.OpenSubKey(sFullKeyName, False)
            If (Not oRegKey Is Nothing) Then
                If oRegKey.ValueCount > 0 Then
                    ' CLng converts the stored value back to Long. Non-numeric text throws, and
                    ' the Catch returns LngDefautValue.
                    Return CLng(oRegKey.GetValue(sValueName, LngDefautValue))
                Else
                    Return LngDefautValue
                End If
            Else
                Return LngDefautValue
            End If
        Catch ex As Exception
            ShowError(ex.Message, "GetHKCRRegDate")
            Return LngDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    Public Shared Function SetHKCRRegDate(ByVal sValueName As String, ByVal LngValue As Long) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_KEY_LIC
        ' Path.Combine yields the same key as the concatenation used by the readers, because
        ' REG_KEY_PATH already ends with a separator.
        Dim sFullKeyName As String = Path.Combine(REG_KEY_PATH, sKeyName)
        Try
            oRegKey = Registry.ClassesRoot.OpenSubKey(sFullKeyName, True)
            ' Opening or creating for write under HKEY_CLASSES_ROOT can be refused for lack of
            ' rights. The Catch then shows the message and returns False.
            If (oRegKey Is Nothing) Then oRegKey = Registry.ClassesRoot.CreateSubKey(sFullKeyName)
            ' The Long written here is what GetHKCRRegDate and GetHKCURegDate convert back with
            ' CLng.
            oRegKey.SetValue(sValueName, LngValue)
            Return True
        Catch ex As Exception
            ShowError(ex.Message, "GetHKCRRegDate")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function
#End Region

#Region "Fonctions spécifiques à la clé HKCUR"

    ''' <summary>
    ''' GetHKCURegDate
    ''' </summary>
    Public Shared Function GetHKCURegDate(ByVal sValueName As String, ByVal LngDefautValue As Long) As Long
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_KEY_LIC
        Dim sFullKeyName As String = Path.Combine(REG_KEY_PATH, sKeyName)
        Try
            oRegKey = Registry.ClassesRoot.OpenSubKey(sFullKeyName, False)
            If (Not oRegKey Is Nothing) Then
                ' Unlike GetHKCRRegDate there is no ValueCount check. A key with no values still
                ' yields LngDefautValue, through the GetValue default.
                Return CLng(oRegKey.GetValue(sValueName, LngDefautValue))
            Else
                Return LngDefautValue
            End If
        Catch ex As Exception
            ' The failure is shown only; m_LastError is left as it was.
            ShowError(ex.Message, "GetHKCURegDate")
            Return LngDefautValue
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

    ''' <summary>
    ''' SetHKCURegDate
    ''' </summary>
    Public Shared Function SetHKCURegDate(ByVal sValueName As String, ByVal LngValue As Long) As Boolean
        Dim oRegKey As RegistryKey = Nothing
        Dim sKeyName As String = REG_KEY_LIC
        Dim sFullKeyName As String = Path.Combine(REG_KEY_PATH, sKeyName)
        Try
            oRegKey = Registry.ClassesRoot.OpenSubKey(sFullKeyName, True)
            If (oRegKey Is Nothing) Then oRegKey = Registry.ClassesRoot.CreateSubKey(sFullKeyName)
            ' Same key and value handling as SetHKCRRegDate. A failure returns False and is not
            ' stored in m_LastError.
            oRegKey.SetValue(sValueName, LngValue)
            Return True
        Catch ex As Exception
            ShowError(ex.Message, "SetHKCURegDate")
            Return False
        Finally
            If (Not oRegKey Is Nothing) Then oRegKey.Close()
        End Try
    End Function

#End Region

End Class
End Namespace
