Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' The upgrader's preferences (ApplyService.SetPreferences): purge the obsolete schemas of each
''' file, and offer to delete the backup files after an upgrade. OK closes with True, Cancel with False.
''' </summary>
Public Class PreferenceDialog
    Inherits Window

    ''' <summary>
    ''' Each checkbox is the only store of its setting: PurgeSchema and MsgDeletionList read and
    ''' write IsChecked directly, so values set before the dialog is shown appear checked.
    ''' </summary>
    Private ReadOnly ChkPurge As New CheckBox With {.Content = "Purger les anciens schémas", .Margin = New Thickness(4)}
    Private ReadOnly ChkDeletion As New CheckBox With {.Content = "Proposer la suppression des fichiers de sauvegarde", .Margin = New Thickness(4)}

    Public Sub New()
        Title = "Préférences"
        SizeToContent = SizeToContent.WidthAndHeight
        ResizeMode = ResizeMode.NoResize
        ' CenterOwner centres the dialog only when the caller sets Owner before showing it.
        WindowStartupLocation = WindowStartupLocation.CenterOwner
        Dim BtnOk As New Button With {.Content = "OK", .IsDefault = True, .Width = 80, .Margin = New Thickness(4)}
        ' IsCancel lets Escape or Annuler close a dialog shown with ShowDialog and return False
        ' without a handler, and IsDefault makes Enter click OK.
        Dim BtnCancel As New Button With {.Content = "Annuler", .IsCancel = True, .Width = 80, .Margin = New Thickness(4)}
        ' Setting DialogResult closes the window, so ShowDialog returns True only through this
        ' handler.
        AddHandler BtnOk.Click, Sub() DialogResult = True
        Dim Buttons As New StackPanel With {.Orientation = Orientation.Horizontal, .HorizontalAlignment = HorizontalAlignment.Right}
        Buttons.Children.Add(BtnOk)
        Buttons.Children.Add(BtnCancel)
        Dim Panel As New StackPanel With {.Margin = New Thickness(8)}
        Panel.Children.Add(ChkPurge)
        Panel.Children.Add(ChkDeletion)
        Panel.Children.Add(Buttons)
        Content = Panel
    End Sub

    Public Property PurgeSchema As Boolean
        Get
            ' IsChecked is a nullable Boolean, so Nothing, the indeterminate state, reads as
            ' False.
            Return ChkPurge.IsChecked.GetValueOrDefault()
        End Get
        Set(value As Boolean)
            ChkPurge.IsChecked = value
        End Set
    End Property

    Public Property MsgDeletionList As Boolean
        Get
            ' As with PurgeSchema, an unset checkbox reads as False.
            Return ChkDeletion.IsChecked.GetValueOrDefault()
        End Get
        Set(value As Boolean)
            ChkDeletion.IsChecked = value
        End Set
    End Property

End Class
