Option Compare Text
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common
Imports System.Threading


Namespace Gravity.WPF
Partial Public Class Dialog
    Public Sub New(AddinVersion As String)

        ' Cet appel est requis par le concepteur.
        InitializeComponent()


        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Dim Lang As String = RegistreUtils.CsRegistre.GetRegSZ(RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "APPLICATION", "Language", "", False)
        ' Language comes from HKEY_LOCAL_MACHINE under the key named by AddinVersion.
        SetLang(AddinVersion, Lang)
    End Sub
    Private Sub SetLang(AddinVersion As String, lang As String)
        ' Only the current thread's cultures change; other threads keep theirs.
        Thread.CurrentThread.CurrentCulture = New CultureInfo(lang)
        Thread.CurrentThread.CurrentUICulture = New CultureInfo(lang)

        ' Removes every merged dictionary, not just a previous language one, before adding the new
        ' one.
        Application.Current.Resources.MergedDictionaries.Clear()
        ' lang must match a file name, e.g. "fr-FR" gives "Ressources xaml/Dictionary-fr-FR.xaml".
        ' An empty lang, the stored default, gives the base "Ressources xaml/Dictionary.xaml".
        Dim ricu As New Uri(String.Format("Ressources xaml/Dictionary-{0}.xaml", lang), UriKind.Relative)
        If lang = String.Empty Then ricu = New Uri("Ressources xaml/Dictionary.xaml", UriKind.Relative)
        Dim rd As New ResourceDictionary() With {
            .Source = ricu
            }
        Application.Current.Resources.MergedDictionaries.Add(rd)
        'save only for gravity themes
        Select Case lang
            Case "en-US"
            Case "fr-FR"
            Case "es-ES"
        End Select
        ' Written back on every call, even when unchanged.
        RegistreUtils.CsRegistre.SetRegSZ(RegistreUtils.RegRootKey.HKEY_LOCAL_MACHINE, AddinVersion, "APPLICATION", "Language", lang, False)

    End Sub
#Region "EVENTS"
    Private Sub BtnCancel_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        Close()
    End Sub

    Private Sub BtnOk_click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        DialogResult = True
        Close()
    End Sub
#End Region

End Class
End Namespace
