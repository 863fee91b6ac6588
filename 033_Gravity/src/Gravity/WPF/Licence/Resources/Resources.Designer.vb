Namespace Gravity.WPF.Licence.Resources
    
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
        '''  Looks up a localized string similar to About : Nouvelle Titre.
        '''</summary>
        Public Shared ReadOnly Property About_ApplicationTitle() As String
            Get
                Return ResourceManager.GetString("About_ApplicationTitle", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Conditions de licence.
        '''</summary>
        Public Shared ReadOnly Property About_Btn_GestLic() As String
            Get
                Return ResourceManager.GetString("About_Btn_GestLic", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Référence.
        '''</summary>
        Public Shared ReadOnly Property About_BtnAbout_Content() As String
            Get
                Return ResourceManager.GetString("About_BtnAbout_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to version locale de la bibliothèque Gravity .
        '''</summary>
        Public Shared ReadOnly Property About_BtnAbout_ToolTip() As String
            Get
                Return ResourceManager.GetString("About_BtnAbout_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ...
        '''</summary>
        Public Shared ReadOnly Property About_BtnHyperLink_Content() As String
            Get
                Return ResourceManager.GetString("About_BtnHyperLink_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valider.
        '''</summary>
        Public Shared ReadOnly Property About_BtnLicense_Content() As String
            Get
                Return ResourceManager.GetString("About_BtnLicense_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to RAZ de la clé de licence.
        '''</summary>
        Public Shared ReadOnly Property About_BtnLicense_ToolTip() As String
            Get
                Return ResourceManager.GetString("About_BtnLicense_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fin dabonnement.
        '''</summary>
        Public Shared ReadOnly Property About_CkEndOfEcheance() As String
            Get
                Return ResourceManager.GetString("About_CkEndOfEcheance", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ADDIN Version :.
        '''</summary>
        Public Shared ReadOnly Property About_LblAddInVersion_Content() As String
            Get
                Return ResourceManager.GetString("About_LblAddInVersion_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version de build :.
        '''</summary>
        Public Shared ReadOnly Property About_LblBuildVersion_Content() As String
            Get
                Return ResourceManager.GetString("About_LblBuildVersion_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copyright © 2010-2026 Tous droits reservés..
        '''</summary>
        Public Shared ReadOnly Property About_LblCopyright_Content() As String
            Get
                Return ResourceManager.GetString("About_LblCopyright_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version du moteur Gravity :.
        '''</summary>
        Public Shared ReadOnly Property About_LblGravityVersion_Content() As String
            Get
                Return ResourceManager.GetString("About_LblGravityVersion_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to About_LblLicenseDetail.Content.
        '''</summary>
        Public Shared ReadOnly Property About_LblLicenseDetail_Content() As String
            Get
                Return ResourceManager.GetString("About_LblLicenseDetail_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ADDIN Gravity:.
        '''</summary>
        Public Shared ReadOnly Property About_LblProductName_Content() As String
            Get
                Return ResourceManager.GetString("About_LblProductName_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to About_LblTitle.Content.
        '''</summary>
        Public Shared ReadOnly Property About_LblTitle_Content() As String
            Get
                Return ResourceManager.GetString("About_LblTitle_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ADDIN Gravity RŽvit.
        '''</summary>
        Public Shared ReadOnly Property About_ProductName() As String
            Get
                Return ResourceManager.GetString("About_ProductName", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  : Gravity.
        '''</summary>
        Public Shared ReadOnly Property About_Title() As String
            Get
                Return ResourceManager.GetString("About_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A propos : Gravity.
        '''</summary>
        Public Shared ReadOnly Property About_Titlede() As String
            Get
                Return ResourceManager.GetString("About_Titlede", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 25.02.14.5529.
        '''</summary>
        Public Shared ReadOnly Property BuildVersion0() As String
            Get
                Return ResourceManager.GetString("BuildVersion0", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valider.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnApply_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnApply_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valide les valeurs saisies pour la fenetre.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnApply_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnApply_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valide les valeurs saisies pour la fenetre et la ferme.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnAppyClose_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnAppyClose_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Annuler.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnCancel_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnCancel_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Annuler les valeurs saisies.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnCancel_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnCancel_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fermer.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnClose_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnClose_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ferme la fenetre.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnClose_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnClose_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copier.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnCopy_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnCopy_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valider.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnOk_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnOk_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valide la fenetre.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnOk_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnOk_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rafraichir.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnRefresh_Content() As String
            Get
                Return ResourceManager.GetString("Com_BtnRefresh_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Rafraichir.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnRefresh_ToolTip() As String
            Get
                Return ResourceManager.GetString("Com_BtnRefresh_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to .
        '''</summary>
        Public Shared ReadOnly Property Com_Status_Empty() As String
            Get
                Return ResourceManager.GetString("Com_Status_Empty", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Diaglogue de sélection des objets revit ..
        '''</summary>
        Public Shared ReadOnly Property Dlg_Dialog_Status() As String
            Get
                Return ResourceManager.GetString("Dlg_Dialog_Status", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gestionnaire de dialog : Sélection d&apos;élement.
        '''</summary>
        Public Shared ReadOnly Property Dlg_Dialog_Title() As String
            Get
                Return ResourceManager.GetString("Dlg_Dialog_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity® est marque déposée.
        '''</summary>
        Public Shared ReadOnly Property Gravity_Trademark() As String
            Get
                Return ResourceManager.GetString("Gravity_Trademark", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 25.02.14.
        '''</summary>
        Public Shared ReadOnly Property GravityVersion() As String
            Get
                Return ResourceManager.GetString("GravityVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ADDIN Gravity&apos;s For Revit.
        '''</summary>
        Public Shared ReadOnly Property Lang_Language_Title() As String
            Get
                Return ResourceManager.GetString("Lang_Language_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Sélectionnez votre language: Français.
        '''</summary>
        Public Shared ReadOnly Property Lang_Status_SelectLang() As String
            Get
                Return ResourceManager.GetString("Lang_Status_SelectLang", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to A propos:.
        '''</summary>
        Public Shared ReadOnly Property Lic_About() As String
            Get
                Return ResourceManager.GetString("Lic_About", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Connexion au serveur Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_AC() As String
            Get
                Return ResourceManager.GetString("Lic_AC", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version ADDIN: .
        '''</summary>
        Public Shared ReadOnly Property Lic_AddInVersion() As String
            Get
                Return ResourceManager.GetString("Lic_AddInVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnAttachFile_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnAttachFile_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copy Mail.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnCopieMessage_Content() As String
            Get
                Return ResourceManager.GetString("Lic_BtnCopieMessage_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copy.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnCopy_Content() As String
            Get
                Return ResourceManager.GetString("Lic_BtnCopy_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copier le contenu du tableau dans le presse papier.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnCopy_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnCopy_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copier.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnCopyIdent_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnCopyIdent_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoyer.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnEmailRequest_Content() As String
            Get
                Return ResourceManager.GetString("Lic_BtnEmailRequest_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoye e.mail de remarque et de demande.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnEmailRequest_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnEmailRequest_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoyer le code.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnEmailRequestCode_Content() As String
            Get
                Return ResourceManager.GetString("Lic_BtnEmailRequestCode_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Generer le code et l&apos;envoyer par e.mail.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnEmailRequestCode_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnEmailRequestCode_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey1_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey1_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to  Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey1_ToolTip1() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey1_ToolTip1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey2_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey2_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey3_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey3_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey4_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey4_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Coller.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnPasteKey5_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnPasteKey5_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnServeur_Content() As String
            Get
                Return ResourceManager.GetString("Lic_BtnServeur_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Check avec serveur Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_BtnServeur_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_BtnServeur_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version du build: .
        '''</summary>
        Public Shared ReadOnly Property Lic_BuildVersion() As String
            Get
                Return ResourceManager.GetString("Lic_BuildVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Permet d&apos;afficher le choix du port: 587 ou 27.
        '''</summary>
        Public Shared ReadOnly Property Lic_CbPort_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_CbPort_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Permet d&apos;afficher le choix de technologie de communication avec le serveur SMTP: Starttls ou Ssl.
        '''</summary>
        Public Shared ReadOnly Property Lic_CbSecurityMethod_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_CbSecurityMethod_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Permet d&apos;afficher le choix du type de clé souhaité.
        '''</summary>
        Public Shared ReadOnly Property Lic_CbTypeCodeLicence_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_CbTypeCodeLicence_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Permet d&apos;afficher le choix du type de licence souhaitée.
        '''</summary>
        Public Shared ReadOnly Property Lic_CbTypeLicence_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_CbTypeLicence_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Cocher cette case pour permettre l&apos;edition de la date.
        '''</summary>
        Public Shared ReadOnly Property Lic_ChpEcheance_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_ChpEcheance_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir une identification de type mail.
        '''</summary>
        Public Shared ReadOnly Property Lic_ChpIdent_TooTip() As String
            Get
                Return ResourceManager.GetString("Lic_ChpIdent_TooTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir le nom du ordinateur ou le nom du serveur en respectant la casse.
        '''</summary>
        Public Shared ReadOnly Property Lic_ChpServerName_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_ChpServerName_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Analyser que le registre.
        '''</summary>
        Public Shared ReadOnly Property Lic_CkJustLookRegistre_Content() As String
            Get
                Return ResourceManager.GetString("Lic_CkJustLookRegistre_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoyer avec serveur.
        '''</summary>
        Public Shared ReadOnly Property Lic_CkUseSmtpMail_Content() As String
            Get
                Return ResourceManager.GetString("Lic_CkUseSmtpMail_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoie du mail via votre serveur.
        '''</summary>
        Public Shared ReadOnly Property Lic_CkUseSmtpMail_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_CkUseSmtpMail_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Inconnue.
        '''</summary>
        Public Shared ReadOnly Property Lic_Com_Inconnue() As String
            Get
                Return ResourceManager.GetString("Lic_Com_Inconnue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Echéance dabonnement:.
        '''</summary>
        Public Shared ReadOnly Property Lic_EchéanceSouscription() As String
            Get
                Return ResourceManager.GetString("Lic_EchéanceSouscription", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Expiration.
        '''</summary>
        Public Shared ReadOnly Property Lic_Expiration() As String
            Get
                Return ResourceManager.GetString("Lic_Expiration", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Expire.
        '''</summary>
        Public Shared ReadOnly Property Lic_Expire() As String
            Get
                Return ResourceManager.GetString("Lic_Expire", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Expire le: .
        '''</summary>
        Public Shared ReadOnly Property Lic_Expire_Le() As String
            Get
                Return ResourceManager.GetString("Lic_Expire_Le", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_Gravity() As String
            Get
                Return ResourceManager.GetString("Lic_Gravity", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity® est marque déposée.
        '''</summary>
        Public Shared ReadOnly Property Lic_Gravity_Trademark() As String
            Get
                Return ResourceManager.GetString("Lic_Gravity_Trademark", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version Gravity: .
        '''</summary>
        Public Shared ReadOnly Property Lic_GravityVersion() As String
            Get
                Return ResourceManager.GetString("Lic_GravityVersion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Logiciel Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_GrbCodes_Header() As String
            Get
                Return ResourceManager.GetString("Lic_GrbCodes_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_GrbLicence_Header() As String
            Get
                Return ResourceManager.GetString("Lic_GrbLicence_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Jours.
        '''</summary>
        Public Shared ReadOnly Property Lic_Jours() As String
            Get
                Return ResourceManager.GetString("Lic_Jours", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir la clé 1.
        '''</summary>
        Public Shared ReadOnly Property Lic_Key1_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_Key1_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir la clé 2.
        '''</summary>
        Public Shared ReadOnly Property Lic_Key2_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_Key2_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir la clé 3.
        '''</summary>
        Public Shared ReadOnly Property Lic_Key3_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_Key3_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir la clé 4.
        '''</summary>
        Public Shared ReadOnly Property Lic_Key4_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_Key4_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Veuillez saisir la clé 5.
        '''</summary>
        Public Shared ReadOnly Property Lic_Key5_ToolTip() As String
            Get
                Return ResourceManager.GetString("Lic_Key5_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Adresse: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblAdresse_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblAdresse_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ajouter un fichier (Capture ecran ,Image...) &lt;CTRL+V&gt;.
        '''</summary>
        Public Shared ReadOnly Property Lic_LblAttachFile_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblAttachFile_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Code postal: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblCodePostal_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblCodePostal_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to E.mail: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblEmail_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblEmail_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Echéance: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblEndDate_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblEndDate_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Entreprise: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblEntreprise_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblEntreprise_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblErrorDisplay_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblErrorDisplay_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Identification: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblIdent_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblIdent_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Mobile: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblMobile_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblMobile_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nom: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblNom_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblNom_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Mot de passe: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblPassword_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblPassword_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Port: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblPort_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblPort_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Prénom: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblPrenom_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblPrenom_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to           Votre r├®ponse: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblRemEmail_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblRemEmail_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Code de requete: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblRequestCode_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblRequestCode_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Méthode de sécurité: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblSecurityMethod_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblSecurityMethod_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nom  du serveur: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblServerName_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblServerName_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Tel: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblTel_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblTel_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type de clé: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblTypeCode_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblTypeCode_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type de licence: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblTypeLicence_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblTypeLicence_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Nom d&apos;utilisateur: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblUserName_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblUserName_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to ville: .
        '''</summary>
        Public Shared ReadOnly Property Lic_LblVille_Content() As String
            Get
                Return ResourceManager.GetString("Lic_LblVille_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence: .
        '''</summary>
        Public Shared ReadOnly Property Lic_Licence() As String
            Get
                Return ResourceManager.GetString("Lic_Licence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence expirée.
        '''</summary>
        Public Shared ReadOnly Property Lic_LicenceExpirée() As String
            Get
                Return ResourceManager.GetString("Lic_LicenceExpirée", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence invalide.
        '''</summary>
        Public Shared ReadOnly Property Lic_LicenceInvalide() As String
            Get
                Return ResourceManager.GetString("Lic_LicenceInvalide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Parameter SMTP is null. Can&apos;t to send this email.
        '''</summary>
        Public Shared ReadOnly Property Lic_Msg_ParameterSmtp_Null_Text1() As String
            Get
                Return ResourceManager.GetString("Lic_Msg_ParameterSmtp_Null_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Parameter SMTP is null. Can&apos;t to send this email.
        '''</summary>
        Public Shared ReadOnly Property Lic_Msg_ParameterSmtp_Null_Text2() As String
            Get
                Return ResourceManager.GetString("Lic_Msg_ParameterSmtp_Null_Text2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Effacer.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgClear_Btn_Content() As String
            Get
                Return ResourceManager.GetString("Lic_MsgClear_Btn_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Efface le contenu de la sélection.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgClear_Btn_ToolType() As String
            Get
                Return ResourceManager.GetString("Lic_MsgClear_Btn_ToolType", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Update code licence.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgCodesUpdated_Caption() As String
            Get
                Return ResourceManager.GetString("Lic_MsgCodesUpdated_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Code(s) de licence mis à jour.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgCodesUpdated_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgCodesUpdated_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Code(s) de licence mis à jour et enregistrés.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgCodesUpdatedAndSaved_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgCodesUpdatedAndSaved_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Saisie du code.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSaveValues_Caption() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSaveValues_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 
        '''Souhaitez vous sauvegarder ce code ?
        '''.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSaveValues_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSaveValues_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur lors de la sauvegade des valeurs de licence dans le registre.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSaveValuesError_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSaveValuesError_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Envoie de code .
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Caption() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le mail a été envoyé avec succès.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_EmailSent() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_EmailSent", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to eMail.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Error_Caption() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Error_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur lors de l&apos;envoi de l&apos;email: 
        '''.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Error_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Error_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity est votre association de services informatiques de proximité, qui assure la maintenance, la réparation...
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Outlook_Text1() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Outlook_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Code licence:
        ''' </summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Outlook_Text2() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Outlook_Text2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Merci d&apos;avance..
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Outlook_Text3() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Outlook_Text3", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Votre code a correctement été envoyé. Support(s) le traitera et vous le retournera après validation par service commerciale.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_SMTP_Text1() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_SMTP_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Merci..
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_SMTP_Text2() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_SMTP_Text2", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 
        '''Vous avez la possibilité de consulter votre logiciel de messagerie favoris afin d&apos;avoir un support ciblé pour votre problématique!
        '''
        '''En demandant ce support par mail, vous bénificierez  des clés de licences et/ou une prolongation du mode essais offert. 
        '''
        '''Aucune information n&apos;est transmise à des tiers.
        '''
        '''Voulez vous rédiger un message par mail?.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgSendMail_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgSendMail_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Serveur licence non trouvé.
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgServerLicenceNotFound_Caption() As String
            Get
                Return ResourceManager.GetString("Lic_MsgServerLicenceNotFound_Caption", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Le service de licence Gravity est injoignable.
        '''Il pourrait être hors ligne ou inaccessible pour le moment..
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgServerLicenceNotFound_Text() As String
            Get
                Return ResourceManager.GetString("Lic_MsgServerLicenceNotFound_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to 
        '''Service licence non disponible.
        '''
        '''Nous avons activé un code préventif. 
        '''
        '''Votre abonnement actuel sera  prolongé de 30 jours.
        '''
        '''Nous restons à votre disposition pour toute question technique..
        '''</summary>
        Public Shared ReadOnly Property Lic_MsgServerLicenceNotFound_Text1() As String
            Get
                Return ResourceManager.GetString("Lic_MsgServerLicenceNotFound_Text1", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Non valide.
        '''</summary>
        Public Shared ReadOnly Property Lic_NonValide() As String
            Get
                Return ResourceManager.GetString("Lic_NonValide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Reste: .
        '''</summary>
        Public Shared ReadOnly Property Lic_Reste() As String
            Get
                Return ResourceManager.GetString("Lic_Reste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Addin Gravity's   &apos;pour Revit.
        '''</summary>
        Public Shared ReadOnly Property Lic_RevitGravityAddIn() As String
            Get
                Return ResourceManager.GetString("Lic_RevitGravityAddIn", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity.
        '''</summary>
        Public Shared ReadOnly Property Lic_RGY() As String
            Get
                Return ResourceManager.GetString("Lic_RGY", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity Code ($Type$).
        '''</summary>
        Public Shared ReadOnly Property Lic_SendMail_Subject() As String
            Get
                Return ResourceManager.GetString("Lic_SendMail_Subject", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity Debug.
        '''</summary>
        Public Shared ReadOnly Property Lic_TabDebug_Header() As String
            Get
                Return ResourceManager.GetString("Lic_TabDebug_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity messagerie.
        '''</summary>
        Public Shared ReadOnly Property Lic_TabMessagerie_Header() As String
            Get
                Return ResourceManager.GetString("Lic_TabMessagerie_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity Profile.
        '''</summary>
        Public Shared ReadOnly Property Lic_TabProfile_Header() As String
            Get
                Return ResourceManager.GetString("Lic_TabProfile_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity SMTP.
        '''</summary>
        Public Shared ReadOnly Property Lic_TabSmtp_Header() As String
            Get
                Return ResourceManager.GetString("Lic_TabSmtp_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity Status.
        '''</summary>
        Public Shared ReadOnly Property Lic_TabStatusMessage_Header() As String
            Get
                Return ResourceManager.GetString("Lic_TabStatusMessage_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Adresse de la société].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Adresse() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Adresse", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Adresse mail].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_AdresseEmail() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_AdresseEmail", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Code Postal.
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_CodePostal() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_CodePostal", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Nom de l&apos;entreprise].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Entreprise() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Entreprise", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Identification].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Ident() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Ident", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Nom].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Nom() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Nom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Numéro de portable].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_NoMobile() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_NoMobile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Numéro de ligne fixe].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_NoTel() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_NoTel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Prénom].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Prenom() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Prenom", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Remarque].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Remarque() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Remarque", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Code requete modifié ].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_RequestCode() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_RequestCode", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to [Ville].
        '''</summary>
        Public Shared ReadOnly Property Lic_TxtMailBody_Ville() As String
            Get
                Return ResourceManager.GetString("Lic_TxtMailBody_Ville", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valide jusqu&apos;à.
        '''</summary>
        Public Shared ReadOnly Property Lic_ValideFixe() As String
            Get
                Return ResourceManager.GetString("Lic_ValideFixe", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Valide jusqu&apos;à: .
        '''</summary>
        Public Shared ReadOnly Property Lic_ValideLocation() As String
            Get
                Return ResourceManager.GetString("Lic_ValideLocation", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version essais.
        '''</summary>
        Public Shared ReadOnly Property Lic_VersionEssais() As String
            Get
                Return ResourceManager.GetString("Lic_VersionEssais", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Version essais: .
        '''</summary>
        Public Shared ReadOnly Property Lic_VersionEssais_Reste() As String
            Get
                Return ResourceManager.GetString("Lic_VersionEssais_Reste", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Copier Tout.
        '''</summary>
        Public Shared ReadOnly Property MainLicence_BtnCopy_ToolTip() As String
            Get
                Return ResourceManager.GetString("MainLicence_BtnCopy_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Date incorrect..
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_DateInvalide() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_DateInvalide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Echéance incorrect, Merci de contacter le support pour renouveller votre abonnement..
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_EcheanceDateInvalide() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_EcheanceDateInvalide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Echéance d&apos;abonnement invalide.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_EcheanceDateInvalide_Capion() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_EcheanceDateInvalide_Capion", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Erreur de lecture des données du serveur SMTP.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_ErrorInfosDeskop() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_ErrorInfosDeskop", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Recherche de licence encour....
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_FindLicence() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_FindLicence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Clé invalide..
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_KeyNotValide() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_KeyNotValide", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence trouvée et ajoutée au registre(Fichier).
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_LicDetectedFromFile() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_LicDetectedFromFile", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence trouvée dans le registre.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_LicDetectedFromRegistry() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_LicDetectedFromRegistry", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Licence trouvée depuis le serveur et ajoutée au registre.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_LicDetectedFromServer() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_LicDetectedFromServer", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aucune coonextion Internet disponible.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_NotConnectionInternet() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_NotConnectionInternet", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Aucune licence trouvée..
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_NotDetectLicence() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_NotDetectLicence", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type de clé invalide.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_TypeCodeLicenceInvalid() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_TypeCodeLicenceInvalid", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Type de licence invalide.
        '''</summary>
        Public Shared ReadOnly Property Manager_Msg_TypeLicenceInvalid() As String
            Get
                Return ResourceManager.GetString("Manager_Msg_TypeLicenceInvalid", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
