Option Compare Text

Imports Microsoft.Win32
Imports Gravity.WIN.Common.RegistreUtils
Imports Gravity.WPF.Licence.Extension
Imports Gravity.WPF.Licence.MVVM

Namespace Gravity.WPF.Licence.Utils

''' <summary>
''' Shared helpers that load licence details into a DataLicenceItem from one of three stores and
''' save them back: the AcLicence.xml file under the common application-data folder, the HKLM
''' SOFTWARE\SELRILIN\Licence\GRAVITY key, or the FTP licence server. Failures are shown to the user
''' with a MessageBox rather than thrown, so callers learn of a failure only through a Nothing
''' result or a False return. Option Compare Text makes every string "=" in this file
''' case-insensitive.
''' </summary>
Public Class CsLicenceUtils

    ''' <summary>
    ''' Fallback address for the code-request mail, returned by GetEmailRequestCode when the
    ''' registry holds no value or an empty one.
    ''' </summary>
    Public Const DEF_EMAIL_EMAILREQUESTCODE As String = "code.request@licensing.example"

    ''' <summary>
    ''' Shared event, so handlers must be attached with AddHandler on the class itself before
    ''' GetDataFromServeur runs. Each raise passes Nothing as sender and a status text describing
    ''' the progress or error of the FTP exchange.
    ''' </summary>
    Public Shared Event FtpEvent(sender As Object, e As Gravity.Win.FtpUtils.FtpStatusMessageEventArgs)

#Region "Lecture des Licences"

    ''' <summary>
    ''' Downloads the server data for Ident through FtpUtils and, if the ident is found, copies the
    ''' matching identity row and code row into a new item marked as coming from Ftp. Returns
    ''' Nothing after an error box when the ident is not found, including when the download failed.
    ''' </summary>
    Public Shared Function GetDataFromServeur(Ident As String) As DataLicenceItem

        Dim cDataItem As DataLicenceItem = Nothing

        Dim cFtpUtils As Gravity.Win.FtpUtils.FtpUtils = New Gravity.Win.FtpUtils.FtpUtils(Ident)

        Try

            ' The leading vbCrLf starts this status on a fresh line in whatever log the FtpEvent
            ' handlers fill.
            RaiseEvent FtpEvent(Nothing, New Gravity.Win.FtpUtils.FtpStatusMessageEventArgs(vbCrLf & "Connection au serveur de licence...", Nothing, False))

            If cFtpUtils.DownloadFtpDatasSync() Then

                If cFtpUtils.IsIdentFound("") Then

                    MessageBox.Show("L'identification du poste trouvée sur le serveur !.", "Licence", MessageBoxButtons.OK, MessageBoxIcon.Information)
                    RaiseEvent FtpEvent(Nothing, New Gravity.Win.FtpUtils.FtpStatusMessageEventArgs("L'identification du poste trouvée sur le serveur !.", Nothing, False))

                End If

            End If

        Catch ex As Net.Sockets.SocketException

            ' Socket errors and all other exceptions are only reported through FtpEvent. Execution
            ' then continues to the IdentFound check below, so a failed download ends in the "not
            ' found" box rather than an exception.
            RaiseEvent FtpEvent(Nothing, New Gravity.Win.FtpUtils.FtpStatusMessageEventArgs("Erreur FTP : " & ex.Message, Nothing, False))

        Catch ex As Exception

            RaiseEvent FtpEvent(Nothing, New Gravity.Win.FtpUtils.FtpStatusMessageEventArgs("Erreur FTP : " & ex.Message, Nothing, False))

        End Try

        ' Tested after the Try block, so it reflects whatever state FtpUtils reached even if the
        ' download threw part way through.
        If cFtpUtils.IdentFound Then

            cDataItem = New DataLicenceItem(WIN.Common.Enumeration.TypeDataProvenance.Ftp, "")

            cDataItem.TypeProvenance = WIN.Common.Enumeration.TypeDataProvenance.Ftp

            cDataItem.Ident = Ident

            cDataItem.IdentRow = cFtpUtils.IdentRow

            ' The contact fields come from IdentRow. The server row has no street, phone or mobile
            ' columns, so those three are built from String.Empty.
            cDataItem.Entreprise = cFtpUtils.IdentRow.Entreprise.NullText("-")
            cDataItem.Nom = cFtpUtils.IdentRow.Name
            cDataItem.Prenom = cFtpUtils.IdentRow.Prenom
            cDataItem.Adresse = String.Empty.NullText("-")
            cDataItem.CodePostal = cFtpUtils.IdentRow.NoPostal.NullText("-")
            cDataItem.Ville = cFtpUtils.IdentRow.Ville.NullText("-")
            cDataItem.NoTel = String.Empty.NullText("-")
            cDataItem.NoMobile = String.Empty.NullText("-")
            cDataItem.SendFrom = cFtpUtils.IdentRow.Email

            cDataItem.TypeLicence = cFtpUtils.IdentRow.TypeLicence
            cDataItem.TypeCodeLicence = cFtpUtils.IdentRow.TypeCodeLicence

            cDataItem.DateEcheance = cFtpUtils.IdentRow.Echéance

            ' The five licence keys come from CodesRow, not IdentRow, so both rows must have been
            ' filled by a successful lookup.
            cDataItem.Key_1 = cFtpUtils.CodesRow.Key_1
            cDataItem.Key_2 = cFtpUtils.CodesRow.Key_2
            cDataItem.Key_3 = cFtpUtils.CodesRow.Key_3
            cDataItem.Key_4 = cFtpUtils.CodesRow.Key_4
            cDataItem.Key_5 = cFtpUtils.CodesRow.Key_5

            ' All three loaders clear KeyGen_1 to KeyGen_5, so a freshly loaded item never carries
            ' generated keys from an earlier run.
            cDataItem.KeyGen_1 = String.Empty
            cDataItem.KeyGen_2 = String.Empty
            cDataItem.KeyGen_3 = String.Empty
            cDataItem.KeyGen_4 = String.Empty
            cDataItem.KeyGen_5 = String.Empty

            cDataItem.EmailRequestCode = CsLicenceUtils.GetEmailRequestCode
        Else

            MessageBox.Show("L'identification de la licence n'a pas été trouvée sur le serveur !." & vbNewLine & "Veuillez vérifier votre connexion internet ou contacter le support technique.", "Licence", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End If

        Return cDataItem

    End Function

    ''' <summary>
    ''' Builds an item from the first row of the SSCVS licence XML file, or returns Nothing when the
    ''' file is missing, empty or unreadable. Unlike the server loader, it also carries the
    ''' mail-server settings stored in the row.
    ''' </summary>
    Public Shared Function GetDataFromXmlFile() As DataLicenceItem

        Dim cDataItem As DataLicenceItem = Nothing

        Dim cTblLicenceRow As DataSet.DsLicence.TblLicenceRow = GetXmlDatas()

        If Not cTblLicenceRow Is Nothing Then

            cDataItem = New DataLicenceItem(WIN.Common.Enumeration.TypeDataProvenance.XmlFile, "")

            cDataItem.TypeProvenance = WIN.Common.Enumeration.TypeDataProvenance.XmlFile

            cDataItem.Entreprise = cTblLicenceRow.Entreprise.NullText("-")
            cDataItem.Nom = cTblLicenceRow.Nom
            cDataItem.Prenom = cTblLicenceRow.Prenom
            cDataItem.Adresse = cTblLicenceRow.Adresse.NullText("-")
            cDataItem.CodePostal = cTblLicenceRow.NoPostal.NullText("-")
            cDataItem.Ville = cTblLicenceRow.Ville.NullText("-")
            cDataItem.NoTel = cTblLicenceRow.NoTel.NullText("-")
            cDataItem.NoMobile = cTblLicenceRow.NoMobile.NullText("-")
            cDataItem.SendFrom = cTblLicenceRow.Email

            cDataItem.TypeLicence = cTblLicenceRow.TypeLicence
            cDataItem.TypeCodeLicence = cTblLicenceRow.TypeCodeLicence

            cDataItem.DateEcheance = cTblLicenceRow.Echeance

            cDataItem.Ident = cTblLicenceRow.Ident
            cDataItem.Key_1 = cTblLicenceRow.Key_1
            cDataItem.Key_2 = cTblLicenceRow.Key_2
            cDataItem.Key_3 = cTblLicenceRow.Key_3
            cDataItem.Key_4 = cTblLicenceRow.Key_4
            cDataItem.Key_5 = cTblLicenceRow.Key_5
            cDataItem.KeyGen_1 = String.Empty
            cDataItem.KeyGen_2 = String.Empty
            cDataItem.KeyGen_3 = String.Empty
            cDataItem.KeyGen_4 = String.Empty
            cDataItem.KeyGen_5 = String.Empty

            cDataItem.UserName = cTblLicenceRow.UserName
            cDataItem.PassWord = cTblLicenceRow.Password
            cDataItem.ServerName = cTblLicenceRow.ServerName
            cDataItem.ServeurAuthent = cTblLicenceRow.ServeurAuthent
            cDataItem.Authentification = cTblLicenceRow.Authentification
            ' A stored port of 0 means none was set and becomes 465. For example, 0 gives 465 and
            ' 587 stays 587.
            cDataItem.Port = IIf(cTblLicenceRow.Port = 0, 465, cTblLicenceRow.Port)
            cDataItem.Security = cTblLicenceRow.Security

            cDataItem.EmailRequestCode = CsLicenceUtils.GetEmailRequestCode
            ' Records the file the item was read from, so WriteDatasToXmlFile later writes back to
            ' the same path instead of recomputing it.
            cDataItem.LicenceXmlFile = GetLicenceXmlFile(WIN.Common.Enumeration.TypeAddin.SSCVS)
        End If

        Return cDataItem

    End Function

    ''' <summary>
    ''' Lit le fichier Xml dans SsCVS et retourne le première ligne du tableau s'il existe des données.
    ''' </summary>
    ''' <returns>Première ligne du tableau s'il existe des données.</returns>
    ''' <remarks>TblLicenceRow</remarks> 
    Public Shared Function GetXmlDatas() As DataSet.DsLicence.TblLicenceRow

        Dim cTblLicenceRow As DataSet.DsLicence.TblLicenceRow = Nothing

        Try

            ' Every call in this class asks for the SSCVS file, so the path ends in
            ' SELRILIN\SSCVS\AcLicence.xml under the common application-data folder.
            Dim cXmlFile As String = GetLicenceXmlFile(WIN.Common.Enumeration.TypeAddin.SSCVS)

            ' An empty path, returned when the folder could not be confirmed, skips the read and
            ' leaves the result Nothing.
            If Not cXmlFile = String.Empty Then cTblLicenceRow = ReadXmlFile(cXmlFile)

        Catch ex As Exception

            ' Catches only what escapes GetLicenceXmlFile. Read errors are already reported inside
            ' ReadXmlFile, which then returns Nothing.
            MessageBox.Show("Une erreur c'est produite lors de la lecture du Fichier Licence !." & vbNewLine & ex.Message, "Licence", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return cTblLicenceRow

    End Function

    ''' <summary>
    ''' Lit le fichier Xml et retourne le première ligne du tableau s'il existe des données.
    ''' </summary>
    ''' <returns>Première ligne du tableau s'il existe des données</returns>
    ''' <remarks>TblLicenceRow</remarks>
    Public Shared Function ReadXmlFile(XmlFileName As String) As DataSet.DsLicence.TblLicenceRow

        Dim cTblLicenceRow As DataSet.DsLicence.TblLicenceRow = Nothing
        Dim cDsLicence As New DataSet.DsLicence

        Try

            ' A missing file is not an error and simply yields Nothing with no message.
            If IO.File.Exists(XmlFileName) Then

                cDsLicence.TblLicence.ReadXml(XmlFileName)

                If cDsLicence.TblLicence.Rows.Count > 0 Then

                    ' Only the first row is used. Any further rows in the file are ignored, and
                    ' the returned row stays attached to the local DsLicence.
                    cTblLicenceRow = cDsLicence.TblLicence.Rows(0)

                End If

            End If

        Catch ex As Exception

            MessageBox.Show("Une erreur c'est produite lors de la lecture du Fichier Licence !." & vbNewLine & ex.Message, "ReadXmlFile", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

        Return cTblLicenceRow

    End Function

    ''' <summary>
    ''' Maps an add-in type to its folder under CommonApplicationData and returns the full path of
    ''' AcLicence.xml inside it, creating the folder if needed. ACW and SSCVS share one folder;
    ''' Gravity has its own.
    ''' </summary>
    Public Shared Function GetLicenceXmlFile(ByVal cTypeAddin As Gravity.WIN.Common.Enumeration.TypeAddin) As String

        Dim cXmlLicenceFile As String = String.Empty

        Dim DirectoryLicence As String = Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData)

        Dim DirectoryApp As String = String.Empty
        ' Any TypeAddin not listed leaves DirectoryApp empty, and CreateDirectory rejects an empty
        ' path with an exception that the caller must handle.
        Select Case cTypeAddin
            Case WIN.Common.Enumeration.TypeAddin.Gravity
                DirectoryApp = IO.Path.Combine(DirectoryLicence, "SELRILIN\GRAVITY")
            Case WIN.Common.Enumeration.TypeAddin.ACW, WIN.Common.Enumeration.TypeAddin.SSCVS
                DirectoryApp = IO.Path.Combine(DirectoryLicence, "SELRILIN\SSCVS")
        End Select

        ' CreateDirectory does nothing when the folder already exists. The Exists test afterwards
        ' guards against a creation that silently did not take effect.
        IO.Directory.CreateDirectory(DirectoryApp)

        If IO.Directory.Exists(DirectoryApp) Then

            cXmlLicenceFile = IO.Path.Combine(DirectoryApp, "AcLicence.xml")

        End If

        Return cXmlLicenceFile
    End Function

    ''' <summary>
    ''' Write Xml Datas from DataItem into Licence Xml File 
    ''' </summary>
    ''' <param name="DataItem">DataLicenceItem</param>
    ''' <returns>True ou False si une erreur de sauvegarde du fichier est intervenue</returns>
    Public Shared Function WriteDatasToXmlFile(ByVal DataItem As MVVM.DataLicenceItem) As Boolean

        ' Fills the default SSCVS path into the caller's own item when it has none, so the item
        ' keeps that path after the call.
        If DataItem.LicenceXmlFile = String.Empty Then DataItem.LicenceXmlFile = GetLicenceXmlFile(WIN.Common.Enumeration.TypeAddin.SSCVS)

        Try

            Dim cDsLicence As New DataSet.DsLicence
            Dim cTblLicenceRow As DataSet.DsLicence.TblLicenceRow = cDsLicence.TblLicence.NewRow

            With cTblLicenceRow

                .Entreprise = DataItem.Entreprise

                .Nom = DataItem.Nom
                .Prenom = DataItem.Prenom
                .Adresse = DataItem.Adresse
                .NoPostal = DataItem.CodePostal
                .Ville = DataItem.Ville

                .NoTel = DataItem.NoTel
                .NoMobile = DataItem.NoMobile

                .Email = DataItem.SendFrom

                ' A registry setting decides the Ident layout on disk. With spaces, a 12-character
                ' ident is stored in groups of four; otherwise spaces and hyphens are stripped. A
                ' Nothing Ident is written as an empty string.
                If Registre.CsLicenceRegistre.GetLicenceFormatWithSpace() Then

                    .Ident = CsLicenceUtils.ConvertCodeWithSpace(If(DataItem.Ident, String.Empty))

                Else

                    .Ident = CsLicenceUtils.ConvertCode(If(DataItem.Ident, String.Empty))

                End If

                ' Keys are stored with spaces and hyphens removed, whatever format the user typed
                ' them in.
                .Key_1 = CsLicenceUtils.ConvertCode(DataItem.Key_1)
                .Key_2 = CsLicenceUtils.ConvertCode(DataItem.Key_2)
                .Key_3 = CsLicenceUtils.ConvertCode(DataItem.Key_3)
                .Key_4 = CsLicenceUtils.ConvertCode(DataItem.Key_4)
                .Key_5 = CsLicenceUtils.ConvertCode(DataItem.Key_5)

                .Echeance = DataItem.DateEcheance

                .TypeLicence = DataItem.TypeLicence
                .TypeCodeLicence = DataItem.TypeCodeLicence

                .EmailRequestCode = DataItem.EmailRequestCode

                .ServerName = DataItem.ServerName
                .Port = DataItem.Port
                .ServeurAuthent = DataItem.ServeurAuthent
                .Authentification = DataItem.Authentification
                .Security = DataItem.Security

                .UserName = DataItem.UserName
                .Password = DataItem.PassWord

            End With

            ' The row must be added to the table before the write; a row only created by NewRow is
            ' not part of the table and would not be serialised.
            cDsLicence.TblLicence.Rows.Add(cTblLicenceRow)

            ' Delegates to the DataSet overload, so this method's result is that overload's
            ' result.
            Return WriteDatasToXmlFile(cDsLicence, DataItem.LicenceXmlFile)

        Catch ex As Exception

            ' After the error box the function ends without a Return, so VB returns the Boolean
            ' default, False.
            MessageBox.Show("Une erreur c'est produite lors de la sauvegarde du Fichier Licence !." & vbNewLine & ex.Message, "WriteDatasToXmlFile", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Write Dataset into Licence Xml File 
    ''' </summary>
    ''' <param name="DataSet">DsLicence</param>
    ''' <returns>True ou False si une erreur de sauvegarde du fichier est intervenue</returns>
    Public Shared Function WriteDatasToXmlFile(ByVal DataSet As DataSet.DsLicence,
                                               LicenceXmlFile As String) As Boolean

        Try

            ' A Nothing DataSet writes nothing yet still returns True. An empty LicenceXmlFile
            ' falls back to the SSCVS path.
            If DataSet IsNot Nothing Then

                If LicenceXmlFile = String.Empty Then LicenceXmlFile = GetLicenceXmlFile(WIN.Common.Enumeration.TypeAddin.SSCVS)

                ' WriteXml replaces any existing file at that path with the current contents of
                ' the data set.
                DataSet.WriteXml(LicenceXmlFile)

            End If

            Return True

        Catch ex As Exception

            MessageBox.Show("Une erreur c'est produite lors de la sauvegarde du Fichier Licence !." & vbNewLine & ex.Message, "WriteDatasToXmlFile", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Builds an item from the HKLM licence key when that key exists, otherwise returns Nothing.
    ''' Each value falls back to its default when absent.
    ''' </summary>
    Public Shared Function GetDataFromRegistre() As DataLicenceItem

        Dim cDataItem As DataLicenceItem = Nothing

        If CsRegistre.ExistFullKey(RegRootKey.HKEY_LOCAL_MACHINE, "SOFTWARE\SELRILIN\Licence\GRAVITY") Then

            cDataItem = New DataLicenceItem(WIN.Common.Enumeration.TypeDataProvenance.Registre, "")

            cDataItem.TypeProvenance = WIN.Common.Enumeration.TypeDataProvenance.Registre

            ' Contact fields default to "-" while Email and the mail credentials default to an
            ' empty string. This matches the placeholder used by the file and server loaders.
            cDataItem.Entreprise = CsRegistre.GetValueStrInRegLicence("Entreprise", "-")
            cDataItem.Nom = CsRegistre.GetValueStrInRegLicence("Nom", "-")
            cDataItem.Prenom = CsRegistre.GetValueStrInRegLicence("Prenom", "-")
            cDataItem.Adresse = CsRegistre.GetValueStrInRegLicence("Adresse", "-")
            cDataItem.CodePostal = CsRegistre.GetValueStrInRegLicence("Code Postal", "-")
            cDataItem.Ville = CsRegistre.GetValueStrInRegLicence("Ville", "-")
            cDataItem.NoTel = CsRegistre.GetValueStrInRegLicence("Tel", "-")
            cDataItem.NoMobile = CsRegistre.GetValueStrInRegLicence("Mobile", "-")
            cDataItem.SendFrom = CsRegistre.GetValueStrInRegLicence("Email", "")

            cDataItem.TypeLicence = Registre.CsLicenceRegistre.GetTypeLicence()
            cDataItem.TypeCodeLicence = Registre.CsLicenceRegistre.GetTypeCodeLicence()

            cDataItem.DateEcheance = Registre.CsLicenceRegistre.GetEcheanceLicence()

            cDataItem.Key_1 = Registre.CsLicenceRegistre.GetLicenceKey("Key_1")
            cDataItem.Key_2 = Registre.CsLicenceRegistre.GetLicenceKey("Key_2")
            cDataItem.Key_3 = Registre.CsLicenceRegistre.GetLicenceKey("Key_3")
            cDataItem.Key_4 = Registre.CsLicenceRegistre.GetLicenceKey("Key_4")
            cDataItem.Key_5 = Registre.CsLicenceRegistre.GetLicenceKey("Key_5")

            cDataItem.KeyGen_1 = String.Empty
            cDataItem.KeyGen_2 = String.Empty
            cDataItem.KeyGen_3 = String.Empty
            cDataItem.KeyGen_4 = String.Empty
            cDataItem.KeyGen_5 = String.Empty

            cDataItem.UserName = CsRegistre.GetValueStrInRegLicence("UserName", "")
            cDataItem.PassWord = CsRegistre.GetValueStrInRegLicence("PassWord", "")
            cDataItem.ServerName = CsRegistre.GetValueStrInRegLicence("ServerName", "")
            cDataItem.ServeurAuthent = CsRegistre.GetValueInRegLicence("ServeurAuthent", False)
            cDataItem.Authentification = CsRegistre.GetValueInRegLicence("Authentification", 0)
            ' 465 is also the port the XML loader substitutes for 0, so both stores yield the same
            ' default.
            cDataItem.Port = CsRegistre.GetValueInRegLicence("Port", 465)
            cDataItem.Security = CsRegistre.GetValueInRegLicence("Security", 0)
            cDataItem.MailServerType = CsRegistre.GetValueStrInRegLicence("MailServerType", "")

            cDataItem.EmailRequestCode = CsLicenceUtils.GetEmailRequestCode()

        End If

        Return cDataItem

    End Function

#End Region

#Region "Write Registre Datas"

    ''' <summary>
    ''' Writes every field of DataItem under the licence key, removes obsolete values, and returns
    ''' True. Any exception inside the Try shows an error box, and the function then returns the
    ''' default False.
    ''' </summary>
    Public Shared Function WriteDataToRegistre(ByVal DataItem As MVVM.DataLicenceItem) As Boolean

        ' Called before the Try, so an exception here is not caught by this method's handler and
        ' reaches the caller.
        CsRegistre.CreateKeyLic()

        Try

            CsRegistre.SetValueInRegLicence("Entreprise", DataItem.Entreprise, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Nom", DataItem.Nom, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Prenom", DataItem.Prenom, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Adresse", DataItem.Adresse, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Code Postal", DataItem.CodePostal, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Ville", DataItem.Ville, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Tel", DataItem.NoTel, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Mobile", DataItem.NoMobile, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Email", DataItem.SendFrom, RegistryValueKind.String)

            CsRegistre.SetValueInRegLicence("Ident", DataItem.Ident, RegistryValueKind.String)

            ' --------- Destroy Value Code_SSCVS Obsolete
            If CsRegistre.ExistFullKey(RegRootKey.HKEY_LOCAL_MACHINE, "SOFTWARE\SELRILIN\Licence\GRAVITY") Then

                ' When the old Code_SSCVS value is present, it and the four Code_ values beside it
                ' are deleted together. Without it, those four are left as they are.
                If CsRegistre.ExistValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "SOFTWARE\SELRILIN\Licence\GRAVITY", "Code_SSCVS", True) Then

                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "Code_SSCVS")
                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "Code_C")
                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "Code_V")
                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "Code_S")
                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "Code_E")

                End If

                ' ServeurAuthent, TypeCode and ServerId are removed whenever the key exists.
                ' ServeurAuthent is written again further down as a DWord, so TypeCode and
                ' ServerId end up absent.
                CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "ServeurAuthent")

                CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "TypeCode")

                CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "ServerId")

            End If
            ' --------- Destroy Value Code_SSCVS Obsolete

            CsRegistre.SetValueInRegLicence("Key_1", DataItem.Key_1, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Key_2", DataItem.Key_2, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Key_3", DataItem.Key_3, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Key_4", DataItem.Key_4, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("Key_5", DataItem.Key_5, RegistryValueKind.String)

            ' The expiry date is stored only for LOGINUSERLIC and Flexible codes. For other code
            ' types, any expiry already in the registry is left untouched.
            Select Case DataItem.TypeCodeLicence

                Case WIN.Common.Enumeration.TypeCodeLicence.LOGINUSERLIC

                    Registre.CsLicenceRegistre.SetEcheanceLicence(DataItem.DateEcheance)

                Case WIN.Common.Enumeration.TypeCodeLicence.Flexible

                    Registre.CsLicenceRegistre.SetEcheanceLicence(DataItem.DateEcheance)

            End Select

            ' For the two ACCESSWEB types the UserName value is removed here. The write further
            ' down then stores DataItem.UserName again; the MULTIUSER_NONLIMIT and SINGLEUSER
            ' branch adds no step.
            Select Case DataItem.TypeLicence

                Case WIN.Common.Enumeration.TypeLicence.ACCESSWEB_NONLIMIT,
                                        WIN.Common.Enumeration.TypeLicence.ACCESSWEB_STD

                    CsRegistre.DeleteRegValue(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "Licence\GRAVITY", "UserName")

                Case WIN.Common.Enumeration.TypeLicence.MULTIUSER_NONLIMIT,
                                        WIN.Common.Enumeration.TypeLicence.SINGLEUSER

            End Select

            ' The enum values are stored as DWord numbers, the kind GetDataFromRegistre reads back
            ' through CsLicenceRegistre.
            CsRegistre.SetValueInRegLicence("TypeCodeLicence", DataItem.TypeCodeLicence, RegistryValueKind.DWord)
            CsRegistre.SetValueInRegLicence("TypeLicence", DataItem.TypeLicence, RegistryValueKind.DWord)

            CsRegistre.SetValueInRegLicence("UserName", DataItem.UserName, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("PassWord", DataItem.PassWord, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("ServerName", DataItem.ServerName, RegistryValueKind.String)
            ' The Boolean goes through BooleanToInteger because a DWord value needs an integer.
            CsRegistre.SetValueInRegLicence("ServeurAuthent", Extension.BoolFormat.BooleanToInteger(DataItem.ServeurAuthent), RegistryValueKind.DWord)
            CsRegistre.SetValueInRegLicence("Authentification", DataItem.Authentification, RegistryValueKind.DWord)
            CsRegistre.SetValueInRegLicence("Port", DataItem.Port, RegistryValueKind.DWord)
            CsRegistre.SetValueInRegLicence("Security", DataItem.Security, RegistryValueKind.DWord)
            CsRegistre.SetValueInRegLicence("EmailRequestCode", DataItem.EmailRequestCode, RegistryValueKind.String)
            CsRegistre.SetValueInRegLicence("MailServerType", DataItem.MailServerType, RegistryValueKind.String)

            Return True

        Catch ex As Exception

            MessageBox.Show("Une erreur c'est produite lors de la registration de la Licence !." & vbNewLine & ex.Message, "Licence", MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Reads the code-request address from HKEY_CLASSES_ROOT, defaulting to
    ''' DEF_EMAIL_EMAILREQUESTCODE.
    ''' </summary>
    Public Shared Function GetEmailRequestCode() As String

        Dim cEmailRequestCode As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_CLASSES_ROOT,
                                                              "SOFTWARE\SELRILIN\Licence\GRAVITY",
                                                              "EmailRequestCode",
                                                              DEF_EMAIL_EMAILREQUESTCODE,
                                                              True)

        ' Also covers a value that exists but is empty, which the read's default does not replace.
        If cEmailRequestCode = String.Empty Then cEmailRequestCode = DEF_EMAIL_EMAILREQUESTCODE

        Return cEmailRequestCode

    End Function

    ''' <summary>
    ''' Returns the IdentNwAddress value from the licence registry, or the fixed fallback string
    ''' when it is absent.
    ''' </summary>
    Public Shared Function GetRegPhysicalAddress(ByVal DefaultValue As String) As String

        Return CsRegistre.GetValueStrInRegLicence("IdentNwAddress", "BC5FF4EFBF02")

    End Function

    ''' <summary>
    ''' Reads the UseGuidIdent flag from the same key under HKEY_CLASSES_ROOT, defaulting to False.
    ''' </summary>
    Public Shared Function GetUseGuidIdent() As Boolean

        Return CsRegistre.GetRegBool(RegRootKey.HKEY_CLASSES_ROOT, String.Empty, "SOFTWARE\SELRILIN\Licence\GRAVITY", "UseGuidIdent", False, True)

    End Function

#End Region

#Region "Licence"

    ''' <summary>
    ''' Removes every space and hyphen and trims the result. For example, "ab12-cd34 ef56" becomes
    ''' "ab12cd34ef56". Key must not be Nothing.
    ''' </summary>
    Public Shared Function ConvertCode(ByVal Key As String) As String
        Return Key.Replace(" ", String.Empty).Trim.Replace("-", String.Empty).Trim
    End Function

    ''' <summary>
    ''' Adds spaces only to a 12-character key that has none; any other input is returned unchanged.
    ''' </summary>
    Public Shared Function ConvertCodeWithSpace(ByVal Key As String) As String

        Dim cKeyIdentWithSpace As String = Key

        If Key.Length = 12 AndAlso Key.IndexOf(" "c) = -1 Then

            ' The second Insert counts the first space, so index 9 falls after the second group.
            ' For example, "ABCDEFGHIJKL" becomes "ABCD EFGHIJKL", then "ABCD EFGH IJKL".
            cKeyIdentWithSpace = Key.Insert(4, " ").Insert(9, " ")

        End If

        Return cKeyIdentWithSpace

    End Function

    ''' <summary>
    ''' Lecture des Données de License, depuis le Fichier XML ou depuis l'Ftp ou le Registre
    ''' </summary>
    ''' <param name="TypeDataProvenance"></param>
    ''' <param name="Ident">Identifiant utilisé pour télécharger le fichier de licence de l'ETPL</param>
    ''' <param name="TypeLicence"></param>
    ''' <param name="WriteDataServer"></param>
    ''' <param name="LookupOnlyRegistre"></param>
    ''' <returns></returns>
    Public Shared Function GetLicenceDatas(ByRef TypeDataProvenance As WIN.Common.Enumeration.TypeDataProvenance,
                                           Ident As String,
                                           TypeLicence As WIN.Common.Enumeration.TypeLicence,
                                           WriteDataServer As Boolean,
                                           LookupOnlyRegistre As Boolean) As DataLicenceItem

        ' Sources are tried in order: XML file, then registry, then FTP server. The first
        ' non-Nothing item wins, and TypeDataProvenance is set to its source. When all fail it
        ' returns Nothing and leaves TypeDataProvenance as the caller passed it.
        Dim cDataItem As DataLicenceItem = Nothing

        ' With LookupOnlyRegistre set, the XML file is skipped and the registry is consulted
        ' first.
        If LookupOnlyRegistre = False Then

            ' ------- Lecture du Fichier XML
            cDataItem = GetDataFromXmlFile()
            ' ------- Lecture du Fichier XML

        End If

        If cDataItem Is Nothing Then
            ' ------- Lecture du Registre
            cDataItem = GetDataFromRegistre()


            If cDataItem Is Nothing Then

                ' -------- Lecture FTP
                If CheckForInternetConnection() Then

                    ' Only reached when neither local store has data and a ping succeeds.
                    cDataItem = GetDataFromServeur(Ident)

                    ' -------- Ecriture dans la Registre
                    If cDataItem IsNot Nothing Then

                        ' With WriteDataServer set, the downloaded data is saved to the registry
                        ' and then the XML file. A later call can then be answered by the XML file
                        ' without contacting the server.
                        If WriteDataServer Then

                            WriteDataToRegistre(cDataItem)
                            WriteDatasToXmlFile(cDataItem)

                        End If

                        TypeDataProvenance = WIN.Common.Enumeration.TypeDataProvenance.Ftp

                    End If

                Else

                    ' CheckForInternetConnection has already shown its own warning, so the user
                    ' sees two messages when offline.
                    MessageBox.Show("Internet n'est pas disponible !.", "Connection Internet", MessageBoxButtons.OK, MessageBoxIcon.Warning)

                End If
                ' -------- Lecture FTP

            Else

                TypeDataProvenance = WIN.Common.Enumeration.TypeDataProvenance.Registre

            End If

        Else

            TypeDataProvenance = WIN.Common.Enumeration.TypeDataProvenance.XmlFile

        End If

        Return cDataItem

    End Function

    Public Sub IsConnected()
        Dim networkInterfaces = System.Net.NetworkInformation.NetworkInterface.GetAllNetworkInterfaces
        For Each networkInterface In networkInterfaces
        Next
    End Sub

    ''' <summary>
    ''' Pings the host configured under ADMIN\FTP with a 3-second timeout and returns True only on a
    ''' Success reply. Every failure shows a warning box and returns False.
    ''' </summary>
    Public Shared Function CheckForInternetConnection() As Boolean

        Dim cStatus As Boolean

        Try
            ' Using disposes the Ping even when Send throws.
            Using cPing As System.Net.NetworkInformation.Ping = New System.Net.NetworkInformation.Ping()

                ' The address pinged is a setting beside the FTP server's (HKLM ADMIN\FTP PingHost).
                Dim PingHost As String = CsRegistre.GetRegSZ(RegRootKey.HKEY_LOCAL_MACHINE, String.Empty, "ADMIN\FTP", "PingHost", "8.8.8.8", False)
                ' A timeout or unreachable host gives a non-Success status; an unresolvable name
                ' throws. Both leave cStatus at its default False.
                If cPing.Send(PingHost, 3000).Status = System.Net.NetworkInformation.IPStatus.Success Then

                    cStatus = True

                End If

            End Using
        Catch ex As Exception
        End Try

        ' Reached for every failure, including the swallowed exceptions, so the warning appears
        ' exactly once per failed check.
        If cStatus = False Then

            MessageBox.Show("Pas de connexion Internet active !." & vbNewLine & "Ou absence totale de réseau !.", "Connection internet", MessageBoxButtons.OK, MessageBoxIcon.Warning)

        End If

        Return cStatus

    End Function

    ''' <summary>
    ''' Creates an FtpUtils for the ident and awaits its InitDatas. The instance is not kept, so
    ''' only what InitDatas itself stores remains afterwards.
    ''' </summary>
    Private Async Function GetDataFromServeurAsync(Ident As String) As Task

        Await New Gravity.Win.FtpUtils.FtpUtils(Ident).InitDatas()

    End Function

#End Region

End Class

End Namespace
