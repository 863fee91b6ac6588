' Dialog that builds its view model from the given category item and binds to it as DataContext.
Namespace Gravity.WPF.Families.Explorer
Partial Public Class DialogCategorie

    Public _Vm As ViewModel.ViewModelDlgCategorie

    Public Sub New(sCategorie As Win.Common.Provider.CategorieItem)
        InitializeComponent()

        _Vm = New ViewModel.ViewModelDlgCategorie(sCategorie)
        DataContext = _Vm

    End Sub

End Class
End Namespace
