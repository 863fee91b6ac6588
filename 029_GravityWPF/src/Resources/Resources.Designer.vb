Namespace Gravity.WPF.Resources
    
    '''<summary>
    '''  Une classe de ressource fortement typée destinée, entre autres, à la consultation des chaînes localisées.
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
        '''  Retourne l'instance ResourceManager mise en cache utilisée par cette classe.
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
        '''  Remplace la propriété CurrentUICulture du thread actuel pour toutes
        '''  les recherches de ressources à l'aide de cette classe de ressource fortement typée.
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
        '''  Recherche une chaîne localisée semblable à Générer le tableau des dimensions.
        '''</summary>
        Public Shared ReadOnly Property Btn_TableDimGaz_ToolTip() As String
            Get
                Return ResourceManager.GetString("Btn_TableDimGaz_ToolTip", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chargement...
        '''</summary>
        Public Shared ReadOnly Property Cls_NumericDialog_Status_Text() As String
            Get
                Return ResourceManager.GetString("Cls_NumericDialog_Status_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Aucune valeur n&apos;a été entrée.
        '''</summary>
        Public Shared ReadOnly Property Cls_Validation_Rule_Msg_EmptyValue() As String
            Get
                Return ResourceManager.GetString("Cls_Validation_Rule_Msg_EmptyValue", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Entrez un nombre entier.
        '''</summary>
        Public Shared ReadOnly Property Cls_Validation_Rule_Msg_EnterNumber() As String
            Get
                Return ResourceManager.GetString("Cls_Validation_Rule_Msg_EnterNumber", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Entrer un nombre entre {0} et {1}.
        '''</summary>
        Public Shared ReadOnly Property Cls_Validation_Rule_Msg_EnterNumber_Between() As String
            Get
                Return ResourceManager.GetString("Cls_Validation_Rule_Msg_EnterNumber_Between", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à &quot;{0}&quot; est un caractère illégal.
        '''</summary>
        Public Shared ReadOnly Property Cls_Validation_Rule_Msg_IllegalCharacter() As String
            Get
                Return ResourceManager.GetString("Cls_Validation_Rule_Msg_IllegalCharacter", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Appliquer.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnApply() As String
            Get
                Return ResourceManager.GetString("Com_BtnApply", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Annuler.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnCancel() As String
            Get
                Return ResourceManager.GetString("Com_BtnCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fermer.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnClose() As String
            Get
                Return ResourceManager.GetString("Com_BtnClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Valider.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnOk() As String
            Get
                Return ResourceManager.GetString("Com_BtnOk", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property fr_CH() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("fr_CH", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property Inverse() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Inverse", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Changer de langage.
        '''</summary>
        Public Shared ReadOnly Property Lang_ChangeLanguage() As String
            Get
                Return ResourceManager.GetString("Lang_ChangeLanguage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Veuillez modifier et entrez la valeur des dimensions.
        '''</summary>
        Public Shared ReadOnly Property Lbl_EnterDim_Content() As String
            Get
                Return ResourceManager.GetString("Lbl_EnterDim_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Nom de la famille.
        '''</summary>
        Public Shared ReadOnly Property LstClamps_LwFamily_Lbl_Content() As String
            Get
                Return ResourceManager.GetString("LstClamps_LwFamily_Lbl_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à (ouverte).
        '''</summary>
        Public Shared ReadOnly Property LstClamps_LwSymbol_Col_Text_Content() As String
            Get
                Return ResourceManager.GetString("LstClamps_LwSymbol_Col_Text_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à [Text].
        '''</summary>
        Public Shared ReadOnly Property LstClamps_LwSymbol_Col_Text_Header() As String
            Get
                Return ResourceManager.GetString("LstClamps_LwSymbol_Col_Text_Header", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Symboles de la famille sélectionnée.
        '''</summary>
        Public Shared ReadOnly Property LstClamps_LwSymbol_Lbl_Content() As String
            Get
                Return ResourceManager.GetString("LstClamps_LwSymbol_Lbl_Content", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Sélectionnez et chargez un symbole.
        '''</summary>
        Public Shared ReadOnly Property LstClamps_Title() As String
            Get
                Return ResourceManager.GetString("LstClamps_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property OpenFolder() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("OpenFolder", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à &quot;{0}&quot; ou &quot;{1}&quot; est un caractère illégal.
        '''</summary>
        Public Shared ReadOnly Property Rule_CharIllegalOr() As String
            Get
                Return ResourceManager.GetString("Rule_CharIllegalOr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Entrer un nombre entre {0} et {1}.
        '''</summary>
        Public Shared ReadOnly Property Rule_EnterNumberBetween() As String
            Get
                Return ResourceManager.GetString("Rule_EnterNumberBetween", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une ressource localisée de type System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property Smile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Smile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Fenêtre de dialogue contenant les paramètres de dimensions.
        '''</summary>
        Public Shared ReadOnly Property Wnd_DimDlg_Title() As String
            Get
                Return ResourceManager.GetString("Wnd_DimDlg_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Chargement...
        '''</summary>
        Public Shared ReadOnly Property Wnd_DimGaz_Status_Text() As String
            Get
                Return ResourceManager.GetString("Wnd_DimGaz_Status_Text", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Recherche une chaîne localisée semblable à Tableau des dimensions.
        '''</summary>
        Public Shared ReadOnly Property Wnd_DimGaz_Title() As String
            Get
                Return ResourceManager.GetString("Wnd_DimGaz_Title", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
