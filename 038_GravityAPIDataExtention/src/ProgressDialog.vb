' Modeless Windows Forms progress window owned by a native window handle. Each Increment call
' raises the bar by one and reformats the label.
Imports System.Windows.Forms

Public Class ProgressDialog
    Dim _format As String

    Public Sub New(ByVal caption As String, ByVal format As String, ByVal max As Integer, h As IntPtr)
        MyBase.New
        _format = format

        ' This call is required by the Windows Form Designer.
        Me.InitializeComponent

        ' Add any initialization after the InitializeComponent() call.
        Me.Text = caption
        ' With a format such as "{0} done" the label starts as "0 done"; with no format it shows
        ' the caption.
        Me.Label1.Text = If(Object.Equals(Nothing, format), caption, String.Format(format, 0))
        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = max
        Me.ProgressBar1.Value = 0

        Dim iowin As New CsWindowHandle(h)

        StartPosition = FormStartPosition.CenterScreen

        Me.Show(iowin)
        Application.DoEvents()
    End Sub

    Overloads Sub Increment()
        With Me.ProgressBar1
            ' Increment must be called at most max times, since a Value above Maximum makes the
            ' ProgressBar setter throw.
            Threading.Interlocked.Increment(.Value)
        End With
        If Not Object.Equals(Nothing, _format) Then
            Me.Label1.Text = String.Format(_format, Me.ProgressBar1.Value)
        End If
        Application.DoEvents()
    End Sub
End Class
