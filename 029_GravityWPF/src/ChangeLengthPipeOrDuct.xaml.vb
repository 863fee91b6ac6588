' Runs a dialog that edits a hold length, a new length and an owner flag, all kept in one
' LengthParameters object that serves as the window's data context. The constructor resets the
' values, binds them, then gives both length fields a custom number format. OK closes with a true
' dialog result, Cancel closes without setting one, and Default resets the values in place.
Imports System.Windows
Imports System.Globalization
Imports System.ComponentModel

Namespace Gravity.WPF
Public Class ChangeLengthPipeOrDuct
    Private m_ObjProperties As LengthParameters = New LengthParameters
    Public ReadOnly Property ObjProperties() As LengthParameters
        Get
            Return m_ObjProperties
        End Get
    End Property
    Public Sub New()
        ' cet appel est requis par le concepteur.
        InitializeComponent()

        InitValues()
        Me.DataContext = Me.ObjProperties

        ' A CultureInfo built from the culture name is writable, so its separators can be changed
        ' without touching the current culture. Here the decimal separator becomes a point and the
        ' group separator an apostrophe.
        Dim infoods As CultureInfo = New CultureInfo(CultureInfo.CurrentUICulture.Name)
        infoods.NumberFormat.NumberDecimalSeparator = "."
        infoods.NumberFormat.NumberGroupSeparator = "'"

        Me.ChpNewLength.FormatProvider = infoods
        Me.ChpHoldLength.FormatProvider = infoods
    End Sub
    Private Sub InitValues()
        With ObjProperties
            .HoldLength = 0
            .NewLength = 0
            .IncludeOwner = False
        End With

    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.DialogResult = True
        Me.Close()
    End Sub
    Private Sub BtnDefault_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        ' The reset goes through the property setters, so the bound fields refresh without
        ' rebinding.
        InitValues()

    End Sub
    Private Sub OnDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)

    End Sub
End Class
End Namespace
