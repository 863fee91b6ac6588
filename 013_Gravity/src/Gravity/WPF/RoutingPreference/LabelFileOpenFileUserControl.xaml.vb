' User control showing a label, a file name and two buttons. One button picks a file starting in
' FilePath and keeps only its name. The other opens FilePath combined with FileName in the program
' the shell associates with that file. The folder and the name are separate dependency properties,
' so a binding can fix the folder while the user changes only the name.
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Microsoft.Win32

Namespace Gravity.WPF.RoutingPreference
Public Class LabelFileOpenFile
    Inherits Controls.UserControl
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared ReadOnly FileNameProperty As DependencyProperty = DependencyProperty.Register(NameOf(FileName), GetType(String), GetType(LabelFileOpenFile), New PropertyMetadata(""))

    Public Property FileName As String
        Get
            ' ToString is called on the stored value, so this getter throws if the property was
            ' set to Nothing; the default is the empty string.
            Return MyBase.GetValue(FileNameProperty).ToString
        End Get
        Set(value As String)
            MyBase.SetValue(FileNameProperty, value)
        End Set
    End Property

    Public Shared ReadOnly FilePathProperty As DependencyProperty = DependencyProperty.Register(NameOf(FilePath), GetType(String), GetType(LabelFileOpenFile), New PropertyMetadata("C:\"))

    Public Property FilePath As String
        Get
            Return MyBase.GetValue(FilePathProperty).ToString
        End Get
        Set(value As String)
            MyBase.SetValue(FilePathProperty, value)
        End Set
    End Property

    Public Shared ReadOnly LabelWidthProperty As DependencyProperty = DependencyProperty.Register(NameOf(LabelWidth), GetType(Integer), GetType(LabelFileOpenFile), New PropertyMetadata(100))

    Public Property LabelWidth As Integer
        Get
            Return CType(MyBase.GetValue(LabelWidthProperty), Integer)
        End Get
        Set(value As Integer)
            MyBase.SetValue(LabelWidthProperty, value)
        End Set
    End Property

    Public Shared ReadOnly LabelContentProperty As DependencyProperty = DependencyProperty.Register(NameOf(LabelContent), GetType(String), GetType(LabelFileOpenFile), New PropertyMetadata("..."))

    Public Property LabelContent As String
        Get
            Return MyBase.GetValue(LabelContentProperty).ToString()
        End Get
        Set(value As String)
            MyBase.SetValue(LabelContentProperty, value)
        End Set
    End Property

    Public ReadOnly Property DisplayedImagePath() As String
        Get
            Return "/Gravity.WPF;component/Images/Find.png"
        End Get
    End Property

    ''' <summary>
    ''' Plain auto-properties, not dependency properties, so they cannot be binding targets.
    ''' </summary>
    Public Property IsValidPath As Boolean

    Public Property FolderInputPath As String

    Private Sub BtnFindFile_Click(sender As Object, e As RoutedEventArgs)

        ' CheckFileExists off lets the user type the name of a file that does not exist yet, and
        ' AddExtension appends the selected filter's extension when the typed name has none.
        Dim dlgOpenfile As New OpenFileDialog()
        With dlgOpenfile
            .Multiselect = False
            .Filter = "Xml files (*.xml)|*.xml|All files (*.*)|*.*"
            .InitialDirectory = FilePath
            .CheckFileExists = False
            .AddExtension = True
        End With

        ' ShowDialog returns a nullable Boolean, and Nothing counts as False here. Only the name
        ' is kept, so a file chosen in another folder is later looked for under FilePath.
        If dlgOpenfile.ShowDialog() Then
            FileName = Path.GetFileName(dlgOpenfile.FileName)
        End If
    End Sub

    Private Sub BtnOpenFile_Click(sender As Object, e As RoutedEventArgs)
        ' "C:\Data" with "a.xml" gives "C:\Data\a.xml"; if FileName is itself a rooted path,
        ' Path.Combine returns it unchanged.
        Dim fullPath As String = Path.Combine(FilePath, FileName)
        ' A missing file makes the click do nothing. Shell execute opens the file with its
        ' associated program instead of trying to run it.
        If File.Exists(fullPath) Then
            Start(New ProcessStartInfo(fullPath) With {.UseShellExecute = True})
        End If
    End Sub
End Class
End Namespace
