Imports System.Windows.Forms
Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.Win.Parameter

Namespace WinParameter
    Public Class CFImportParameterTests
        ''' <summary>
        ''' The version names the registry branch each test writes under and deletes in its Finally
        ''' block.
        ''' </summary>
        Private Const Version As String = "2098"

        ''' <summary>
        ''' The parameters folder: the profile "Gaz" with its family parameter file, and the shared
        ''' parameter file with the groups "Communs" and SecondGroup.
        ''' </summary>
        Private Shared Sub WriteParameterFiles(Params As String, SecondGroup As String)
            ' The profiles file lists one profile, Gaz, which names its family parameter text file
            ' and its design.
            File.WriteAllText(Path.Combine(Params, "DataProfileParameter.xml"),
                "<ImportParamtersProfil><ListProfil><ProfilName>Gaz</ProfilName><TxtFileName>Family Parameter Gaz.txt</TxtFileName><Design>Gaz</Design></ListProfil></ImportParamtersProfil>")
            ' The family parameter file is left empty; the tests use only its name.
            File.WriteAllText(Path.Combine(Params, "Family Parameter Gaz.txt"), "")
            ' The shared parameter file is tab-separated: a # comment line, a *GROUP header, then
            ' two GROUP lines numbered 1 and 2.
            File.WriteAllText(Path.Combine(Params, "Shared Parameter Gravity.txt"),
                "# Revit shared parameters" & vbCrLf & "*GROUP" & vbTab & "ID" & vbTab & "NAME" & vbCrLf &
                "GROUP" & vbTab & "1" & vbTab & "Communs" & vbCrLf & "GROUP" & vbTab & "2" & vbTab & SecondGroup & vbCrLf)
        End Sub

        ''' <summary>
        ''' The dialog reads the profiles file and the shared parameter file of the folder kept in
        ''' the registry, selects the last profile, counts the families; OK keeps the choice and the
        ''' file filter the user typed.
        ''' </summary>
        <Fact>
        Public Sub ProfileAndFoldersKeptInTheRegistry()
            Dim Root As String = Path.Combine(Path.GetTempPath(), "WinParameterTest")
            Dim Params As String = Directory.CreateDirectory(Path.Combine(Root, "Params")).FullName
            Dim Families As String = Directory.CreateDirectory(Path.Combine(Root, "Familles")).FullName
            WriteParameterFiles(Params, "Cotes")
            File.WriteAllText(Path.Combine(Families, "Bride.rfa"), "")
            ' The dialog finds the parameters folder through this registry value, not through an
            ' argument.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "PathParametersFiles", Params)
            ' The last profile is stored as Gaz, so that profile is the one selected when the
            ' dialog opens.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "LastProfilParameter", "Gaz")
            ' A stored flag for Cotes, which is expected to come back as the checked group after
            ' OK.
            CsRegistre.SetRegBool(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "CotesIsChecked", True)
            ' The families folder holds a single .rfa file, which is what the family count is
            ' compared against.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FAMILIES", "GravityFamilyBasePath", Families)
            Try
                Using Dialog As New CFImportParameter(Version)
                    Dialog.Show()
                    Application.DoEvents()
                    ' The file name comes from the TxtFileName of the selected profile.
                    Assert.Equal("Family Parameter Gaz.txt", Dialog.ParameterFileName)
                    Assert.Equal(1, Dialog.FamiliesFilesCount)
                    ' ListGroup is read as three entries per group with the name third, so indexes
                    ' 2, 5 and so on give the group names in file order.
                    Assert.Equal({"Communs", "Cotes"}, Dialog.ListGroup.Where(Function(g, i) i Mod 3 = 2))

                    ' The filter text is set directly on the control found by name, as if the user
                    ' had typed it.
                    Dialog.Controls.Find("ChpFilterFiles", True)(0).Text = "Bride*.rfa"
                    Dialog.AcceptButton.PerformClick()

                    Assert.Equal(DialogResult.OK, Dialog.DialogResult)
                    ' Cotes comes back as the only checked group, with 2 in GroupChecked, the
                    ' number on its GROUP line.
                    Assert.Equal({2}, Dialog.GroupChecked)
                    Assert.Equal({"Cotes"}, Dialog.GroupCheckedItem)
                End Using
                ' After the dialog closes, the registry is expected to hold the profile's file
                ' name under FamilyFileName, the same profile and families folder, and the typed
                ' filter under FilterFiles.
                Assert.Equal("Family Parameter Gaz.txt", CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "FamilyFileName", ""))
                Assert.Equal("Gaz", CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "LastProfilParameter", ""))
                Assert.Equal(Families, CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "FAMILIES", "GravityFamilyBasePath", ""))
                Assert.Equal("Bride*.rfa", CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "FilterFiles", ""))
            Finally
                ' The whole version branch is removed, including the FAMILIES key; False keeps a
                ' missing branch from raising an error.
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SELRILIN\GRAVITY\" & Version, False)
            End Try
        End Sub

        ''' <summary>
        ''' A GROUP line whose name holds an apostrophe is listed like any other: only a line that
        ''' starts with ', # or * is a comment.
        ''' </summary>
        <Fact>
        Public Sub GroupNameWithAnApostropheIsListed()
            ' A folder of its own keeps these files apart from the other test's.
            Dim Params As String = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "WinParameterApostrophe")).FullName
            ' The second group name holds an apostrophe inside it, not at the start of the line.
            WriteParameterFiles(Params, "Raccords d'isolation")
            ' Only the parameters folder is stored; no profile or families folder is set for this
            ' test.
            CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, Version, "AUTOPARAMETER", "PathParametersFiles", Params)
            Try
                Using Dialog As New CFImportParameter(Version)
                    ' OnlyFamilyFile is set before Show, so it is already in place when the form
                    ' loads.
                    Dialog.OnlyFamilyFile = True
                    Dialog.Show()
                    Application.DoEvents()
                    ' The apostrophe group is listed right after Communs, like any other group.
                    Assert.Equal({"Communs", "Raccords d'isolation"}, Dialog.ListGroup.Where(Function(g, i) i Mod 3 = 2))
                End Using
            Finally
                ' The same branch cleanup as in the first test, so a missing key raises no error.
                Registry.CurrentUser.DeleteSubKeyTree("SOFTWARE\SELRILIN\GRAVITY\" & Version, False)
            End Try
        End Sub
    End Class
End Namespace
