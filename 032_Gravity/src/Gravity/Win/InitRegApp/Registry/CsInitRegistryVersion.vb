Imports System.IO
Imports System.Text
Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils

Namespace Gravity.Win.InitRegApp.Registry

    ''' <summary>
    ''' Initialises the current user's settings of an add-in version from the machine's, which the
    ''' setup writes under HKLM SOFTWARE\SELRILIN\GRAVITY\&lt;version&gt;.
    ''' </summary>
    Public Class CsInitRegistryVersion

        Private Shared ReadOnly AppValueNames As String() = {"AppName", "AppVerName", "AppVersion"}
        ''' <summary>Key and value of each folder the user's settings keep.</summary>
        Private Shared ReadOnly PathValues As String()() = {
            New String() {"APPLICATION", "CustomDataPath"},
            New String() {"APPLICATION", "GravityTemplateBasePath"},
            New String() {"ROUTINGPREFERENCE", "RevitFamilyBasePath"},
            New String() {"ROUTINGPREFERENCE", "GravityTemplateBasePath"}}

        Private ReadOnly m_InitOptions As InitOptions

        Public Sub New(ByVal Options As InitOptions)
            m_InitOptions = Options
        End Sub

        ''' <summary>
        ''' The versions installed on the machine: the subkeys of HKLM SOFTWARE\SELRILIN\GRAVITY
        ''' whose name starts with a digit, in order; with InitOptions.Unique only the last one.
        ''' </summary>
        Public Function EnumVersions() As IEnumerable(Of String)
            Dim Versions As New List(Of String)
            Using Key As RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(CsRegistre.REG_KEY_GRAVITY_KEYNAME, False)
                If Key IsNot Nothing Then Versions.AddRange(Key.GetSubKeyNames().Where(Function(Name) Char.IsDigit(Name(0))).OrderBy(Function(Name) Name))
            End Using
            If m_InitOptions = InitOptions.Unique AndAlso Versions.Count > 1 Then Versions.RemoveRange(0, Versions.Count - 1)
            Return Versions
        End Function

        ''' <summary>
        ''' Copies the machine's APPLICATION names (AppName, AppVerName, AppVersion) to the user's
        ''' key when one is missing, then each folder value the machine holds, where the user's is
        ''' missing or names a folder that is gone. Overwrite copies them all anyway.
        ''' </summary>
        Public Function InitParameters(ByVal AddinVersion As String, ByVal Overwrite As Boolean) As InitUserResult
            CsRegistreApp.CreateRegUserApplication(AddinVersion)
            If Overwrite OrElse Not CsRegistreApp.ExistRegUserApplication_AppKeys(AddinVersion) Then
                For Each ValueName As String In AppValueNames
                    Dim Value As String = CsRegistre.GetValueStrInRegApplication(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, ValueName)
                    If Not CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, CsRegistre.REG_SECTION_APPLICATION, ValueName, Value) Then Return InitUserResult.RegAppError
                Next
            End If
            For Each Item As String() In PathValues
                Dim DefaultPath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, Item(0), Item(1))
                If DefaultPath = String.Empty Then Continue For
                Dim Status As RegistryPathsStatus
                If Overwrite Then
                    Status = If(CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, Item(0), Item(1), DefaultPath), RegistryPathsStatus.Writed, RegistryPathsStatus.AsError)
                Else
                    Status = CsRegistreApp.SetRegUser_PathsKey(AddinVersion, Item(0), Item(1), DefaultPath)
                End If
                If Status = RegistryPathsStatus.AsError Then Return InitUserResult.RegPathsrror
            Next
            Return InitUserResult.RegPathsSuccess
        End Function

        ''' <summary>
        ''' Adds each template (*.rte) of the user's Gravity template folder to the template list
        ''' (DefaultTemplate, "name=path" entries) of each Directories section of the version's
        ''' Revit.ini. Nothing is done when the folder or Revit.ini is missing, and a template
        ''' already listed is not added again.
        ''' </summary>
        Public Sub WriteGabarits(ByVal AddinVersion As String)
            Dim TemplatePath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, AddinVersion, CsRegistre.REG_SECTION_APPLICATION, "GravityTemplateBasePath")
            Dim IniFile As String = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Autodesk", "Revit", "Autodesk Revit " & AddinVersion, "Revit.ini")
            If TemplatePath = String.Empty OrElse Not Directory.Exists(TemplatePath) OrElse Not File.Exists(IniFile) Then Return

            Dim Text As String
            Dim IniEncoding As Encoding
            ' Revit writes its ini in UTF-16; the encoding read is kept.
            Using Reader As New StreamReader(IniFile, Encoding.Unicode, True)
                Text = Reader.ReadToEnd()
                IniEncoding = Reader.CurrentEncoding
            End Using
            Dim Lines As String() = Text.Split(New String() {vbCrLf, vbLf}, StringSplitOptions.None)
            Dim InDirectories As Boolean
            For Index As Integer = 0 To Lines.Length - 1
                Dim Line As String = Lines(Index).Trim()
                If Line.StartsWith("[") Then
                    InDirectories = Line.StartsWith("[Directories", StringComparison.OrdinalIgnoreCase)
                ElseIf InDirectories AndAlso Line.StartsWith("DefaultTemplate=", StringComparison.OrdinalIgnoreCase) Then
                    For Each Template As String In Directory.GetFiles(TemplatePath, "*.rte")
                        If Lines(Index).IndexOf(Template, StringComparison.OrdinalIgnoreCase) >= 0 Then Continue For
                        If Not Lines(Index).TrimEnd().EndsWith("=") Then Lines(Index) &= ", "
                        Lines(Index) &= Path.GetFileNameWithoutExtension(Template) & "=" & Template
                    Next
                End If
            Next
            File.WriteAllText(IniFile, String.Join(vbCrLf, Lines), IniEncoding)
        End Sub

    End Class
End Namespace
