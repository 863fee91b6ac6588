' Supplies the data-binding side of the family browser. ViewModel exposes the family list, the
' thumbnail and row sizes and one command, and each DataFamilyItem carries one family's display
' fields with its own DataSymbolItem collection. Setters store the value, then call
' NotifyPropertyChanged with the property's name so bound views refresh. The single command routes
' every button through MyCommandMethod, which picks the action from the parameter's text and hands
' refresh and edit to DockPageExplorer.DockPageExplorerClass.
Option Compare Text

Imports System.Collections.ObjectModel
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.ComponentModel
Imports System.Runtime.CompilerServices

Public Class ViewModel
  Inherits FamilyBrowser.ObservableModel

  Private m_DirAssembly As String
  Private m_ImageRowSize As Double
  Private m_ImageSize As Double
  Private m_DataFamily As ObservableCollection(Of DataFamilyItem)
  Private m_CommandField As ICommand
  ''' <summary>
  ''' Starts True, and neither the CanExecute setter nor ChangeCanExecute raises PropertyChanged, so
  ''' a binding sees a change only when it next reads the value.
  ''' </summary>
  Private canExecuteField As Boolean = True


  Public Sub New()
    ' The folder that holds this assembly's file, taken from its Location, is set once here and,
    ' like DirAssembly's setter, raises no change notification.
    DirAssembly = IO.Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location)
    m_DataFamily = New ObservableCollection(Of DataFamilyItem)
    ' One command object serves every bound control, and the lambda passes whatever parameter it
    ' receives straight to MyCommandMethod.
    CommandField = New RelayCommand(Sub(param) MyCommandMethod(param))
  End Sub

  Public Property ImageRowSize As Double
    Get
      Return m_ImageRowSize
    End Get
    Set(value As Double)
      m_ImageRowSize = value
      NotifyPropertyChanged("ImageRowSize")
    End Set
  End Property


  Public Property ImageSize As Double
    Get
      Return m_ImageSize
    End Get
    Set(value As Double)
      m_ImageSize = value
      NotifyPropertyChanged("ImageSize")
    End Set
  End Property

  ''' <summary>
  ''' Replacing the whole collection raises DataFamily, while adding or removing items is reported
  ''' by the ObservableCollection itself.
  ''' </summary>
  Public Property DataFamily As ObservableCollection(Of DataFamilyItem)
    Get
      Return m_DataFamily
    End Get
    Set(value As ObservableCollection(Of DataFamilyItem))
      m_DataFamily = value
      NotifyPropertyChanged("DataFamily")
    End Set
  End Property

  Public Property CommandField As ICommand
    Get
      Return m_CommandField
    End Get
    Set(value As ICommand)
      m_CommandField = value
      NotifyPropertyChanged("CommandField")
    End Set
  End Property

  Public Property CanExecute As Boolean
    Get
      Return canExecuteField
    End Get
    Set(value As Boolean)
      If canExecuteField <> value Then
        canExecuteField = value
      End If
    End Set
  End Property


  Public Property DirAssembly As String
    Get
      Return m_DirAssembly
    End Get
    Set(value As String)
      m_DirAssembly = value
    End Set
  End Property

  Public Sub ChangeCanExecute(obj As Object)
    ' Flips the flag on every call whatever obj holds: True becomes False, and a second call makes
    ' it True again.
    canExecuteField = Not canExecuteField
  End Sub

  Public Sub MyCommandMethod(parameter As Object)
    ' Logique de la commande
    Select Case parameter.ToString
      Case "ReduceIncrease"
        ' Toggles between two sizes with the row 10 taller than the image: ImageSize starts at 0,
        ' so the first call gives 60/70, the next 40/50, then 60/70 again.
        If ImageSize = 60 Then
          ImageSize = 40
          ImageRowSize = 50
        Else
          ImageSize = 60
          ImageRowSize = 70
        End If
      Case "Refresh"
        DockPageExplorer.DockPageExplorerClass.RefreshDatas()
      Case "Edit"
        DockPageExplorer.DockPageExplorerClass.EditFamily()
      Case Else
        System.Windows.MessageBox.Show("Clicked: " & parameter.ToString)
    End Select
  End Sub

End Class

