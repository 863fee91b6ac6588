' Dialog window offering a fixed list of three tee fittings, each with an image, family, name and
' description, in a combo box. The constructor fills TeeCollection and makes the window its own
' DataContext so the markup can bind to it; Window_Loaded places the window beside its owner and
' preselects the first tee. SelectedIndex is read live from the CbListTee control rather than
' stored. OK returns True to the caller of ShowDialog; Cancel just closes. Option Strict Off
' allows implicit narrowing and late binding in this file.
Option Strict Off
Imports System.Collections.ObjectModel
Imports System.Windows
Imports System.Windows.Markup
Imports Gravity.WPF.ImageExtention
Imports Gravity.WPF.Resources
Imports System.Globalization


Namespace Gravity.WPF
Public Class ListTee
    Inherits Window

#Region "Fields"
    Dim m_ObjProperties As ListTeeVm
    Dim m_SelectedTee As TeeItem
    Dim m_LimitPreference As Boolean
    Dim m_Status As String
    Dim m_SelectedIndex As Integer
#End Region

#Region "props"
    Private Enum MessageStatus
        None = 0
        ValidValue = 1
        InValidValue = 2
    End Enum
    Public Property TeeCollection As ObservableCollection(Of TeeItem)
#End Region

    Public Sub New()

        InitializeComponent()
        ' The collection is filled before DataContext is set, so the first binding pass already
        ' sees all three items.
        Me.TeeCollection = New ObservableCollection(Of TeeItem)
        With Me.TeeCollection
            ' The first image comes from the compiled Smile resource through the ToBitmapImage
            ' extension; the other two load from relative URIs under /Images, resolved against the
            ' application's resources.
            .Add(New TeeItem With {
                 .Image = Global.Gravity.WPF.Resources.Resources.Smile.ToBitmapImage,
                 .FamilyName = "Tee 1",
                 .Name = "Standard",
                 .Description = "Té 88,5°"})
            .Add(New TeeItem With {
                 .Image = New Windows.Media.Imaging.BitmapImage(New Uri("/Images/Tee PE-HD.png", UriKind.Relative)),
                 .FamilyName = "Tee 2",
                 .Name = "Standard",
                 .Description = "Embranchement 45°"})
            .Add(New TeeItem With {
                 .Image = New Windows.Media.Imaging.BitmapImage(New Uri("/Images/Cross 310.871.png", UriKind.Relative)),
                 .FamilyName = "Tee 3",
                 .Name = "Standard",
                 .Description = "Té Standard"})
        End With

        Me.DataContext = Me
        Me.GetRegValues()

        Dim SeInfo As Globalization.CultureInfo = New Globalization.CultureInfo(Globalization.CultureInfo.CurrentUICulture.Name)
        SeInfo.NumberFormat.NumberDecimalSeparator = "."
        SeInfo.NumberFormat.NumberGroupSeparator = "'"

    End Sub

    Private Function LoadImage() As System.Windows.Media.Imaging.BitmapImage
        Return New System.Windows.Media.Imaging.BitmapImage(New Uri("/ApplicationName;component/ImageFolderName/ImageName.png"))
    End Function
    Private Sub PropertyChanged(sender As Object, e As System.ComponentModel.PropertyChangedEventArgs)

    End Sub
#Region "Props"
    Public ReadOnly Property ObjProperties As ListTeeVm
        Get
            Return Me.m_ObjProperties
        End Get
    End Property
    ''' <summary>
    ''' SelectedTee, LimitPreference and Status are plain storage without change notification, so
    ''' bindings do not see values changed from code after they first read them.
    ''' </summary>
    Public Property SelectedTee As TeeItem
        Get
            Return Me.m_SelectedTee
        End Get
        Set(ByVal vSelectedTee As TeeItem)
            Me.m_SelectedTee = vSelectedTee
        End Set
    End Property
    Public Property LimitPreference As Boolean
        Get
            Return Me.m_LimitPreference
        End Get
        Set(ByVal vLimitPreference As Boolean)
            Me.m_LimitPreference = vLimitPreference
        End Set
    End Property
    Public Property Status As String
        Get
            Return Me.m_Status
        End Get
        Set(ByVal vStatus As String)
            Me.m_Status = vStatus
        End Set
    End Property
    ''' <summary>
    ''' Reflects the combo box directly: -1 when nothing is selected, and usable only after
    ''' InitializeComponent has created CbListTee.
    ''' </summary>
    Public ReadOnly Property SelectedIndex As Integer
        Get
            Return CbListTee.SelectedIndex
        End Get
    End Property
#End Region

#Region "Methods"
    Private Sub SetRegValues()
        Dim anObj As ListTeeVm = ObjProperties
    End Sub
    Private Sub GetRegValues()
        Dim anObj As ListTeeVm = ObjProperties

    End Sub
    Private Sub Window_Loaded(sender As Object, e As RoutedEventArgs)
        If Not TryCast(Me.Owner, Window) Is Nothing Then
            Me.Left = (Me.Owner.Left + Me.Owner.Width)
            Me.Top = Me.Owner.Top
        End If

        ' The guard avoids setting an index on an empty list; with the three constructor items the
        ' first tee is always preselected.
        If Me.TeeCollection.Count > 0 Then Me.CbListTee.SelectedIndex = 0
        SetStatus(MessageStatus.ValidValue)
    End Sub
    Private Sub BtnCancel_click(sender As Object, e As RoutedEventArgs)
        Close()
    End Sub

    Private Sub BtnOk_click(sender As Object, e As RoutedEventArgs)
        ' Setting DialogResult makes ShowDialog return True; Cancel leaves it unset, so ShowDialog
        ' returns False.
        DialogResult = True
        Close()
    End Sub

    ''' <summary>
    ''' Writes status text to the view model's Status, whose setter raises PropertyChanged there;
    ''' ValidValue leaves the current text as it is.
    ''' </summary>
    Private Sub SetStatus(MessStatus As MessageStatus)
        Select Case MessStatus
            Case MessageStatus.None
                m_ObjProperties.Status = "..."
            Case MessageStatus.InValidValue
                m_ObjProperties.Status = "Valeur invalid..."
            Case MessageStatus.ValidValue
        End Select

    End Sub

    Private Sub CbListTees_SelectionChanged(sender As Object, e As Controls.SelectionChangedEventArgs)

    End Sub
#End Region

End Class
End Namespace
