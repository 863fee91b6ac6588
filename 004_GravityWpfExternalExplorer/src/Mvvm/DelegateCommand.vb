Namespace Global.Revit.Gravity.Mvvm
    ''' <summary>
    ''' A command that runs an action without parameter: 036's RelayCommand, always available.
    ''' </summary>
    Public Class DelegateCommand
        Inherits Global.Gravity.WPF.Shared.RelayCommand

        Public Sub New(Execute As Action)
            MyBase.New(Sub(Parameter) Execute(), Nothing)
        End Sub
    End Class
End Namespace
