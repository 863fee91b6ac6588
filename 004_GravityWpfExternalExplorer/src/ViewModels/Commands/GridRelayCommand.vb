Namespace ViewModels.Commands
    ''' <summary>
    ''' The grid's command: 036's RelayCommand with its parameter, always available.
    ''' </summary>
    Public Class GridRelayCommand
        Inherits Gravity.WPF.Shared.RelayCommand

        Public Sub New(Execute As Action(Of Object))
            MyBase.New(Execute, Nothing)
        End Sub
    End Class
End Namespace
