Imports System.Windows
Imports System.Windows.Controls


Namespace Gravity.WPF
Partial Public Class TemplateTest
    Inherits Window

    ''' <summary>
    ''' Code that uses named elements from the XAML must come after InitializeComponent.
    ''' </summary>
    Public Sub New()
        ' Cet appel est requis par la conception.
        InitializeComponent()
    End Sub
End Class
End Namespace
