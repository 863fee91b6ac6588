' Code-behind for the window. OK closes it, and a double-click opens the file whose path
' StatusText shows, but only when that text names an existing file.
Option Compare Text
Imports System.Windows

Namespace Gravity.WPF.IfcTools
''' <summary>
''' Interaction logic for MainWindow.xaml
''' </summary>
Partial Public Class MainWindow
    Inherits Window

    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub BtnOk_Click(sender As Object, e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub OnDoubleClick(sender As Object, e As Input.MouseButtonEventArgs)
        If Not StatusText.Text = String.Empty Then
            If System.IO.File.Exists(StatusText.Text) Then
                ' UseShellExecute lets the shell open the document with its associated program
                ' instead of trying to run it as an executable.
                System.Diagnostics.Process.Start(New System.Diagnostics.ProcessStartInfo(StatusText.Text) With {.UseShellExecute = True})
                Return
            End If
        End If
    End Sub
End Class
End Namespace
