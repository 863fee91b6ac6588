' Reads four string settings from the current user's registry, scoped by the add-in version, into
' a folder dialogue and then shows it modally. All four properties are assigned before ShowDialog,
' so the dialogue opens with them already in place.
Imports Gravity.Win.Grids.Shared

Public Class CsMain

    Public Shared Sub Main()

        'Gets the version of the addin, to save the registry settings.
        Dim _CurrentFileCadVersion = Gravity.WIN.Common.FilesFolders.FileFolderWinUtils.GetAddInVersion

        Dim _FolderDialogue As New CFFolderDialogue

        ' Every lookup uses the version string obtained above, so settings saved under another
        ' add-in version are not read.
        _FolderDialogue.PathParametersFiles = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ _
          (Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, _
           _CurrentFileCadVersion, _
            "AUTOPARAMETER", _
            "PathParametersFiles", _
            String.Empty, False)

        ' Unlike the other three lookups, the families base path comes from the FAMILIES section
        ' rather than AUTOPARAMETER.
        _FolderDialogue.PathFamiliesFiles = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ _
           (Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, _
            _CurrentFileCadVersion, _
             "FAMILIES", _
             "GravityFamilyBasePath", _
             String.Empty, False)

        _FolderDialogue.FamilyFileName = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ _
           (Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, _
            _CurrentFileCadVersion, _
             "AUTOPARAMETER", _
             "FamilyFileName", _
             String.Empty, False)

        ' The property is ShareFileName, but the registry value it reads is named SharedFileName.
        _FolderDialogue.ShareFileName = Gravity.WIN.Common.RegistreUtils.CsRegistre.GetRegSZ _
           (Gravity.WIN.Common.RegistreUtils.RegRootKey.HKEY_CURRENT_USER, _
            _CurrentFileCadVersion, _
             "AUTOPARAMETER", _
             "SharedFileName", _
             String.Empty, False)

        _FolderDialogue.ShowDialog()

    End Sub

End Class
