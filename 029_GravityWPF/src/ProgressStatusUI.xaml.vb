' Shows the progress of an import job. The caller runs InitStatus once, calls UpdateStatus for
' each item, polls ProcessCancelled, and finishes with JobCompleted. Status and Element are
' dependency properties exposed to the XAML through DataContext = Me. UpdateStatus instead writes
' straight to the named controls through DoEvents. Cancel, or closing the window, only raises the
' ProcessCancelled flag; stopping the work is left to the code that reads it.
Imports System.Windows
Imports System.Windows.Threading

Namespace Gravity.WPF
 Class ProgressStatusUI

    ''' <summary>
    ''' Set by the Cancel button and by Window_Closing, and read by JobCompleted to choose the final
    ''' message.
    ''' </summary>
    Public Property ProcessCancelled As Boolean

    Private Delegate Sub ProgressBarDelegate()

    Private Property CurrenValue As Integer
    Private Property CurrentStatus As String
    Private Property CurrentElement As String

    Public Sub New()
      ' ce layout est défini dans progressstatusui.xaml
      InitializeComponent()
      DataContext = Me
    End Sub

    ''' <summary>
    ''' Value is reset before the range is set. A Min above 0 then lifts Value to Min through the
    ''' ProgressBar's own coercion.
    ''' </summary>
    Public Sub InitStatus(ByVal Status As String, ByVal eElement As String, ByVal Min As Integer, ByVal Max As Integer)
      Title = Title
      Me.Status = Status
      Element = eElement
      With Progress
        .Value = 0
        .Minimum = Min
        .Maximum = Max
      End With
    End Sub

#Region "Dependency Property Status"

    Public Shared ReadOnly StatusProperty As DependencyProperty = DependencyProperty.Register("Status",
                                                                                               GetType(String),
                                                                                               GetType(ProgressStatusUI),
                                                                                               New PropertyMetadata("",
                                                                                                                    AddressOf OnSetPropertyChanged))

    ''' <summary>
    ''' Shared change callback used by both Status and Element; it forwards to the instance
    ''' overload.
    ''' </summary>
    Private Shared Sub OnSetPropertyChanged(ByVal d As System.Windows.DependencyObject, ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
      TryCast(d, ProgressStatusUI).OnSetPropertyChanged(e)
    End Sub

    Private Sub OnSetPropertyChanged(ByVal e As System.Windows.DependencyPropertyChangedEventArgs)
    End Sub

    Public Property Status() As String
      Get
        Return GetValue(StatusProperty).ToString()
      End Get
      Set(ByVal value As String)
        SetValue(StatusProperty, value)
      End Set
    End Property

#End Region

#Region "Dependency Property Element"

    Public Shared ReadOnly StatusElement As DependencyProperty = DependencyProperty.Register("Element",
                                                                                             GetType(String),
                                                                                             GetType(ProgressStatusUI),
                                                                                             New PropertyMetadata("",
                                                                                                                  AddressOf OnSetPropertyChanged))

    Public Property Element() As String
      Get
        Return GetValue(StatusElement).ToString()
      End Get
      Set(ByVal value As String)
        SetValue(StatusElement, value)
      End Set
    End Property

#End Region

    ''' <summary>
    ''' The values are stored in private properties first. Dispatcher.Invoke at Background priority
    ''' then blocks until DoEvents copies them to the controls. Higher-priority queued work, such as
    ''' rendering, runs first, so the window repaints during a long loop.
    ''' </summary>
    Public Sub UpdateStatus(ByVal StatusText As String, ByVal ElementText As String, ByVal Value As Integer)
      CurrenValue = Value
      CurrentStatus = StatusText
      CurrentElement = ElementText
      Dispatcher.Invoke(New ProgressBarDelegate(AddressOf DoEvents), DispatcherPriority.Background)
      Activate()
    End Sub

    Public Sub DoEvents()
      Progress.Value = CurrenValue
      TextStatus.Text = CurrentStatus
      TextElement.Text = CurrentElement
      Activate()
    End Sub

    ''' <summary>
    ''' Swaps Cancel for OK so the user acknowledges the end, and clears the element line.
    ''' </summary>
    Public Sub JobCompleted()
      btnOk.Visibility = Visibility.Visible
      btnCancel.Visibility = Visibility.Collapsed
      If ProcessCancelled Then
        TextStatus.Text = "L'importation de systèmes annulé !."
        TextElement.Text = String.Empty
      Else
        TextStatus.Text = "L'importation de systèmes c'est terminé avec succès !."
        TextElement.Text = String.Empty
      End If
    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
      ProcessCancelled = True
      btnCancel.Visibility = Visibility.Collapsed
    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
      ' Setting DialogResult closes a window shown with ShowDialog, and that close raises
      ' Window_Closing.
      DialogResult = True
    End Sub

    Private Sub Window_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs)
      ProcessCancelled = True
    End Sub
  End Class
End Namespace
