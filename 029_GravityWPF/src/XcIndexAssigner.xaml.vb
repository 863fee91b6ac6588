Option Compare Text

Imports System.ComponentModel

Namespace Gravity.WPF
Partial Public Class XcIndexAssigner

  ''' <summary>
  ''' Backing field for ObjProperties, created in the constructor and used as the window's
  ''' DataContext.
  ''' </summary>
  Private m_ObjProperties As XcIndexProperties

  ''' <summary>
  ''' Constrcuteur
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    m_ObjProperties = New XcIndexProperties
    ' Order matters: setting XparameterIndexValue already runs IsAlreadyAssigned, but the list is
    ' still Nothing here, so IsAssigned stays False and Status stays unset until Window_Loaded.
    With m_ObjProperties
      .ConnectorIndexValue = 1
      .XparameterIndexValue = 1
      ' Starts empty; for an accurate status the caller must replace it, and set NbConnectors,
      ' before the window is shown.
      .ListAssignedConnectors = New List(Of Integer)
      .OverrideParameters = False
    End With
    ' Binds the Xn editor (two-way) and the status text to this object.
    DataContext = ObjProperties

  End Sub

  ''' <summary>
  ''' Objet "model-view" contenant les propriétés
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public ReadOnly Property ObjProperties() As XcIndexProperties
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
    ' Closing without setting DialogResult makes ShowDialog return False.
    Me.Close()
  End Sub

  ''' <summary>
  ''' A l'appui du button OK
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub BtnOk_click(sender As Object, e As System.Windows.RoutedEventArgs)
    ' Setting DialogResult is allowed only when the window was opened with ShowDialog; otherwise
    ' it throws.
    DialogResult = True
    Me.Close()
  End Sub

  ''' <summary>
  ''' Double-clic sur le statut
  ''' </summary>
  ''' <param name="sender"></param>
  ''' <param name="e"></param>
  ''' <remarks></remarks>
  Private Sub OnDoubleClick(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
  End Sub

  ''' <summary>
  ''' Places the dialog flush to the right of its owner, with the top edges aligned; without an
  ''' owner the manual start location is kept.
  ''' </summary>
  Private Sub Window_Loaded(sender As System.Object, e As System.Windows.RoutedEventArgs)
    If Not Owner Is Nothing Then
      Left = Owner.Left + Owner.Width
      Top = Owner.Top
    End If
    ' Recomputed here because the caller fills the list and the connector count after
    ' construction; this call also writes Status.
    ObjProperties.IsAssigned = ObjProperties.IsAlreadyAssigned()
  End Sub

End Class

''' <summary>
''' View model of the dialog; only XparameterIndexValue is edited through a binding, and the other
''' values are set by the caller.
''' </summary>
Public Class XcIndexProperties : Implements INotifyPropertyChanged

  ' Valeur de l'index XC
  Private m_ConnectorIndexValue As Integer
  ' Index du paramètre Xn
  Private m_XparameterIndexValue As Integer
  ' Numéro de l'outil de coupe
  Private m_CanBeCut As Integer
  ' Liste des index de connecteurs déjà assignés
  Private m_listAssignedConnectors As List(Of Integer)
  ' Nombre de connecteurs
  Private m_NbConnectors As Integer
  ' True si index du paramètre Xn déjà utilisé ?
  Private m_IsAssigned As Boolean
  ' True si autorisation un parmaètre déjà utilisé
  Private m_OverrideParameters As Boolean
  ' Statuts
  Private m_Status As String
  ' Propriété de contrainte
  Private m_ValueContraint As Infragistics.Windows.Editors.ValueConstraint

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
  ''' <summary>
  ''' Constructeur
  ''' </summary>
  ''' <remarks></remarks>
  Public Sub New()

    ' Created up front so ValueContraint is never Nothing unless a caller assigns Nothing.
    m_ValueContraint = New Infragistics.Windows.Editors.ValueConstraint

  End Sub

  ''' <summary>
  ''' Obtenir ou définir la valeur de l'index XC
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ConnectorIndexValue() As Integer
    Get
      Return m_ConnectorIndexValue
    End Get
    Set(ByVal value As Integer)
      m_ConnectorIndexValue = value
      OnPropertyChanged("ConnectorIndexValue")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir la valeur du paramètre Xn
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property XparameterIndexValue() As Integer
    Get
      Return m_XparameterIndexValue
    End Get
    Set(ByVal value As Integer)
      m_XparameterIndexValue = value
      OnPropertyChanged("XparameterIndexValue")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir la liste des connecteurs assignés
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ListAssignedConnectors As List(Of Integer)
    Get
      Return m_listAssignedConnectors
    End Get
    Set(ByVal value As List(Of Integer))
      m_listAssignedConnectors = value
      OnPropertyChanged("ListAssignedConnectors")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir la valeur booléen de la propriété : "IsAssigned"
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property IsAssigned() As Boolean
    Get
      Return m_IsAssigned
    End Get
    Set(ByVal value As Boolean)
      m_IsAssigned = value
      OnPropertyChanged("IsAssigned")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir la propriété statut
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property Status() As String
    Get
      Return m_Status
    End Get
    Set(ByVal value As String)
      m_Status = value
      OnPropertyChanged("Status")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir la propriétés OverrideParameters
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property OverrideParameters() As Boolean
    Get
      Return m_OverrideParameters
    End Get
    Set(ByVal value As Boolean)
      m_OverrideParameters = value
      OnPropertyChanged("OverrideParameters")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir le paramètre "CanBeCut"
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property CanBeCut() As Integer
    Get
      Return m_CanBeCut
    End Get
    Set(ByVal value As Integer)
      m_CanBeCut = value
      OnPropertyChanged("CanBeCut")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définir le nombre de connecteurs total
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property NbConnectors() As Integer
    Get
      Return m_NbConnectors
    End Get
    Set(ByVal value As Integer)
      m_NbConnectors = value
      OnPropertyChanged("NbConnectors")
    End Set
  End Property

  ''' <summary>
  ''' Obtenir ou définier la propriété de contrainte
  ''' </summary>
  ''' <value></value>
  ''' <returns></returns>
  ''' <remarks></remarks>
  Public Property ValueContraint As Infragistics.Windows.Editors.ValueConstraint
    Get
      Return m_ValueContraint
    End Get
    Set(ByVal value As Infragistics.Windows.Editors.ValueConstraint)
      m_ValueContraint = value
      OnPropertyChanged("ValueContraint")
    End Set
  End Property

  ''' <summary>
  ''' Le connecteur est-il déjà assigné
  ''' </summary>
  ''' <remarks></remarks>
  Public Function IsAlreadyAssigned() As Boolean

    ' Par défaut
    IsAlreadyAssigned = Nothing

    ' Test
    If Not ListAssignedConnectors Is Nothing Then

      ' A Nothing list returns False and leaves Status untouched; an empty list also returns False
      ' but resets Status to the full range.
      If ListAssignedConnectors.Count > 0 Then

        ' Dans la liste
        IsAlreadyAssigned = ListAssignedConnectors.Contains(XparameterIndexValue)

        ' Status (uniquement pour les connecteurs déjà assigné)

        Status = SetStatus()
      Else

        ' Only the upper bound comes from NbConnectors; with NbConnectors = 0 the range reads 1 to
        ' 0.
        Status = "Entrez une valeur entre 1 et " + NbConnectors.ToString
      End If
    End If

  End Function


  ''' <summary>
  ''' Déterminer le status
  ''' </summary>
  ''' <remarks></remarks>
  Private Function SetStatus() As String

    ' Description
    SetStatus = "Entrez la valeur "

    ' Example: NbConnectors = 4 and assigned {2, 4} gives free 1,3 and taken 2,4. Assigned values
    ' outside 1..NbConnectors appear in neither list, and NbConnectors <= 0 leaves both lists
    ' empty.
    Dim ListAvailables As New List(Of Integer)
    Dim ListNOTAvailables As New List(Of Integer)

    ' Cycle pour tous les connecteurs 
    For i = 1 To NbConnectors

      ' Déjà assigné ?
      If Not ListAssignedConnectors.Contains(i) Then
        ListAvailables.Add(i)
      Else
        ListNOTAvailables.Add(i)
      End If
    Next

    ' Join des valeurs de "integer" dans la liste
    SetStatus += String.Join(",", ListAvailables.ToArray) + _
                 " - (" + String.Join(",", ListNOTAvailables.ToArray()) + " dégà assigné)..."

  End Function

#Region "INotifyProperty"

  ''' <summary>
  ''' Changement de propriété
  ''' </summary>
  ''' <param name="PropertyName"></param>
  ''' <remarks></remarks>
  Private Sub OnPropertyChanged(ByVal PropertyName As String)

    ' Option Compare Text makes this comparison case-insensitive. IsAssigned is refreshed first,
    ' so its change event is raised before the one for XparameterIndexValue.
    If PropertyName = "XparameterIndexValue" Then
      IsAssigned = IsAlreadyAssigned()
    End If

    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
  End Sub

#End Region

End Class
End Namespace
