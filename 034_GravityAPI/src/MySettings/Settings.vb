' Keeps a user-scoped size setting in the application's settings store, reached through one shared
' instance. Reads and writes go through the base class indexer under the key "ListSymbole_Size".
' When no value has been saved, the default of 400 by 530 is used.
Namespace MySettings
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "18.5.0.0")> _
Friend NotInheritable Class Settings
    Inherits Global.System.Configuration.ApplicationSettingsBase

    ''' <summary>
    ''' Synchronized wraps the instance so that several threads can share it.
    ''' </summary>
    Private Shared defaultInstance As Settings = CType(Global.System.Configuration.ApplicationSettingsBase.Synchronized(New Settings), Settings)

#Disable Warning IDE0079 ' La suppression de la suppression est inutile
#Disable Warning CA1726 ' Utiliser un nom de type paramètre qui correspond à System.Configuration.ApplicationSettingsBase
#Enable Warning IDE0079 ' La suppression de la suppression est inutile
    Public Shared ReadOnly Property [Default]() As Settings
        Get
            Return defaultInstance
        End Get
    End Property

    <Global.System.Configuration.UserScopedSettingAttribute(),
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),
     Global.System.Configuration.DefaultSettingValueAttribute("400, 530")>
    Public Property ListSymbole_Size() As Global.System.Drawing.Size
        Get
            ' The key string must match the property name, because the base class finds each
            ' setting by that name.
            Return CType(Me("ListSymbole_Size"), Global.System.Drawing.Size)
        End Get
        Set(value As Global.System.Drawing.Size)
            Me("ListSymbole_Size") = value
        End Set
    End Property
End Class
End Namespace
