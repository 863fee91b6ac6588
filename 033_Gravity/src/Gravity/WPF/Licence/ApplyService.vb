' Handles the licence dialog's service actions: it saves licence data to the registry and an XML
' file, fetches it from a server, emails a code request through SMTP or Outlook, locates an
' attachment, and shows the About and licence-info windows. Every member is Shared and keeps no
' state of its own, so callers pass in the DataLicenceItem or CsLicenceManager that holds it. Most
' actions report their outcome to the user in WinForms message boxes as well as through a Boolean
' result. Option Compare Text makes every = and <> on strings here case-insensitive, which affects
' the SMTP-settings check and the attachment comparison.
Option Compare Text

Imports System.Reflection
Imports System.Windows
Imports System.Windows.Forms
Imports EASendMail
Imports Microsoft.VisualBasic.ApplicationServices
Imports Gravity.Win.Common.FilesFolders.FileFolderWinUtils
Imports Gravity.Win.FtpUtils.Outlook.CsOutlookMail
Imports Gravity.WPF.Licence.Manager
Imports Gravity.WPF.Licence.MVVM
Imports Gravity.WPF.Licence.Utils

Namespace Gravity.WPF.Licence
Public Class ApplyService
    ''' <summary>
    ''' Joins the parts as Name, one space, FirstName, two spaces, then "Email:" and the address
    ''' with no space after the colon.
    ''' </summary>
    Public Shared Function Apply(ByVal Name As String, ByVal FirstName As String, ByVal Email As String) As String
        Return Name & " " & FirstName & "  Email:" & Email

    End Function

    Public Shared Function SaveLicence(ByVal DataLicence As DataLicenceItem, Optional ByVal ShowMessage As Boolean = True) As Boolean
        Try

            ' And does not short-circuit, so the XML write runs even when the registry write
            ' fails; the result is True only when both writes succeed.
            If CsLicenceUtils.WriteDataToRegistre(DataLicence) And CsLicenceUtils.WriteDatasToXmlFile(DataLicence) Then
                If ShowMessage Then System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSaveValues_Text, Resources.Resources.Lic_MsgSaveValues_Caption, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                SaveLicence = True
            Else
                ' On this path nothing is assigned to SaveLicence, so the function returns the
                ' default False.
                If ShowMessage Then System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSaveValuesError_Text, Resources.Resources.Lic_MsgSaveValues_Caption, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        Catch ex As Exception
            ' Throw with no operand re-raises the original exception with its stack trace, so a
            ' write error reaches the caller as an exception rather than as a False result.
            Throw
        End Try

    End Function


    Public Shared Function DataFromServer(ByVal Ident As String) As DataLicenceItem

        ' Passes the identifier straight to CsLicenceUtils, with no check or message here.
        Return CsLicenceUtils.GetDataFromServeur(Ident)


    End Function

    ''' <summary>
    ''' Returns True only when the SMTP send succeeds. Every other path reaches End Function and
    ''' yields the default False, including the Outlook branch and the caught-exception branch.
    ''' </summary>
    Public Shared Function SendMailRequestCode(ByVal MailBody As String,
                                               ByVal FileAttachement As String,
                                               ByVal Data As DataLicenceItem,
                                               ByVal UseSmtpMail As Boolean) As Boolean

        Try

            ' When FileInUse flags the attachment, the user chooses between sending without it and
            ' cancelling. No is the default button, so pressing Enter cancels.
            If FileInUse(FileAttachement) Then
                If Windows.Forms.MessageBox.Show(
                            "Le Fichier attaché : <" & FileAttachement & "> n'existe pas ou est en cours d'utilisation" & vbCrLf & vbCrLf &
                            "Voulez-vous quand même envoyer le message sans ce fichier ?.",
                            "Fichier attaché invalide",
                            Windows.Forms.MessageBoxButtons.YesNo,
                            MessageBoxIcon.Warning,
                            MessageBoxDefaultButton.Button2) = System.Windows.Forms.DialogResult.Yes Then

                    ' Clearing the path lets the Outlook send go ahead without an attachment; the
                    ' SMTP branch never reads this parameter.
                    FileAttachement = String.Empty
                Else
                    Return False
                End If

            End If

            If UseSmtpMail Then
                ' Not around three And-joined tests means SMTP is attempted when any one of
                ' server, user or password is non-empty. The missing-settings warning appears only
                ' when all three are empty.
                If Not (Data.ServerName = String.Empty And Data.UserName = String.Empty And Data.PassWord = String.Empty) Then
                    If SendSmtpMail(Resources.Resources.Lic_SendMail_Subject, MailBody, Data) Then
                        System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSendMail_Text, Resources.Resources.Lic_MsgSendMail_Caption, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                        Return True
                    Else
                        System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSendMail_SMTP_Text1 & vbCrLf & vbCrLf & Resources.Resources.Lic_MsgSendMail_SMTP_Text2, "Licence", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                Else
                    System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_Msg_ParameterSmtp_Null_Text1 & vbCrLf & Resources.Resources.Lic_Msg_ParameterSmtp_Null_Text2, "Paramètres SMTP", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Warning)
                End If
            Else
                ' If OutlookInstalled returns False, the function shows nothing and returns False.
                If OutlookInstalled() Then
                    ' Outlook takes the recipient, the sender and the attachment, while
                    ' SendSmtpMail receives only the subject, the body and Data.
                    If SendOutLookMail(Resources.Resources.Lic_SendMail_Subject, MailBody, Data.EmailRequestCode, Data.SendFrom, FileAttachement) Then
                        System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSendMail_Text, Resources.Resources.Lic_MsgSendMail_Caption, Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)
                    Else
                        System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSendMail_Outlook_Text1 & vbCrLf & vbCrLf & Resources.Resources.Lic_MsgSendMail_Outlook_Text2, "Licence", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
                    End If
                End If


            End If

        Catch ex As Exception
            ' Catches errors from the attachment check and from the Outlook calls; SendSmtpMail
            ' catches its own errors and shows its own message.
            System.Windows.Forms.MessageBox.Show(Resources.Resources.Lic_MsgSendMail_Error_Text & vbCrLf &
                                             Resources.Resources.Lic_MsgSendMail_Error_Caption & vbCrLf &
                                             ex.Message, "Licence", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)

        End Try

    End Function

    ''' <summary>
    ''' Sends a plain-text message from Datas.SendFrom to Datas.EmailRequestCode, using the server,
    ''' credentials and port held in Datas. Any exception is shown in a message box and the function
    ''' returns False, after which SendMailRequestCode shows its own SMTP failure message as well.
    ''' </summary>
    Private Shared Function SendSmtpMail(ByVal Subject As String, ByVal MailBody As String, ByVal Datas As DataLicenceItem) As Boolean
        Dim oMail As SmtpMail, oServer As SmtpServer, oSmtp As SmtpClient
        Try
            oMail = New SmtpMail("YOUR-EASENDMAIL-LICENSE-CODE") With {
                .From = Datas.SendFrom,
                .To = Datas.EmailRequestCode,
                .Subject = Subject,
                .TextBody = MailBody
            }
            oServer = New SmtpServer(Datas.ServerName) With {
                .User = Datas.UserName,
                .Password = Datas.PassWord,
                .ConnectType = Datas.Security,
                .Port = Datas.Port
            }

            oServer.ConnectType = SmtpConnectType.ConnectSSLAuto
            oSmtp = New SmtpClient()
            ' A failure here throws into the Catch below, so Return True is reached only after
            ' SendMail completes.
            oSmtp.SendMail(oServer, oMail)

            Return True

        Catch ex As Exception
            Windows.Forms.MessageBox.Show("Une erreur c'est produite lors de l'envoi d'un couriel !." & vbCrLf & ex.Message, "SendSmtpMail", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Error)
        End Try
    End Function

    Private Shared Function Send365Email(ByVal SendTo As String, ByVal Subject As String, ByVal MailBody As String) As Boolean
        Dim oMail As SmtpMail, oSmtp As SmtpClient
        Try
            oMail = New SmtpMail("YOUR-EASENDMAIL-LICENSE-CODE") With {
                .From = "code.request@licensing.example",
                .To = SendTo,
                .Subject = Subject,
                .TextBody = MailBody
            }
            Dim ServerSmtp As SmtpServer = New SmtpServer("smtp.office365.com") With {
                .User = "code.request@licensing.example",
                .Password = "YOUR-SMTP-PASSWORD",
                .Port = 587
                }

            ServerSmtp.ConnectType = SmtpConnectType.ConnectSSLAuto
            oSmtp = New SmtpClient()
            oSmtp.SendMail(ServerSmtp, oMail)

        Catch ex As Exception
        End Try

    End Function
    Private Shared Function IsValidFileAttachement(ByRef FileAttachement As String) As Boolean

        Return Not FileInUse(FileAttachement)


    End Function

    ''' <summary>
    ''' Starts from the caller's path only if that path is non-empty and the file exists, then takes
    ''' FindFileAttachement's result whenever it differs. Because Option Compare Text ignores case,
    ''' the caller's path survives only when it matches the found path apart from letter case. For
    ''' example, a lower-case caller path and an upper-case found path that are otherwise equal
    ''' return the caller's casing.
    ''' </summary>
    Public Shared Function GetFileAttachement(ByVal FileAttachement As String) As String

        Dim Returning = String.Empty
        If FileAttachement <> String.Empty Then
            If IO.File.Exists(FileAttachement) Then
                Returning = FileAttachement
            End If
        End If
        Dim AttFound = FindFileAttachement()
        If AttFound <> Returning Then
            Returning = AttFound
        End If
        Return Returning
    End Function

    ''' <summary>
    ''' Builds assembly information from the assembly that contains this code, and shows the About
    ''' window modally over Owner with the licence-manager button disabled.
    ''' </summary>
    Public Shared Sub About(ByVal Owner As Window, ByVal LicenceManager As CsLicenceManager)

        Dim ParentAssembyInfo As AssemblyInfo
        Dim ParentAssemby As Assembly
        ParentAssemby = Reflection.Assembly.GetExecutingAssembly
        ParentAssembyInfo = New AssemblyInfo(ParentAssemby)
        Dim fen = New AboutGravity(LicenceManager, False, GetAddInVersion(), True) With {
                .ApplicationTitle = String.Empty,
                .ParentAssembyInfos = ParentAssembyInfo,
                .EnabledBtnLicenseManager = False,
                .Owner = Owner
            }
        fen.ShowDialog()
    End Sub
    ''' <summary>
    ''' Builds a diagnostic text covering the trial dates, identifiers, licence and add-in types,
    ''' stored keys, generated keys and key validity flags. Each value goes on its own line, blank
    ''' lines separate the groups, and the whole text is shown in a single message box.
    ''' </summary>
    Public Shared Sub InfoLicence(ByVal LicenceManager As CsLicenceManager)

        Dim Data As DataLicenceItem = LicenceManager.DataLicence
        Dim strB As New System.Text.StringBuilder()

        strB.Append("Infos Licence :")
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)
        strB.Append(String.Format("Date Installation : {0}", LicenceManager.GetInstallDate.ToShortDateString))
        strB.Append(vbCrLf)
        ' The trial end shown here is computed as the install date plus 30 days, whereas the
        ' remaining-days line comes from GetEndOfTrialDays. For an installation on day D, this
        ' line shows day D+30.
        strB.Append(String.Format("Fin de la période d'essais : {0}", LicenceManager.GetInstallDate.AddDays(30).ToShortDateString))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Nombre de jours restants de la période d'essais : {0} jour(s)", LicenceManager.GetEndOfTrialDays))
        strB.Append(vbCrLf)
        ' ToShortDateString formats the date in the current culture's short date pattern.
        strB.Append(String.Format("Date Echeance : {0}", Data.DateEcheance.ToShortDateString))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)
        strB.Append(String.Format("GuidId : {0}", LicenceManager.GetGuidId))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Use GuidId : {0}", LicenceManager.UseGuidIdent))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)
        strB.Append(String.Format("Type Licence : {0}", LicenceManager.TypeLicence))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Type Addin: {0}", LicenceManager.TypeAddin))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)
        strB.Append(String.Format("IdentHold : {0}", LicenceManager.IdentHold))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Ident: {0}", LicenceManager.Ident))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Ident Valide: {0}", LicenceManager.IdentValid))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)

        strB.Append(String.Format("Data Licence Detected : {0}", LicenceManager.DataLicenceDetected))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)

        strB.Append(String.Format("Key_1 : {0}", Data.Key_1))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_2 : {0}", Data.Key_2))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_3 : {0}", Data.Key_3))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_4 : {0}", Data.Key_4))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_5 : {0}", Data.Key_5))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)

        strB.Append(String.Format("KeyGen_1 : {0}", Data.KeyGen_1))
        strB.Append(vbCrLf)
        strB.Append(String.Format("KeyGen_2 : {0}", Data.KeyGen_2))
        strB.Append(vbCrLf)
        strB.Append(String.Format("KeyGen_3 : {0}", Data.KeyGen_3))
        strB.Append(vbCrLf)
        strB.Append(String.Format("KeyGen_4 : {0}", Data.KeyGen_4))
        strB.Append(vbCrLf)
        strB.Append(String.Format("KeyGen_5 : {0}", Data.KeyGen_5))
        strB.Append(vbCrLf)
        strB.Append(vbCrLf)

        strB.Append(String.Format("Key_1 Valide : {0}", LicenceManager.Key_1_Valide))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_2 Valide : {0}", LicenceManager.Key_2_Valide))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_3 Valide : {0}", LicenceManager.Key_3_Valide))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_4 Valide : {0}", LicenceManager.Key_4_Valide))
        strB.Append(vbCrLf)
        strB.Append(String.Format("Key_5 Valide : {0}", LicenceManager.Key_5_Valide))
        strB.Append(vbCrLf)


        System.Windows.Forms.MessageBox.Show(strB.ToString, "Infos Licence", Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information)

    End Sub

End Class
End Namespace
