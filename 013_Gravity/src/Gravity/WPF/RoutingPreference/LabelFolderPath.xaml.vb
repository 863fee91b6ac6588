' Code-behind for a control that pairs a label with a folder path and a browse button. Four
' dependency properties carry the bindable sub path, root path, label width and label text, while
' IsValidPath and FolderInputPath are plain properties. Clicking the button opens a folder dialog
' starting at FolderInputPath and, unless it is cancelled, writes the chosen folder to
' FolderSubPath.
Imports System.IO
Imports System.Windows
Imports Gravity.WIN.Common.FilesFolders

Namespace Gravity.WPF.RoutingPreference
Partial Public Class LabelFolderPath
    ''' <summary>
    ''' Backing fields for the plain properties below; setting them raises no dependency property
    ''' change.
    ''' </summary>
    Private m_FolderInputPath As String
    Private m_IsValidPath As Boolean


    ''' <summary>
    ''' Both path properties default to "C:\", the label width to 100 and the label text to "...".
    ''' </summary>
    Public Shared ReadOnly FolderSubPathProperty As DependencyProperty = DependencyProperty.Register _
        ("FolderSubPath", GetType(String), GetType(LabelFolderPath), New PropertyMetadata("C:\"))

    Public Shared ReadOnly RootFolderPathProperty As DependencyProperty = DependencyProperty.Register _
        ("RootFolderPath", GetType(String), GetType(LabelFolderPath), New PropertyMetadata("C:\"))

    Public Shared ReadOnly LabelWidthProperty As DependencyProperty = DependencyProperty.Register _
        ("LabelWidth", GetType(Integer), GetType(LabelFolderPath), New PropertyMetadata(100))

    Public Shared ReadOnly LabelContentProperty As DependencyProperty = DependencyProperty.Register _
        ("LabelContent", GetType(String), GetType(LabelFolderPath), New PropertyMetadata("..."))

    Public Sub New()
        InitializeComponent()

    End Sub

    Public Property FolderSubPath() As String
        Get
            ' The string getters call ToString on the stored value, so these properties must not
            ' be set to Nothing.
            Return GetValue(FolderSubPathProperty).ToString
        End Get
        Set(ByVal value As String)
            SetValue(FolderSubPathProperty, value)
        End Set
    End Property

    Public Property RootFolderPath() As String
        Get
            Return GetValue(RootFolderPathProperty).ToString
        End Get
        Set(ByVal value As String)
            Me.SetValue(RootFolderPathProperty, value)
        End Set
    End Property

    Public Property LabelWidth() As Integer
        Get
            Return CInt(GetValue(LabelWidthProperty))
        End Get
        Set(ByVal value As Integer)
            Me.SetValue(LabelWidthProperty, value)
        End Set
    End Property

    Public Property LabelContent() As String
        Get
            Return GetValue(LabelContentProperty).ToString
        End Get
        Set(ByVal value As String)
            Me.SetValue(LabelContentProperty, value)
        End Set
    End Property

    Public ReadOnly Property DisplayedImagePath As String
        Get
            ' Pack URI of the browse button image inside the Gravity.WPF assembly.
            Return "/Gravity.WPF;component/Images/Find.png"
        End Get
    End Property

    Property IsValidPath As Boolean
        Get
            Return m_IsValidPath
        End Get
        Set(ByVal value As Boolean)
            m_IsValidPath = value
        End Set
    End Property

    Property FolderInputPath As String
        Get
            Return m_FolderInputPath
        End Get
        Set(ByVal value As String)
            m_FolderInputPath = value
        End Set
    End Property

    Private Sub BtnFindPath_Click(sender As Object, e As RoutedEventArgs)
        Dim isCancel As Boolean
        ' Both operands of Or are evaluated; an empty, Nothing or non-existent FolderInputPath
        ' makes the dialog start at "C:\".
        Dim basePath As String = If(String.IsNullOrEmpty(FolderInputPath) Or Not Directory.Exists(FolderInputPath),
            "C:\",
            FolderInputPath)
        Dim strDialogTitle As String = "Recherche de Dossiers Gravity"
        Dim folder As String = String.Empty

        folder = FileFolderWinUtils.FindPath(isCancel, strDialogTitle, basePath)

        ' A cancelled dialog leaves FolderSubPath unchanged.
        If isCancel = False Then
            Me.FolderSubPath = folder
        End If

    End Sub
End Class
End Namespace
