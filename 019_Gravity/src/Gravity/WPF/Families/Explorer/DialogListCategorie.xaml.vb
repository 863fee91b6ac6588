' Builds the category list dialog and binds it to a view model created from the given XML file
' name.
Imports System.Windows

Namespace Gravity.WPF.Families.Explorer
Public Class DialogListCategorie

    Public _Vm As Gravity.WPF.Families.Explorer.ViewModel.ViewModelListCategorie

    Public Sub New(XmlFileCategorieName As String)

        InitializeComponent()
        ' On crée et associe le ViewModel
        _Vm = New ViewModel.ViewModelListCategorie(XmlFileCategorieName)
        Me.DataContext = _Vm

    End Sub

End Class
End Namespace
