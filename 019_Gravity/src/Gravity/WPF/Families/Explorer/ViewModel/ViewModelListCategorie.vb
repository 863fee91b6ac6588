' Backs a dialog that names an Explorer category: the name is checked by validation attributes,
' and the OK and Cancel commands close the dialog window. The constructor assigns the name before
' it switches IsInitialized on. The PropertyChanged handler only reacts once initialized, so
' DataChanged and PathsChanged stay false for that first value. Later property notifications set
' those flags, which callers can read after the dialog. OK is enabled only while the base reports
' no validation errors, and it stores the applied name in MsgApply before closing.
Option Compare Text

Imports System.ComponentModel
Imports System.ComponentModel.DataAnnotations
Imports System.IO
Imports Gravity.WPF.Shared
Imports System.Windows

Namespace Gravity.WPF.Families.Explorer.ViewModel
''' <summary>
''' Modèle de vue pour item de categorie Explorer
''' </summary>
Public Class ViewModelListCategorie
  Inherits ViewBase(Of ViewModelListCategorie)

#Region "Membres privés"
  ''' <summary>
  ''' Gates change tracking: false while the constructor assigns the first name, true from then on.
  ''' </summary>
  Private _IsInitialized As Boolean
  Private m_DataChanged As Boolean
  Private m_PathsChanged As Boolean
  Private m_CategorieName As String
  Private m_OkCmd As System.Windows.Input.ICommand = Nothing
  Private m_MsgApply As String = String.Empty
  Private m_CancelCmd As System.Windows.Input.ICommand = Nothing

#End Region

#Region "Publique Membres"

  Public Property IsInitialized() As Boolean
    Get
      Return _IsInitialized
    End Get
    Set(ByVal value As Boolean)
      _IsInitialized = value
    End Set
  End Property
#End Region

#Region "Constructeurs"

  Public Sub New(ByVal XmlFileCategorieName As String)
    CategorieName = XmlFileCategorieName
    ' The OK and Cancel commands are built once here, so OkCommand and CancelCommand return the
    ' same instances every time. The Add, Delete and Save properties instead build a new command
    ' on every read.
    InitRelayCommand()
    IsInitialized = True
    m_DataChanged = False
  End Sub

#End Region

  Private Sub InitRelayCommand()
    m_OkCmd = New RelayCommand(Sub(Parameter)
                                 Try
                                   Dim sCategorieName = Me.CategorieName
                                   Dim window = CType(Parameter, Window)
                                   ' The command parameter must be the dialog Window. DialogResult
                                   ' is set first, then the name is stored in MsgApply for the
                                   ' caller before the window closes. Any exception, such as a
                                   ' parameter that is not a Window, is swallowed and nothing
                                   ' further happens.
                                   window.DialogResult = True
                                   Me.MsgApply = Me.Apply(sCategorieName)
                                   window.Close()
                                 Catch ex As Exception
                                 End Try
                               End Sub, AddressOf CanApply)
    m_CancelCmd = New RelayCommand(Sub(Parameter)
                                     Try
                                       Dim window = CType(Parameter, Window)
                                       If Application.Current IsNot Nothing Then
                                         ' Looks up the open window whose DataContext is this
                                         ' instance, rather than using the parameter. If no window
                                         ' or more than one matches, Single throws, the catch
                                         ' swallows the exception and no window closes.
                                         Dim winDlg = Application.Current.Windows.Cast(Of Window)().
                                         Single(Function(w) w.DataContext Is Me)
                                         winDlg.Close()
                                       Else
                                         ' With no running Application, the window passed as the
                                         ' parameter is closed directly.
                                         window.Close()
                                       End If
                                     Catch ex As Exception
                                     End Try
                                   End Sub, AddressOf CanCancel)
  End Sub

