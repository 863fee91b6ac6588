Option Strict On
Option Explicit On

Imports System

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
        '''  Looks up a localized string similar to contains one of the following illegal characters:  { ( &apos; , : , - , + , / , \ , * , x : &apos; } .
        '''</summary>
        Public Shared ReadOnly Property Cls_Rule_CharIllegalOr() As String
            Get
                Return ResourceManager.GetString("Cls_Rule_CharIllegalOr", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to entrez un chiffre entre {0} et {1}.
        '''</summary>
        Public Shared ReadOnly Property Cls_Rule_EnterNumberBetween() As String
            Get
                Return ResourceManager.GetString("Cls_Rule_EnterNumberBetween", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Appliquer.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnApply() As String
            Get
                Return ResourceManager.GetString("Com_BtnApply", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Annuler.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnCancel() As String
            Get
                Return ResourceManager.GetString("Com_BtnCancel", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Fermer.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnClose() As String
            Get
                Return ResourceManager.GetString("Com_BtnClose", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ok.
        '''</summary>
        Public Shared ReadOnly Property Com_BtnOk() As String
            Get
                Return ResourceManager.GetString("Com_BtnOk", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Ajouter une catégorie.
        '''</summary>
        Public Shared ReadOnly Property Dialog_Categorie_Title() As String
            Get
                Return ResourceManager.GetString("Dialog_Categorie_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gestion des catégories.
        '''</summary>
        Public Shared ReadOnly Property Dialog_ListCategorie_Title() As String
            Get
                Return ResourceManager.GetString("Dialog_ListCategorie_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Gravity.
        '''</summary>
        Public Shared ReadOnly Property Dialog_Title() As String
            Get
                Return ResourceManager.GetString("Dialog_Title", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Changer la langue.
        '''</summary>
        Public Shared ReadOnly Property Lang_ChangeLanguage() As String
            Get
                Return ResourceManager.GetString("Lang_ChangeLanguage", resourceCulture)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized string similar to Paramètres.
        '''</summary>
        Public Shared ReadOnly Property Settings_Title() As String
            Get
                Return ResourceManager.GetString("Settings_Title", resourceCulture)
            End Get
        End Property
        
        Public Shared ReadOnly Property Smile() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Smile", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        Public Shared ReadOnly Property Smile_N_32x32() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("Smile_N_32x32", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
    End Class
End Namespace
