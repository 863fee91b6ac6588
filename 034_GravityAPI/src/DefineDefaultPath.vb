' Five Revit commands, each opening Windows Explorer on one folder: the Gravity family library,
' the Revit family library, the Gravity template folder, a Samples folder, or the active
' document's folder. Each command reads the Revit version from the shared
' GravityApplication.m_UicApp, so that field must be set before any command runs. Most paths come
' from a CsRegistre lookup that is given a default. A Directory.Exists check then falls back to
' that default. Any exception from starting Explorer becomes Result.Failed with no message. Option
' Compare Text makes string comparisons in this file case-insensitive.
Option Compare Text

Imports System.IO
Imports Autodesk.Revit.UI
Imports Autodesk.Revit.Attributes
Imports Autodesk.Revit.DB
Imports Autodesk.Revit.UI.Selection
Imports System.Reflection
Imports Gravity.WIN.Common
Imports Gravity.WIN.Common.RegistreUtils
Imports System.Runtime.InteropServices
Imports System.Windows

''' <summary>
''' Try to find the Gravity Family path
''' </summary>
<Transaction(TransactionMode.Manual)> _
Public Class CmdExploreGravityFamilyBasePath : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

        ' The version string is passed to the registry lookup, so each Revit release reads its own
        ' settings.
        Dim revitVersionNumber As String = GravityApplication.m_UicApp.ControlledApplication.VersionNumber

        ' The folder holding the add-in assembly serves both as the lookup default and as the
        ' final fallback.
        Dim ExternalAppPath As String = Directory.GetParent(Assembly.GetExecutingAssembly.Location).FullName
        Dim GravityFamilyBasePath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                  revitVersionNumber,
                                                                  "FAMILIES", "GravityFamilyBasePath", ExternalAppPath, False)
        ' Directory.Exists is also false for an empty string, so a blank or stale registry value
        ' falls back to the add-in folder.
        If Not (Directory.Exists(GravityFamilyBasePath)) Then
            GravityFamilyBasePath = ExternalAppPath
        End If

        Try
            System.Diagnostics.Process.Start("explorer.exe", GravityFamilyBasePath)
        Catch ex As Exception
            Return Result.Failed
        End Try
        Return Result.Succeeded

    End Function
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Always available, because the command reads no document.
        Return True
    End Function
End Class

''' <summary>
''' Find the Revit Family Base Path
''' </summary>
<Transaction(TransactionMode.Manual)> _
Public Class CmdExploreRevitFamilyBasePath : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim revitVersionNumber As String = GravityApplication.m_UicApp.ControlledApplication.VersionNumber

        ' For version "2020" with CommonApplicationData at C:\ProgramData, this gives
        ' C:\ProgramData\Autodesk\RVT 2020\Libraries.
        Dim DefaultFamilyBasePath As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData),
                                                                                             "Autodesk\RVT " + revitVersionNumber + "\Libraries")

        Dim RevitFamilyBasePath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                  revitVersionNumber,
                                                                  "FAMILIES",
                                                                  "RevitFamilyBasePath",
                                                                  DefaultFamilyBasePath, False)

        ' A registry value naming a folder that no longer exists falls back to the computed
        ' library path.
        If Not (Directory.Exists(RevitFamilyBasePath)) Then RevitFamilyBasePath = DefaultFamilyBasePath
        Try
            System.Diagnostics.Process.Start("explorer.exe", RevitFamilyBasePath)
        Catch ex As Exception
            Return Result.Failed
        End Try
        Return Result.Succeeded

    End Function
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return True
    End Function
End Class

