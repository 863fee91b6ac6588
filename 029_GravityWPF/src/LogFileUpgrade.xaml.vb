' Shows a log window whose constructor creates a DataSet and loads its table structure from an XSD
' schema; both buttons simply close the window.
Imports System.Data

Namespace Gravity.WPF
''' <summary>
''' Interaction logic for LogFileUpgrade.xaml
''' </summary>
Partial Public Class LogFileUpgrade
    Inherits System.Windows.Window

    Public Sub New()
        Me.InitializeComponent()
        Dim resDataSet As New DataSet("LogFileUpgrade")

        ' The relative path resolves against the current working directory; a missing file throws
        ' while the window is being built.
        resDataSet.ReadXmlSchema("Data/LogFileUpgrade.xsd")


    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As Windows.RoutedEventArgs)
        Me.Close()
    End Sub
End Class
End Namespace 'Gravity.WPF
