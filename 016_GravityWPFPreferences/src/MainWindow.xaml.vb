''' <summary>
''' Loads the window's markup, then keeps its DataContext as a typed view model.
''' </summary>
Public Class PreferencesWindow
    Public ViewModel As MVVM.ViewModel

    Public Sub New()
        InitializeComponent()
        ' This runs after InitializeComponent so that any DataContext the markup assigns is
        ' already set.
        ViewModel = DataContext
    End Sub

End Class
