Imports Microsoft.Win32

Namespace RegistreUtils
    ''' <summary>
    ''' Programs installed on the machine, as the uninstall entries of HKLM (64-bit view) list
    ''' them: DisplayName and InstallLocation.
    ''' </summary>
    Public Class CsRegistreAppInstalled

        Public Const REG_KEY_UNINSTALL As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall"

        ''' <summary>
        ''' The install folder of each entry whose DisplayName is ProgramName, ignoring case; an
        ''' empty list when none is. ShowMessageBox shows what was found.
        ''' </summary>
        Public Shared Function GetProgramInstalled(ByVal ProgramName As String, ByVal ShowMessageBox As Boolean) As List(Of String)
            Dim Result As List(Of String) = GetUninstallEntries().Where(Function(Entry) String.Equals(Entry.Key, ProgramName, StringComparison.OrdinalIgnoreCase)).Select(Function(Entry) Entry.Value).ToList()
            If ShowMessageBox Then System.Windows.Forms.MessageBox.Show(String.Format("{0} : {1}", ProgramName, String.Join(", ", Result)), "Info")
            Return Result
        End Function

        ''' <summary>
        ''' The install folder of the last (newest) entry whose DisplayName starts with "GRAVITY ",
        ''' ignoring case; String.Empty when Gravity is not installed.
        ''' </summary>
        Public Shared Function GetInstalledGravity() As String
            Dim Found As KeyValuePair(Of String, String) = GetUninstallEntries().Where(Function(Entry) Entry.Key.StartsWith(CsRegistre.REG_APPNAME & " ", StringComparison.OrdinalIgnoreCase)).OrderBy(Function(Entry) Entry.Key, StringComparer.OrdinalIgnoreCase).LastOrDefault()
            Return If(Found.Value, String.Empty)
        End Function

        ''' <summary>DisplayName and InstallLocation of each entry that has a DisplayName.</summary>
        Private Shared Function GetUninstallEntries() As List(Of KeyValuePair(Of String, String))
            Dim Entries As New List(Of KeyValuePair(Of String, String))
            Using BaseKey As RegistryKey = RegistryKey.OpenBaseKey(RegistryHive.LocalMachine, RegistryView.Registry64),
                  UninstallKey As RegistryKey = BaseKey.OpenSubKey(REG_KEY_UNINSTALL, False)
                If UninstallKey Is Nothing Then Return Entries
                For Each SubKeyName As String In UninstallKey.GetSubKeyNames()
                    Using SubKey As RegistryKey = UninstallKey.OpenSubKey(SubKeyName, False)
                        Dim DisplayName As Object = SubKey?.GetValue("DisplayName")
                        If DisplayName IsNot Nothing Then Entries.Add(New KeyValuePair(Of String, String)(DisplayName.ToString(), CStr(SubKey.GetValue("InstallLocation", String.Empty))))
                    End Using
                Next
            End Using
            Return Entries
        End Function

    End Class
End Namespace
