' Shows a borderless, topmost form, centred on screen with a stretched background image, as soon
' as it is constructed. The form closes on the first tick of a Windows Forms Timer after the given
' number of milliseconds. The Timer ticks through the UI message loop.
Imports System.Windows.Forms

Public Class SplashWindow

    Dim Form As Form = Nothing
    Dim Timer As Timer = Nothing

    Public Sub New(Width As Integer, Height As Integer, interval_milisecs As Integer, Image As System.Drawing.Image)

        Me.Form = New Form
        With Form
            .Width = Width
            .Height = Height
            .BackgroundImage = Image
            .BackgroundImageLayout = ImageLayout.Stretch
            .StartPosition = FormStartPosition.CenterScreen
            .FormBorderStyle = FormBorderStyle.None
            .TopMost = True
        End With
        Me.Timer = New Timer
        With Timer
            .Interval = interval_milisecs
            AddHandler Timer.Tick, AddressOf Me.OnTimedEvent
            .Start()
        End With

        Me.Form.Show()

    End Sub

    Private Sub OnTimedEvent(sender As Object, e As EventArgs)
        ' Stopping the timer before closing makes the splash close only once.
        Me.Timer.Stop()
        Me.Form.Close()
    End Sub

End Class
