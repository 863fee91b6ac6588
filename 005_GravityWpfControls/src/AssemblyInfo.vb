Imports System.Windows

' Themes/Generic.xaml holds the default style of AreaExpansionButton.
<Assembly: ThemeInfo(ResourceDictionaryLocation.None, ResourceDictionaryLocation.SourceAssembly)>