''' <summary>
''' Find the Gravity template base Path folder
''' </summary>
<Transaction(TransactionMode.Manual)> _
Public Class CmdExploreGravityTemplateBasePath : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim revitVersionNumber As String = GravityApplication.m_UicApp.ControlledApplication.VersionNumber


        ' For version "2020" this gives C:\ProgramData\Gravity\2020. The key below is read from
        ' the "APPLICATION" section rather than "FAMILIES".
        Dim DefaultTemplateBasePath As String = Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData), "Gravity", revitVersionNumber)
        Dim GravityTemplateBasePath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                                  revitVersionNumber,
                                                                  "APPLICATION",
                                                                  "GravityTemplateBasePath", DefaultTemplateBasePath, False)
        If Not (Directory.Exists(GravityTemplateBasePath)) Then GravityTemplateBasePath = DefaultTemplateBasePath
        Try
            System.Diagnostics.Process.Start("explorer.exe", GravityTemplateBasePath)
        Catch ex As Exception
            Return Result.Failed
        End Try

        Return Result.Succeeded

    End Function
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return True
    End Function
End Class

<Transaction(TransactionMode.Manual)> _
Public Class CmdSamplesFolder : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute
        Dim revitVersionNumber As String = GravityApplication.m_UicApp.ControlledApplication.VersionNumber
        Dim ExternalAppPath As String = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly.Location)
        ' Looks first for a Samples folder next to the add-in assembly.
        Dim SamplesPath As String = Path.Combine(ExternalAppPath, "Samples")

        CsRegistreAppInstalled.GetInstalledGravity()

        If Not (Directory.Exists(SamplesPath)) Then
            ' For version "2020" this becomes C:\Program Files\Gravity 2020\Samples.
            SamplesPath = "C:\Program Files\Gravity " + revitVersionNumber + "\Samples"
        End If

        Try
            System.Diagnostics.Process.Start("explorer.exe", SamplesPath)
        Catch ex As Exception
            Return Result.Failed
        End Try
        Return Result.Succeeded
    End Function
    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        Return True
    End Function
End Class
<Transaction(TransactionMode.Manual)> _
Public Class CmdExploreCurrentDocument : Implements IExternalCommand : Implements IExternalCommandAvailability

    Public Function Execute(ByVal CommandData As ExternalCommandData, ByRef Message As String, ByVal Elements As ElementSet) As Result Implements IExternalCommand.Execute

        Dim revitVersionNumber As String = GravityApplication.m_UicApp.ControlledApplication.VersionNumber

        Dim ExternalAppPath As String = Directory.GetParent(Assembly.GetExecutingAssembly.Location).FullName
        Dim uiApp As UIApplication = CommandData.Application
        Dim uidoc As UIDocument = uiApp.ActiveUIDocument
        Dim app As Autodesk.Revit.ApplicationServices.Application = uiApp.Application

        Dim doc As Document = uidoc.Document

        ' An unsaved project has an empty PathName, so there is no folder to open; the user is
        ' told to save first and the command is cancelled.
        If doc.PathName = String.Empty Then
            Dim msg As String = "Ce document n'a pas de chemin inscrit !." & vbCrLf & "Sauvegarder ce document..."
            Dim dlg As New TaskDialog("Explore le dossier du document")
            dlg.MainContent = msg
            dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
            dlg.Show()
            Return Result.Cancelled
        Else

            ' Linked documents are refused with an information dialog.
            If doc.IsLinked Then

                Dim msg As String = "Ce document est un document lié !." & vbCrLf & "L'action va être annulée"
                Dim dlg As New TaskDialog("Explore le dossier du document")
                dlg.MainContent = msg
                dlg.MainIcon = TaskDialogIcon.TaskDialogIconInformation
                dlg.Show()
                Return Result.Cancelled

            End If

            Dim GravityFamilyBasePath As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE,
                                                          revitVersionNumber,
                                                          "FAMILIES", "GravityFamilyBasePath", ExternalAppPath, False)

            ' Strips the file name from the saved path, leaving its folder.
            Dim FolderDocument As String = System.IO.Path.GetDirectoryName(doc.PathName)
            If Not (Directory.Exists(FolderDocument)) Then FolderDocument = ExternalAppPath

            Try
                ' The surrounding quotes keep a folder path with spaces as one Explorer argument.
                System.Diagnostics.Process.Start("explorer.exe", """" & FolderDocument & """")
            Catch ex As Exception
                Return Result.Failed
            End Try
            Return Result.Succeeded
        End If
    End Function

    Public Function IsCommandAvailable(ByVal applicationData As UIApplication, ByVal selectedCategories As CategorySet) As Boolean Implements IExternalCommandAvailability.IsCommandAvailable
        ' Disabled when no document is open or the active one was never saved. This guards the
        ' ActiveUIDocument use in Execute, where the empty-path check is repeated.
        If Not applicationData.ActiveUIDocument Is Nothing Then
            Return applicationData.ActiveUIDocument.Document.PathName <> String.Empty
        End If
        Return False

    End Function

End Class
