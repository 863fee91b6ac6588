' Lets the user pick a cross fitting from a fixed list shown in a combo box, and closes with a
' dialog result of True on OK. The constructor fills CrossCollection with three items and makes
' the window its own DataContext, so XAML bindings resolve against this window's properties.
' Window_Loaded places the window beside its owner and selects the first cross. SelectedIndex
' reads straight from the combo box. ListCrossVm carries a notifying Status string and its own
' item list, and CrossItem is the plain record both classes list.
Imports System.ComponentModel
Imports System.Collections.ObjectModel
Imports System.Globalization
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Imaging
Imports Gravity.WPF.ImageExtention
Namespace Gravity.WPF
Public Class ListCross
    Inherits Window

    ''' <summary>
    ''' Backs ObjProperties; SetStatus writes its Status for the None and InValidValue cases, so it
    ''' must be non-null before either of those calls.
    ''' </summary>
    Private m_ObjProperties As ListCrossVm

    Private m_SelectedCross As CrossItem
    Private m_LimitPreference As Boolean
    Private m_Status As String
    Private m_SelectedIndex As Integer
    Private Enum MessageStatus As Integer
        None
        ValidValue
        InValidValue
    End Enum
    ''' <summary>
    ''' Filled once in the constructor; Window_Loaded selects its first entry only when the
    ''' collection is not empty.
    ''' </summary>
    Property CrossCollection As ObservableCollection(Of CrossItem)
    Sub New()

        MyBase.New()

        ' Cet appel est requis par la conception.
        InitializeComponent()

        ' Ajoutez une initialisation quelconque après l'appel InitializeComponent().
        CrossCollection = New ObservableCollection(Of CrossItem)
        Dim crosses As ObservableCollection(Of CrossItem) = CrossCollection
        ' The first image comes from an embedded resource converted by the ToBitmapImage
        ' extension; the next two load from relative URIs resolved against the application.
        crosses.Add(New CrossItem() With {.Image = Global.Gravity.WPF.Resources.Resources.Smile.ToBitmapImage(), .FamilyName = "Cross 1", .Name = "Standard", .Description = "Té 88,5°"})
        crosses.Add(New CrossItem() With {.Image = New BitmapImage(New Uri("/Images/Cross PE-HD.png", UriKind.Relative)), .FamilyName = "Cross 2", .Name = "Standard", .Description = "Embranchement 45°"})
        crosses.Add(New CrossItem() With {.Image = New BitmapImage(New Uri("/Images/Cross 310.871.png", UriKind.Relative)), .FamilyName = "Cross 3", .Name = "Standard", .Description = "Té Standard"})

        ' Must follow the filling of CrossCollection so bindings find the items when they first
        ' evaluate.
        DataContext = Me

        GetRegValues()
        ' Copies the current UI culture and swaps its separators, so 1234.5 formatted with "N1"
        ' gives 1'234.5.
        Dim VbCulture As New CultureInfo(CultureInfo.CurrentUICulture.Name)
        VbCulture.NumberFormat.NumberDecimalSeparator = "."
        VbCulture.NumberFormat.NumberGroupSeparator = "'"
    End Sub

    Private Function LoadImage() As BitmapImage
        Return New BitmapImage(New Uri("/ApplicationName;component/ImageFolderName/ImageName.png"))
    End Function

    Private Sub PropertyChanged(ByVal sender As Object, ByVal e As System.ComponentModel.PropertyChangedEventArgs)
    End Sub
    Public ReadOnly Property ObjProperties() As ListCrossVm
        Get
            Return m_ObjProperties
        End Get
    End Property
    Public Property SelectedCross() As CrossItem
        Get
            Return m_SelectedCross
        End Get

        Set(ByVal value As CrossItem)

            m_SelectedCross = value

        End Set

    End Property
    ''' <summary>
    ''' Like SelectedCross and Status, a plain field-backed property; the window does not implement
    ''' INotifyPropertyChanged, so bindings see only the value read when they evaluate.
    ''' </summary>
    Public Property LimitPreference() As Boolean
        Get
            Return m_LimitPreference
        End Get

        Set(ByVal value As Boolean)

            m_LimitPreference = value

        End Set

    End Property
    Public Property Status() As String
        Get
            Return m_Status
        End Get

        Set(ByVal value As String)

            m_Status = value

        End Set

    End Property
    ''' <summary>
    ''' Reads the live combo box index, which is -1 when nothing is selected.
    ''' </summary>
    Public ReadOnly Property SelectedIndex() As Integer
        Get
            Return CbListCross.SelectedIndex
        End Get
    End Property
    Private Sub SetRegValues()
        Dim ObjPrjProperties As ListCrossVm
        ObjPrjProperties = Me.ObjProperties
    End Sub
    Private Sub GetRegValues()
        Dim ObjPrjProperties As ListCrossVm
        ObjPrjProperties = Me.ObjProperties
    End Sub
    Private Sub Window_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs)
        If Me.Owner IsNot Nothing Then
            ' Puts the window against the owner's right edge: an owner at Left 100 and Width 400
            ' places this window at Left 500, with the same Top.
            Me.Left = Me.Owner.Left + Me.Owner.Width
            Me.Top = Me.Owner.Top
        End If
        If CrossCollection.Count > 0 Then
            CbListCross.SelectedIndex = 0
        End If
        Call Me.SetStatus(MessageStatus.ValidValue)
    End Sub
    Private Sub BtnCancel_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.Close()
    End Sub
    Private Sub BtnOk_click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.DialogResult = True
        Me.Close()
    End Sub
    ''' <summary>
    ''' Maps a status to a fixed message on the view model; ValidValue and any other value leave the
    ''' current text unchanged.
    ''' </summary>
    Private Sub SetStatus(ByVal MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                m_ObjProperties.Status = "..."
            Case MessageStatus.InValidValue
                m_ObjProperties.Status = "Valeur invalid..."
            Case MessageStatus.ValidValue
            Case Else
        End Select
    End Sub
    Private Sub CbListCrosss_SelectionChanged(ByVal sender As Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs)
    End Sub
End Class
''' <summary>
''' View model whose Status setter raises PropertyChanged so a bound label refreshes on each change.
''' </summary>
Public Class ListCrossVm
    Implements INotifyPropertyChanged
    Private m_Status As String
    Private m_CrossCollection As ObservableCollection(Of CrossItem) = New ObservableCollection(Of CrossItem)
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Seeds three items that share one relative image path and differ only by family name.
    ''' </summary>
    Sub New()
        m_CrossCollection.Add(New CrossItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Cross 1"})
        m_CrossCollection.Add(New CrossItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Cross 2"})
        m_CrossCollection.Add(New CrossItem With {.Image = New BitmapImage(New Uri("Images/Smile.png", UriKind.Relative)), .FamilyName = "Cross 3"})
    End Sub
    Public Property Status() As String
        Get
            Return m_Status
        End Get
        Set(ByVal value As String)
            m_Status = value
            ' The name passed must match the property name exactly, or bindings on Status will not
            ' refresh.
            OnPropertyChanged("Status")
        End Set
    End Property
    Public Property CrossCollection() As ObservableCollection(Of CrossItem)
        Get
            Return m_CrossCollection
        End Get
        Set(ByVal value As ObservableCollection(Of CrossItem))
            m_CrossCollection = value
        End Set
    End Property
    Private Sub OnPropertyChanged(ByVal PropertyName As String)
        ' RaiseEvent does nothing when no handler is attached, so this is harmless before binding.
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(PropertyName))
    End Sub
End Class
''' <summary>
''' Plain data record with no change notification; edits to an item's properties after it is shown
''' are not pushed to the view.
''' </summary>
Public Class CrossItem
    Public Property FamilyName() As String
        Get
            Return m_FamilyName
        End Get
        Set(ByVal value As String)
            m_FamilyName = value
        End Set
    End Property
    Private m_FamilyName As String
    Public Property Name() As String
        Get
            Return m_Name
        End Get
        Set(ByVal value As String)
            m_Name = value
        End Set
    End Property
    Private m_Name As String
    Public Property Description() As String
        Get
            Return m_Description
        End Get
        Set(ByVal value As String)
            m_Description = value
        End Set
    End Property
    Private m_Description As String
    Public Property IdValue() As Int64
        Get
            Return m_IdValue
        End Get
        Set(ByVal value As Int64)
            m_IdValue = value
        End Set
    End Property
    Private m_IdValue As Int64
    Public Property Image() As BitmapImage
        Get
            Return m_Image
        End Get
        Set(ByVal value As BitmapImage)
            m_Image = value
        End Set
    End Property

    Private m_Image As BitmapImage
End Class
End Namespace
