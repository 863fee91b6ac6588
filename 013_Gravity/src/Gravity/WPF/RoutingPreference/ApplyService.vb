' Helpers that act on a view-model passed as a late-bound Object. One asks the view-model to store
' its own values through SetRegValues. The other fills it with default folders and file names,
' several built from its AddinVersion. SetDefault assigns SupportLocal before SupportReseau
' because the last fallback copies it.
Imports System.IO
Imports System.Security.AccessControl
Imports System.Windows
Imports Gravity.WIN.Common.FilesFolders
Imports Gravity.WPF.RoutingPreference.MVVM

Namespace Gravity.WPF.RoutingPreference
Public Class ApplyService

    ''' <summary>
    ''' Vm is typed Object, so SetRegValues is resolved at run time; any exception, including a
    ''' missing member, is rethrown, so the function either returns True or throws.
    ''' </summary>
    Public Shared Function SaveToRegistre(Vm As Object) As Boolean

        Try
            Vm.SetRegValues()
            Return True
        Catch ex As Exception
            Throw
        End Try

    End Function

    ''' <summary>
    '''  Initialiazation par defaut des propritetes du ViewModel
    ''' </summary>
    Shared Function SetDefault(Vm As Object) As Boolean

        Try

            With Vm

                .LocalPath = True
                .SupportLocal = "C:\ProgramData\Gravity\" & Vm.AddinVersion

                Dim dirWork1 As String = "\\fileserver.example\Data\Shared\Revit Gravity\Revit Gravity" & Vm.AddinVersion
                Dim dirWork2 As String = "D:\Revit Gravity\" & Vm.AddinVersion

                ' The shared network folder wins, then the local D: folder, and if neither exists
                ' the network setting falls back to the local one.
                If Directory.Exists(dirWork1) Then
                    .SupportReseau = dirWork1
                Else
                    If Directory.Exists(dirWork2) Then
                        .SupportReseau = dirWork2
                    Else
                        .SupportReseau = .SupportLocal
                    End If
                End If

                ' These paths start with ".." so the folder controls can replace that prefix with
                ' a root folder when opening them.
                .DirRoutingPreference = "..\Datas\RoutingPreference"
                .DirRollingOffset = "..\Datas\RollingOffset"
                .DirAutoParameter = "..\Datas\AutoParameter"
                .DirSymbolManager = "..\Datas\SymbolManager"

                .UseGravityRoutage = False

                .PathBaseFamilyRevit = "C:\ProgramData\Autodesk\RVT " & Vm.AddinVersion & "\Libraries"

                .XmlAdditionalFamilyPathsFileName = "AdditionalFamilyPaths.xml"
                .XmlRoutingPreferenceFileName = "Gravity PE-HD.routingPreferences.xml"

            End With

            Return True

        Catch ex As Exception

            Throw

        End Try
    End Function

End Class
End Namespace