#Region "Catégories Commandes"

  Public ReadOnly Property AddCommand() As RelayCommand
    Get
      ' Each read creates a new command whose CanExecute is always true.
      Return New RelayCommand(Sub(execute) AddItem(), Function(canExecute) True)
    End Get
  End Property

  Public ReadOnly Property DeleteCommand() As RelayCommand
    Get
      Return New RelayCommand(Sub(execute) DeleteItem(), Function(canExecute) True)
    End Get
  End Property

  Public ReadOnly Property SaveCommand() As RelayCommand
    Get
      Return New RelayCommand(Sub(execute) SaveItem(), Function(canExecute) True)
    End Get
  End Property

  Private Sub AddItem()

  End Sub

  Private Sub DeleteItem()

  End Sub

  Private Sub SaveItem()

  End Sub
#End Region

#Region "Publique Properties"

  ''' <summary>
  ''' Données modifiées
  ''' </summary>
  ''' <returns></returns>
  Public ReadOnly Property DataChanged() As Boolean
    Get
      Return m_DataChanged
    End Get
  End Property

  Public ReadOnly Property PathsChanged() As Boolean
    Get
      Return m_PathsChanged
    End Get
  End Property

  ''' <summary>
  ''' The name is required and must be 5 to 30 characters long. The ExistFile rule is given the
  ''' category data folder and the .xml extension, and it carries the message for a name that
  ''' already exists.
  ''' </summary>
  <Required(ErrorMessage:="Nom : est obligatoire")>
  <StringLength(30, MinimumLength:=5, ErrorMessage:="Nom : Entre 5 et 30 caractères au maximum.")>
  <ExistFile("C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\XmlDatas", ".xml", ErrorMessage:="Nom de la catégorie existe déjà !.")>
  Public Property CategorieName() As String
    Get
      Return m_CategorieName
    End Get
    Set(ByVal value As String)
      m_CategorieName = value
      ' The notification also reaches this class's own PropertyChanged handler, which marks both
      ' DataChanged and PathsChanged once the instance is initialized.
      NotifyPropertyChanged("CategorieName")
    End Set
  End Property

  Public Property MsgApply() As String
    Get
      Return m_MsgApply
    End Get
    Set(ByVal value As String)
      m_MsgApply = value
    End Set
  End Property

#End Region

#Region "Valider et Annuler Command"

  Public ReadOnly Property OkCommand() As System.Windows.Input.ICommand
    Get
      Return m_OkCmd
    End Get
  End Property

  Public Function CanApply(ByVal Parameter As Object) As Boolean
    ' ErrorCount comes from the base class. OK stays disabled while it is anything other than
    ' zero.
    Return Me.ErrorCount = 0
  End Function

  Private Function Apply(ByVal sCategorie As String) As String
    ' Returns the name unchanged, so after OK, MsgApply holds the category name that was current
    ' when OK ran.
    Return sCategorie
  End Function

  Public ReadOnly Property CancelCommand() As System.Windows.Input.ICommand
    Get
      Return m_CancelCmd
    End Get
  End Property

  Public Function CanCancel(ByVal Parameter As Object) As Boolean
    Return True
  End Function

#End Region

  Private Function ExistCategorieName() As Boolean
    Return File.Exists(Path.Combine("C:\ProgramData\Gravity\Common Datas\FamiliesExplorer\XmlDatas", CategorieName))

  End Function

  Private Sub ViewModelListCategorie_PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs) Handles MyBase.PropertyChanged
    If Me.IsInitialized Then
      ' Error and ErrorCount notifications are left out so that validation bookkeeping alone does
      ' not count as a data change. For example, renaming the category sets both DataChanged and
      ' PathsChanged, while an ErrorCount update sets neither. Option Compare Text makes these
      ' name comparisons case-insensitive.
      If e.PropertyName <> "Error" And
          e.PropertyName <> "ErrorCount" Then
        ' Données file modifiées
        m_DataChanged = True
        ' Chemin(s) file modifiées
        Select Case e.PropertyName
          Case "CategorieName"
            ' Indique que le chemin de la categorie esr modifié
            m_PathsChanged = True
        End Select
      End If
    End If
  End Sub

End Class
End Namespace
