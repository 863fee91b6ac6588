' Shows a non-modal WinForms progress window over a native owner handle, with a label formatted
' from the current count.
Imports System.Windows.Forms

Public Class ProgressDialog

    Private _format As String

    Public Sub New(caption As String, format As String, max As Integer, h As IntPtr)

        _format = format
        ' Cet appel est requis par le concepteur.
        InitializeComponent()

        Me.Text = caption
        ' With a format, {0} starts at 0. Without one, the caption is shown instead.
        Me.Label1.Text = If(Equals(Nothing, format), caption, String.Format(format, 0))

        Me.ProgressBar1.Minimum = 0
        Me.ProgressBar1.Maximum = max
        Me.ProgressBar1.Value = 0

        Me.StartPosition = FormStartPosition.CenterScreen

        ' Show returns at once, unlike ShowDialog. DoEvents lets the window paint before the
        ' caller's work begins.
        Me.Show(New CsWindowHandle(h))

        Application.DoEvents()
    End Sub

    Public Sub Increment(LabelFormat As String)
        Threading.Interlocked.Increment(ProgressBar1.Value)
        ' The label changes only if a format was given at construction, but the text is built from
        ' the LabelFormat passed here.
        If Not Equals(Nothing, _format) Then
            Me.Label1.Text = String.Format(LabelFormat, Me.ProgressBar1.Value)
        End If
    End Sub

End Class
