Imports Microsoft.Toolkit.Uwp.Notifications

''' <summary>
''' Builds the update toast. Its activation is handled by the OnActivated handler registered in
''' CsUpdateHttpClient.
''' </summary>
Public Class CsUpdateNotification

    ' Fonction pour envoyer un Toast Notification
    Public Shared Sub ShowAppToast(AddinVersion As String)

        ' Créer la notification Toast
        Dim builder = New ToastContentBuilder()

        ' Ajouter le titre et le message
        builder.AddArgument("Action", "OpenUpdate")
        builder.AddArgument("AddinVersion", AddinVersion)

        builder.AddText("Une nouvelle version de Gravity™ est disponible")

        ' Ajouter un bouton (facultatif)
        builder.AddButton(New ToastButton().SetContent("Ouvrir Update Gravity").AddArgument("Action", "Open").SetBackgroundActivation())

        builder.SetToastDuration(ToastDuration.Long)

        builder.Show(Sub(toast)
                         ' Drops the toast from Action Center ten seconds after it is shown, even
                         ' though it uses the long duration.
                         toast.ExpirationTime = DateTime.Now.AddSeconds(10)
                         ' Afficher le Toast
                     End Sub)
    End Sub

End Class
