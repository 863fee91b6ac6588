' Lets the user choose the add-in's interface language from five flagged entries and stores the
' choice in the current user's registry. The constructor saves the version string, builds the
' language list and reads the stored language. Window_Loaded then selects the matching entry. Each
' selection change switches the thread culture and reloads this window's resource dictionary, so
' the dialog previews the language at once. Only OK writes the choice back to the registry.
Option Compare Text

Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging

Imports Gravity.WIN.Common.RegistreUtils

Namespace Gravity.WPF

Public Class LanguageDlg
    Inherits Window
    Implements INotifyPropertyChanged


#Region "Constructeur"

    ''' <summary>
    ''' The version must be stored before InitLanguage, because the registry read uses it.
    ''' DataContext is set last, after the collection exists.
    ''' </summary>
    Public Sub New(ByVal AddinVersion As String)

        InitializeComponent()

        m_AddinVersion = AddinVersion

        InitLanguage()

        DataContext = Me

    End Sub

#End Region


#Region "Déclaration des Variables"

    Private m_AddinVersion As String

#End Region


#Region "Bindings"
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub NotifyPropertyChanged(ByVal pProperty As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(pProperty))

    End Sub


    Private m_SelectedLanguage As LanguageItem
    Public Property SelectedLanguage As LanguageItem
        Get
            Return m_SelectedLanguage
        End Get
        Set(ByVal Value As LanguageItem)
            m_SelectedLanguage = Value
            NotifyPropertyChanged("SelectedLanguage")
        End Set
    End Property
    ''' <summary>
    ''' Reads the ComboBox directly, so no change notification is raised for it.
    ''' </summary>
    Public ReadOnly Property SelectedIndex As Integer
        Get
            Return CbLanguage.SelectedIndex
        End Get
    End Property

    Dim m_Lang As String
    Public Property Lang As String
        Get
            Return m_Lang
        End Get
        Set(ByVal Value As String)
            m_Lang = Value
            NotifyPropertyChanged("Lang")
        End Set
    End Property

    Public Property AddinVersion As String
        Get
            Return m_AddinVersion
        End Get
        Set(ByVal Value As String)
            m_AddinVersion = Value
            NotifyPropertyChanged("AddinVersion")
        End Set
    End Property

    Private _LanguageCollection As ObservableCollection(Of LanguageItem)
    ''' <summary>
    ''' The setter raises no notification, so this list is only picked up if it is assigned before
    ''' DataContext.
    ''' </summary>
    Public Property LanguageCollection() As ObservableCollection(Of LanguageItem)
        Get
            Return _LanguageCollection
        End Get
        Set(ByVal Value As ObservableCollection(Of LanguageItem))
            _LanguageCollection = Value
        End Set
    End Property
    Private Sub InitLanguage()

        LanguageCollection = New ObservableCollection(Of LanguageItem)

        ' Reads the "Language" entry under "APPLICATION" in HKEY_CURRENT_USER for this add-in
        ' version. Window_Loaded later matches this value against the list.
        Lang = CsRegistre.GetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "Language", "", False)

        Dim bimage As New BitmapImage(New Uri("Images/fr-CH.png", UriKind.RelativeOrAbsolute))
        Dim bimagefr As New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images Lang/ch.png"))
        Dim bimageus As New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images Lang/us.png"))
        Dim bimagede As New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images Lang/de.png"))
        Dim bimagees As New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images Lang/es.png"))
        Dim bimageit As New BitmapImage(New Uri("pack://application:,,,/Gravity.WPF;component/Images Lang/it.png"))

        With Me.LanguageCollection
            ' An empty Lang stands for the default: it selects the plain Dictionary.xaml and, as a
            ' CultureInfo name, the invariant culture. Each Index equals the item's position in
            ' the list.
            .Add(New LanguageItem() With {.Image = bimagefr, .Name = "Français (Suisse)", .Lang = "", .Index = 0})
            .Add(New LanguageItem() With {.Image = bimageus, .Name = "English", .Lang = "en-US", .Index = 1})
            .Add(New LanguageItem() With {.Image = bimagede, .Name = "Deutsch", .Lang = "de-DE", .Index = 2})
            .Add(New LanguageItem() With {.Image = bimagees, .Name = "Español", .Lang = "es-ES", .Index = 3})
            .Add(New LanguageItem() With {.Image = bimageit, .Name = "Italien", .Lang = "it-IT", .Index = 4})
        End With

    End Sub
    ''' <summary>
    ''' Sets both thread cultures and replaces the application-wide merged dictionaries. For
    ''' example, "de-DE" loads "Ressources xaml/Dictionary-de-DE.xaml", while "" loads
    ''' Dictionary.xaml. It then persists the value.
    ''' </summary>
    Private Sub SetLang(ByVal AddinVersion As String, ByVal lang As String)

        System.Threading.Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(lang)
        System.Threading.Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(lang)

        Application.Current.Resources.MergedDictionaries.Clear()
        Dim uriR As Uri = New Uri(String.Format("Ressources xaml/Dictionary-{0}.xaml", lang), UriKind.Relative)
        If lang = String.Empty Then uriR = New Uri("Ressources xaml/Dictionary.xaml", UriKind.Relative)
        Dim frd_R As System.Windows.ResourceDictionary = New System.Windows.ResourceDictionary() With {
            .Source = uriR
        }
        Application.Current.Resources.MergedDictionaries.Add(frd_R)

        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "Language", lang, False)


    End Sub

    Private Sub SaveLang()
        ' Writes whatever Lang holds, which is the last value chosen in the ComboBox.
        CsRegistre.SetRegSZ(RegRootKey.HKEY_CURRENT_USER, m_AddinVersion, "APPLICATION", "Language", Lang, False)
    End Sub

    ''' <summary>
    ''' Also fires when Window_Loaded sets SelectedIndex, so the stored language's dictionary is
    ''' applied when the dialog opens. Only this window's Resources change, not the application's.
    ''' </summary>
    Private Sub CbLanguage_SelectionChanged(sender As ComboBox, e As SelectionChangedEventArgs)

        Lang = CType(CbLanguage.SelectedItem, LanguageItem).Lang

        Thread.CurrentThread.CurrentCulture = New System.Globalization.CultureInfo(Lang)
        Thread.CurrentThread.CurrentUICulture = New System.Globalization.CultureInfo(Lang)

        Resources.MergedDictionaries.Clear()

        ' A pack URI into the Gravity.WPF assembly. For example, "es-ES" resolves to
        ' ".../component/Ressources xaml/Dictionary-es-ES.xaml".
        Dim uriR As Uri = New Uri("pack://application:,,,/Gravity.WPF;component/" _
                        + "Ressources xaml/Dictionary-" + Lang + ".xaml", UriKind.Absolute)
        If Lang = String.Empty Then uriR = New Uri("pack://application:,,,/Gravity.WPF;component/" _
                        + "Ressources xaml/Dictionary.xaml", UriKind.Absolute)

        Dim frd_R As System.Windows.ResourceDictionary = New System.Windows.ResourceDictionary() With {
            .Source = uriR
        }
        Resources.MergedDictionaries.Add(frd_R)

    End Sub

