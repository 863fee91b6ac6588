' Starts the application by running a CFInitUsers form with InitOptions.Custom.
Namespace Gravity.Win.InitRegApp
    Public Class Main

        <STAThread>
        Public Shared Sub Main()
            Application.Run(New CFInitUsers(Registry.InitOptions.Custom))
        End Sub

    End Class
End Namespace
