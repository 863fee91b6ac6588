' Code-behind for a licence window that creates a view model as its data context and handles three
' buttons over the masked key inputs in GroupeKeys. One button pushes each key field's value to
' its binding, one copies the identifier text, and one pastes clipboard text into a single key
' field. Option Compare Text makes the name comparison when pasting case-insensitive.
Option Compare Text

Imports System.Windows
Imports System.Net.NetworkInformation
Imports Gravity.WPF.Licence.MVVM
Imports Infragistics.Controls.Editors
Imports Gravity.WPF.ButtonControls
Namespace Gravity.WPF.Licence
Public Class MainLicence
    Private m_ObjViewModel As MVVM.ViewModel

    Public Sub New()

        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        Try
            m_ObjViewModel = New MVVM.ViewModel
            DataContext = m_ObjViewModel
        Catch ex As Exception
            ' If the view model fails to build, the error is shown and the window opens with no
            ' DataContext.
            MessageBox.Show(ex.Message, "Erreur Licence Loaded", MessageBoxButton.OK, MessageBoxImage.Error)
        End Try

    End Sub
    Private Sub SetLang(Optional lang As String = "")
    End Sub
    Private Sub BtnActualise_Click(sender As Object, e As RoutedEventArgs)

        For Each child As FrameworkElement In GroupeKeys.Children
            If TypeOf child Is XamMaskedInput Then
                ' Forces the field's current Value into its bound source immediately.
                Dim binding As System.Windows.Data.BindingExpression = child.GetBindingExpression(ValueInput.ValueProperty)
                If binding IsNot Nothing Then binding.UpdateSource()
            End If
        Next
    End Sub

    Private Sub BtnCopyIdent_Click(sender As Object, e As RoutedEventArgs)
        Clipboard.Clear()
        Clipboard.SetText(ChpIdent.Text)
    End Sub

    Private Sub PasteKeys_Click(sender As RoundButton, e As RoutedEventArgs)

        For Each child As FrameworkElement In GroupeKeys.Children
            If TypeOf child Is XamMaskedInput Then
                Dim item As XamMaskedInput = DirectCast(child, XamMaskedInput)
                If Clipboard.ContainsText Then
                    Dim clipText As String = Clipboard.GetText().Trim
                    ' Only trimmed text of exactly 12 characters is accepted; anything else leaves
                    ' every field unchanged.
                    If Not String.IsNullOrEmpty(clipText) And clipText.Length = 12 Then
                        ' Only the last character of the button's name is used, so a button named
                        ' PasteKeys2 targets ChpKey_2.
                        If child.Name = "ChpKey_" & CStr(sender.Name.Last) Then
                            item.Text = clipText
                        End If
                    End If
                End If
            End If
        Next
    End Sub

End Class
End Namespace
