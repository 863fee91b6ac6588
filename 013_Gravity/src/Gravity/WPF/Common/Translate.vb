Imports System.Windows.Markup

Namespace Gravity.WPF.Common
''' <summary>
''' {Translate Item=Key}: the text stored under Key in the program's resources for the current UI
''' language; the key itself when there is none.
''' </summary>
<MarkupExtensionReturnType(GetType(String))>
Public Class Translate
    Inherits MarkupExtension

    Public Property Item As String

    Public Overrides Function ProvideValue(serviceProvider As IServiceProvider) As Object
        Dim text As String = Global.Gravity.WPF.RoutingPreference.Resources.Resources.ResourceManager.GetString(Item, Global.Gravity.WPF.RoutingPreference.Resources.Resources.Culture)
        Return If(text, Item)
    End Function
End Class
End Namespace