#End Region


#Region "Public Methods"

    ''' <summary>
    ''' A linear search compares each Lang with m_Lang, case-insensitively under Option Compare
    ''' Text, so "EN-us" gives 1. If there is no match or the list is empty, Result keeps its
    ''' default of 0, the first entry.
    ''' </summary>
    Private Function GetIndexLang() As Integer

        Dim Result As Integer

        If LanguageCollection.Count > 0 Then

            For i As Integer = 0 To LanguageCollection.Count - 1
                If LanguageCollection.Item(i).Lang = m_Lang Then
                    Result = i
                    Exit For
                End If
            Next

        End If

        Return Result

    End Function

#End Region


#Region "Méthodes EventHandler"

    ''' <summary>
    ''' Closes without saving. Culture changes already made by a selection remain in effect.
    ''' </summary>
    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        SaveLang()
        DialogResult = True
        Me.Close()
    End Sub

    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        If Not Me.Owner Is Nothing Then
            ' Places the dialog right beside its owner, with their tops aligned.
            Left = Me.Owner.Left + Me.Owner.Width
            Top = Me.Owner.Top
        End If
        CbLanguage.SelectedIndex = GetIndexLang()
    End Sub
#End Region

End Class


''' <summary>
''' A plain data holder for one ComboBox entry: a flag image, a display name, a culture name and a
''' list position.
''' </summary>
Public Class LanguageItem

    Dim m_Image As BitmapImage
    Public Property Image() As BitmapImage
        Get
            Return m_Image
        End Get
        Set(ByVal Value As BitmapImage)
            m_Image = Value
        End Set
    End Property

    Dim m_Name As String
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal Value As String)
            m_Name = Value
        End Set
    End Property

    Dim m_Lang As String
    Public Property Lang() As String
        Get
            Return m_Lang
        End Get
        Set(ByVal Value As String)
            m_Lang = Value
        End Set
    End Property

    Dim m_Index As Integer
    Public Property Index() As Integer
        Get
            Return m_Index
        End Get
        Set(ByVal Value As Integer)
            m_Index = Value
        End Set
    End Property

End Class

End Namespace
