Namespace Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Resources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        <Global.System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")>  _
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Public Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise à jour de la version de Gravity.
        '''</summary>
        Public Shared ReadOnly Property BtnDwn_Status_CtrlVersion() As String
            Get
                Return ResourceManager.GetString("BtnDwn_Status_CtrlVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Recherche de la version de Gravity.
        '''</summary>
        Public Shared ReadOnly Property BtnDwn_Status_FindInfosMaj() As String
            Get
                Return ResourceManager.GetString("BtnDwn_Status_FindInfosMaj", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer sur 2026 pour télécharger la version 2025.
        '''</summary>
        Public Shared ReadOnly Property Frm_Btn20XX_Content() As String
            Get
                Return ResourceManager.GetString("Frm_Btn20XX_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Quitter.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnClose_Content() As String
            Get
                Return ResourceManager.GetString("Frm_BtnClose_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fermer cette fenetre.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnClose_ToolTip() As String
            Get
                Return ResourceManager.GetString("Frm_BtnClose_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Télécharger.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnDownload_Content() As String
            Get
                Return ResourceManager.GetString("Frm_BtnDownload_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer pour télécharger et installer la mise à jour.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnDownLoad_ToolTip() As String
            Get
                Return ResourceManager.GetString("Frm_BtnDownLoad_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Rechercher.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnFind_Content() As String
            Get
                Return ResourceManager.GetString("Frm_BtnFind_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Recherche une mise à jour de Gravity pour cette version de Revit.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnFind_ToolTip() As String
            Get
                Return ResourceManager.GetString("Frm_BtnFind_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Stopper.
        '''</summary>
        Public Shared ReadOnly Property Frm_BtnStop_Content() As String
            Get
                Return ResourceManager.GetString("Frm_BtnStop_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer pour télécharger et installer la mise à jour de la version 2025 de Gravity.
        '''</summary>
        Public Shared ReadOnly Property Frm_DownloadVersion2025_ToolTip() As String
            Get
                Return ResourceManager.GetString("Frm_DownloadVersion2025_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer pour rechercher une mise à jour de cette version de Gravity.
        '''</summary>
        Public Shared ReadOnly Property Frm_FindMaj_ToolTip() As String
            Get
                Return ResourceManager.GetString("Frm_FindMaj_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à   METTRE A JOUR GRAVITY REVIT .
        '''</summary>
        Public Shared ReadOnly Property Frm_GrpDownload_Text() As String
            Get
                Return ResourceManager.GetString("Frm_GrpDownload_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Entrer l&apos;identifiant Gravity Revit et cliquer sur rechercher.
        '''</summary>
        Public Shared ReadOnly Property Frm_LblIdent_Text() As String
            Get
                Return ResourceManager.GetString("Frm_LblIdent_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement :.
        '''</summary>
        Public Shared ReadOnly Property Frm_ProgressBar_Text() As String
            Get
                Return ResourceManager.GetString("Frm_ProgressBar_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Dialog Gravity Download Setup.
        '''</summary>
        Public Shared ReadOnly Property Frm_Title() As String
            Get
                Return ResourceManager.GetString("Frm_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à dll|*.*|Exe|*.exe.
        '''</summary>
        Public Shared ReadOnly Property FTP_Mail_DlgEmailFileAttachement_Filter() As String
            Get
                Return ResourceManager.GetString("FTP_Mail_DlgEmailFileAttachement_Filter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Infos aucun compte de messagerie défini sous Outlook.
        '''</summary>
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Caption() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucun compte de messagerie défini sous Outlook.
        '''</summary>
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Text1() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Avez-vous essayé de créer un compte de messagerie sortante sous Outlook ?.
        '''</summary>
        Public Shared ReadOnly Property FTP_Msg_SendMail_Account_Text2() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendMail_Account_Text2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur serveur MAIL SMTP.
        '''</summary>
        Public Shared ReadOnly Property FTP_Msg_SendSmtpMail_Error_Caption() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendSmtpMail_Error_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous devez charger Microsoft outlook sur cette machine..
        '''</summary>
        Public Shared ReadOnly Property FTP_Msg_SendSmtpMail_Error_Text1() As String
            Get
                Return ResourceManager.GetString("FTP_Msg_SendSmtpMail_Error_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity Test ftp Ok.
        '''</summary>
        Public Shared ReadOnly Property FTP_RevitGravityAddIn() As String
            Get
                Return ResourceManager.GetString("FTP_RevitGravityAddIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le serveur FTP n&apos;est pas connecté.
        '''</summary>
        Public Shared ReadOnly Property FtpClient_Msg_ConnectionError_Text() As String
            Get
                Return ResourceManager.GetString("FtpClient_Msg_ConnectionError_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Connexion au serveur.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_ConnectToServer_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ConnectToServer_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Licence trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_IdentFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_IdentFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Licence non trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_IdentNotFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_IdentNotFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fichier MDB identifiant trouvé.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_LicenceFileFound_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_LicenceFileFound_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Information Gravity.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Caption() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous ne possédez pas de licence de mise à jour pour cette version de Gravity..
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Text() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous ne poss&apos;dez pas de mise à jour pour cette version.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_Msg_LicenceFileError_Text1() As String
            Get
                Return ResourceManager.GetString("FtpConnect_Msg_LicenceFileError_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Serveur FTP connecté.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_ServerConnected_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnected_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur de connexion au serveur.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_ServerConnectionError_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnectionError_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Connexion serveur établie.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_ServerConnectionEstablished_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerConnectionEstablished_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Serveur FTP non connecté.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_ServerNotConnected_MsgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_ServerNotConnected_MsgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Données ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpConnect_StatusMessage_MasgEvent() As String
            Get
                Return ResourceManager.GetString("FtpConnect_StatusMessage_MasgEvent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Télécharger.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_BtnDownload_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_BtnDownload_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Rechercher.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_BtnFind_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_BtnFind_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Stopper.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_BtnStop_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_BtnStop_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous devez fermer cette fenetre pour installer une nouvelle version de Gravity.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_CloseWindowForInstall() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_CloseWindowForInstall", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_ConnectionError_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_ConnectionError_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Une erreur est survenue lors de la recherche de version.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_Error_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_Error_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Erreur serveur mail.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_Error_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_Error_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le serveur FTP ne contient pas de fichier XML pour récupérer la version à activer..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_GetXmlFileVersion_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_GetXmlFileVersion_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à      Une erreur est survenue lors du chargement du fichier XML.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_GetXmlFileVersion_Text1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_GetXmlFileVersion_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Calculez la version à activer..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_GetXmlFileVersion_Text2() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_GetXmlFileVersion_Text2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotIdent_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotIdent_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous n&apos;avez pas d&apos;identifiant correspondant à cette version de Gravity sur le serveur de mise à jour.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotIdent_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotIdent_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Merci de contacter Gravity .......
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotIdent_Text1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotIdent_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotMajAviable_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotMajAviable_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune mise à jour disponible.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotMajAviable_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotMajAviable_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Devez vous vous rendre forcément sur le site de Gravity ?.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_NotMajAviable_Text1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_NotMajAviable_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Revit.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_Revit_Txt() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_Revit_Txt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInIsUpToDate_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInIsUpToDate_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous possédez déjà la dernière version du logiciel Gravity..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInIsUpToDate_Txt() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInIsUpToDate_Txt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Bravo vous êtes à la page.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInIsUpToDate_Txt1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInIsUpToDate_Txt1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity ftp.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInUse_Caption() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInUse_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Autodesk revit est utilisé par Gravity..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInUse_Txt() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInUse_Txt", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fermer Autodesk revit dans le gestionnaire des tâches et redémarer.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_RevitInUse_Txt1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_RevitInUse_Txt1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Le module de tranfert de fichier a rencontré une erreur..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_TransfertError_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_TransfertError_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement de la version.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Msg_UploadVersion() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Msg_UploadVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à GRAVITY REVIT 2018 mise en production le 20/12/2017 n&apos;est pas disponible en téléchargement en version Ftp. Veuillez rendez vous sur le site de Gravity pour charger la version 2018 du logiciel..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_GravityNotAviable_Text() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_GravityNotAviable_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer ici pour quitter.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_ClickClose() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_ClickClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Cliquer sur rechercher pour tester une nouvelle version.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_ClickFind() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_ClickFind", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Suppression du cache.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DelTempFile() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DelTempFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Suppression du cache. Une erreur est survenue.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DelTempFileError() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DelTempFileError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement annulé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadCanceled() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadCanceled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement en erreur.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadError() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement terminé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadFinish() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadFinish", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement de Gravity REVIT.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadGravity() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadGravity", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Télechargement annulé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadGravityCanceled() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadGravityCanceled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement de la mise à jour.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownloadMaj() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownloadMaj", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à téléchargement de la mise à jour.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_DownLoadUpdate() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_DownLoadUpdate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Recherche licence sur le serveur.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_FindIdent() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_FindIdent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Licence trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_Ident() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_Ident", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous possédez déjà la dernière version du logiciel Gravity..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_IsUpdated() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_IsUpdated", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous devez vous connecter à internet pour activer un téléchargement.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotConnection() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotConnection", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fichier data  non trouvé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotData() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotData", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucun dossier ftp trouvé sur le serveur.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotFtpFolder() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotFtpFolder", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Licence non trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotIdent() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotIdent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune mise à jour disponible.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotMajAviable() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotMajAviable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Version non trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotSetupFile() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotSetupFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Pas de fichier de mise à jour trouvé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotUpdateFile() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotUpdateFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Version non trouvée.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotVersionError() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotVersionError", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fichier data xml non trouvé.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotXmlDataFile() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotXmlDataFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fichier xml non trouvé sur le serveur.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NotXmlFile() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NotXmlFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Pas de mise à jour disponible.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NoUpdateAviable() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NoUpdateAviable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous possédez déjà la dernière version du logiciel Gravity.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NoUpToDate() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NoUpToDate", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Vous êtes donc à date..
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_NoUpToDate1() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_NoUpToDate1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Version inconnue.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_UnknowVersion() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_UnknowVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Mise à jour disponible.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_UpdateAviable() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_UpdateAviable", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Téléchargement en erreur.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Status_Msg_UpdateCanceled() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Status_Msg_UpdateCanceled", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à GRAVITY REVIT.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Title_Main() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Title_Main", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à GRAVITY PCT.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Title_MainPct() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Title_MainPct", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Gravity REVIT.
        '''</summary>
        Public Shared ReadOnly Property FtpDwn_Title_VersionUnknow() As String
            Get
                Return ResourceManager.GetString("FtpDwn_Title_VersionUnknow", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
