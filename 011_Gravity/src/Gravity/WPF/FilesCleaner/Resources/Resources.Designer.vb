Option Strict On
Option Explicit On

Imports System

Namespace Gravity.WPF.FilesCleaner.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "18.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Public Class Resources
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New()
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
        '''  Looks up a localized resource of type System.Drawing.Bitmap.
        '''</summary>
        Public Shared ReadOnly Property AddFilter() As System.Drawing.Bitmap
            Get
                Dim obj As Object = ResourceManager.GetObject("AddFilter", resourceCulture)
                Return CType(obj,System.Drawing.Bitmap)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property Blank() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Blank", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property cdrom() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("cdrom", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property desktop() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("desktop", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property Filter() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("Filter", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property folderlarge() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("folderlarge", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property foldermedium() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("foldermedium", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property folderopensmall() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("folderopensmall", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property foldersmall() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("foldersmall", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property localdisc() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("localdisc", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property mycomputer() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("mycomputer", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property mydocuments() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("mydocuments", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property networkdrive() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("networkdrive", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property removabledrive() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("removabledrive", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
        
        '''<summary>
        '''  Looks up a localized resource of type System.Drawing.Icon similar to (Icône).
        '''</summary>
        Public Shared ReadOnly Property SSFilesCleaner() As System.Drawing.Icon
            Get
                Dim obj As Object = ResourceManager.GetObject("SSFilesCleaner", resourceCulture)
                Return CType(obj,System.Drawing.Icon)
            End Get
        End Property
    End Class
End Namespace
