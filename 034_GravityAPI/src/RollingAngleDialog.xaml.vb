' WPF window code-behind that holds one angle, starting at 45, which radio-button clicks replace
' and the OK handler confirms through DialogResult.
Imports System.Windows

Public Class RollingAngleDialog
    Inherits Window

    Private m_Angle As Double

    Public Sub New()

        InitializeComponent()
        Me.Angle = 45

    End Sub

    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)

        Me.Close()

    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)

        Me.DialogResult = True
        Me.Close()

    End Sub

    Private Sub RadioButton_Click(sender As Object, e As RoutedEventArgs)

        ' The sender must be a RadioButton whose Tag converts to Double, or this line throws.
        Me.Angle = CType(TryCast(sender, Controls.RadioButton).Tag, Double)

    End Sub


    Public Property Angle() As Double
        Get
            Return m_Angle
        End Get
        Set(value As Double)
            m_Angle = value
        End Set
    End Property


End Class
