Imports System.ComponentModel

Namespace Gravity.WPF
Partial Public Class XcUnionAssigner

  Private m_ObjProperties As XcUnionProperties

  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    m_ObjProperties = New XcUnionProperties
    ' Default index, set before the DataContext so the editor shows 1 on first display.
    m_ObjProperties.IndexValue = 1
    DataContext = ObjProperties

  End Sub

  ''' <summary>
  ''' Objet "model-view" contenant les propriétés
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ObjProperties() As XcUnionProperties
    Get
      Return m_ObjProperties
    End Get
  End Property


  ''' <summary>
  ''' A l'appui du button Annuler
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub BtnCancel_click(sender As Object, e As System.Windows.RoutedEventArgs)
    Me.Close()
  End Sub

  ''' <summary>
  ''' A l'appui du button OK
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub BtnOk_click(sender As Object, e As System.Windows.RoutedEventArgs)
    ' Allowed only when the window was opened with ShowDialog, which then returns True.
    DialogResult = True
    Me.Close()
  End Sub

End Class

''' <summary>
''' View model of the union dialog; IndexValue is not range-checked, so any integer typed in the
''' editor reaches the caller.
''' </summary>
Public Class XcUnionProperties : Implements INotifyPropertyChanged

  ' Valeur de l'index XC
  Private m_IndexValue As Integer


  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  ''' <summary>
  ''' Obtenir ou définir la valeur de l'index XC
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property IndexValue() As Integer
    Get
      Return m_IndexValue
    End Get
    Set(ByVal value As Integer)
      m_IndexValue = value
      ' Raised even when the value is unchanged.
      OnPropertyChanged("IndexValue")
    End Set
  End Property


#Region "INotifyProperty"

  ''' <summary>
  ''' Changement de propriété
  ''' </summary>
  ''' <param name="PropertyName"></param>
  ''' <remarks></remarks>
  Private Sub OnPropertyChanged(ByVal PropertyName As String)
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
  End Sub

#End Region

End Class
End Namespace