Public Class DataFamilyItem
  Inherits FamilyBrowser.ObservableModel

  Private m_ElementId As Long
  Private m_UniqueId As String
  Private m_Categorie As String
  Private m_Model As String
  Private m_Fabricant As String
  Private m_Description As String
  Private m_FamilyName As String
  Private m_Image As ImageSource
  Private m_IsEditable As Boolean
  ''' <summary>
  ''' This class never creates it, so it stays Nothing until a caller assigns a collection.
  ''' </summary>
  Private m_DataSymbolItem As ObservableCollection(Of DataSymbolItem)

  Public Property ElementId As Long
    Get
      Return m_ElementId
    End Get
    Set(value As Long)
      m_ElementId = value
      NotifyPropertyChanged("ElementId")
    End Set
  End Property

  Public Property UniqueId As String
    Get
      Return m_UniqueId
    End Get
    Set(value As String)
      m_UniqueId = value
      NotifyPropertyChanged("UniqueId")
    End Set
  End Property

  Public Property Model As String
    Get
      Return m_Model
    End Get
    Set(value As String)
      m_Model = value
      NotifyPropertyChanged("Model")
    End Set
  End Property

  Public Property Description As String
    Get
      Return m_Description
    End Get
    Set(value As String)
      m_Description = value
      NotifyPropertyChanged("Description")
    End Set
  End Property

  Public Property Fabricant As String
    Get
      Return m_Fabricant
    End Get
    Set(value As String)
      m_Fabricant = value
      NotifyPropertyChanged("Fabricant")
    End Set
  End Property

  Public Property FamilyName As String
    Get
      Return m_FamilyName
    End Get
    Set(value As String)
      m_FamilyName = value
      NotifyPropertyChanged("FamilyName")
    End Set
  End Property


  Public Property Image As ImageSource
    Get
      Return m_Image
    End Get
    Set(value As ImageSource)
      m_Image = value
      NotifyPropertyChanged("Image")
    End Set
  End Property

  Public Property DataSymbolItem As ObservableCollection(Of DataSymbolItem)
    Get
      Return m_DataSymbolItem
    End Get
    Set(value As ObservableCollection(Of DataSymbolItem))
      m_DataSymbolItem = value
      NotifyPropertyChanged("DataSymbolItem")
    End Set
  End Property

  Public Property Categorie As String
    Get
      Return m_Categorie
    End Get
    Set(value As String)
      m_Categorie = value
      NotifyPropertyChanged("Categorie")
    End Set
  End Property

  Public Property IsEditable As Boolean
    Get
      Return m_IsEditable
    End Get
    Set(value As Boolean)
      m_IsEditable = value
      NotifyPropertyChanged("IsEditable")
    End Set
  End Property

End Class

''' <summary>
''' One entry of a family's DataSymbolItem collection, holding the id, unique id and name of a
''' single symbol, with each change notified like the family item.
''' </summary>
Public Class DataSymbolItem
  Inherits FamilyBrowser.ObservableModel

  Private m_ElementId As Long
  Private m_UniqueId As String
  Private m_SymbolName As String

  Public Property ElementId As Long
    Get
      Return m_ElementId
    End Get
    Set(value As Long)
      m_ElementId = value
      NotifyPropertyChanged("ElementId")
    End Set
  End Property

  Public Property UniqueId As String
    Get
      Return m_UniqueId
    End Get
    Set(value As String)
      m_UniqueId = value
      NotifyPropertyChanged("UniqueId")
    End Set
  End Property

  Public Property SymbolName As String
    Get
      Return m_SymbolName
    End Get
    Set(value As String)
      m_SymbolName = value
      NotifyPropertyChanged("SymbolName")
    End Set
  End Property

End Class

''' <summary>
''' MustInherit with a Protected constructor, so it only exists as part of a subclass.
''' </summary>
Public MustInherit Class ObservableModel
  Implements INotifyPropertyChanged

  Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged

  Protected Sub New()
  End Sub

  ''' <summary>
  ''' When called without an argument, CallerMemberName fills in the calling member's name; the
  ''' setters above pass their names explicitly, and each name matches its property.
  ''' </summary>
  Public Sub NotifyPropertyChanged(<CallerMemberName> Optional ByVal propertyName As String = "")
    RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(propertyName))
  End Sub
End Class
