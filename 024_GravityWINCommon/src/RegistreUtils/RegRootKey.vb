Namespace RegistreUtils
    ''' <summary>
    ''' The registry hive a CsRegistre call works in. The callers spell each hive several ways;
    ''' every spelling of one hive has that hive's value.
    ''' </summary>
    Public Enum RegRootKey
        HKEY_CLASSES_ROOT = 0
        HKEY_CURRENT_USER = 1
        HKEY_LOCAL_MACHINE = 2

        HKCU = HKEY_CURRENT_USER
        CurrentUser = HKEY_CURRENT_USER
        CURRENT_USER = HKEY_CURRENT_USER
        USER = HKEY_CURRENT_USER
        CurrentUserKey = HKEY_CURRENT_USER
        HKeyCurrentUser = HKEY_CURRENT_USER
        ApplicationRootKey = HKEY_CURRENT_USER

        HKLM = HKEY_LOCAL_MACHINE
        LocalMachine = HKEY_LOCAL_MACHINE
    End Enum
End Namespace
