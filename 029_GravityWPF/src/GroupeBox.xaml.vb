' Declares a two-value item selector enum and an empty GroupeBox class.
Imports System.Windows

Namespace Gravity.WPF
Public Enum ItemSelector
    WrapPanelTemplate
    InLineTemplate
End Enum
End Namespace

Class GroupeBox
End Class
