' User control that shows a folder stored relative to a root folder and lets the user browse for
' it or open it in Explorer. Picking a folder turns the RootFolderPath prefix into ".." through
' SubstitueRacinePath. Opening turns ".." back into RootFolderPath through SubstitueShortPath.
' FolderSubPath therefore holds the short form, like the "..\Datas\..." defaults set by
' ApplyService. RootFolderPath has to be set for either conversion to produce the expected path.
Imports System.Diagnostics.Process
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common.FilesFolders

Namespace Gravity.WPF.RoutingPreference
Public Class LabelFolderOpenPath
    Inherits Controls.UserControl
    Public Sub New()
        InitializeComponent()
    End Sub

    Public Shared ReadOnly FolderSubPathProperty As DependencyProperty = DependencyProperty.Register(NameOf(FolderSubPath), GetType(String), GetType(LabelFolderOpenPath), New PropertyMetadata("C:\"))

    Public Property FolderSubPath As String
        Get
            Return MyBase.GetValue(FolderSubPathProperty).ToString
        End Get
        Set(value As String)
            MyBase.SetValue(FolderSubPathProperty, value)
        End Set
    End Property

    Public Shared ReadOnly RootFolderPathProperty As DependencyProperty = DependencyProperty.Register(NameOf(RootFolderPath), GetType(String), GetType(LabelFolderOpenPath), New PropertyMetadata("C:\"))

    Public Property RootFolderPath As String
        Get
            Return MyBase.GetValue(RootFolderPathProperty).ToString
        End Get
        Set(value As String)
            MyBase.SetValue(RootFolderPathProperty, value)
        End Set
    End Property

    Public Shared ReadOnly LabelWidthProperty As DependencyProperty = DependencyProperty.Register(NameOf(LabelWidth), GetType(Integer), GetType(LabelFolderOpenPath), New PropertyMetadata(100))

    Public Property LabelWidth As Integer
        Get
            Return CType(MyBase.GetValue(LabelWidthProperty), Integer)
        End Get
        Set(value As Integer)
            MyBase.SetValue(LabelWidthProperty, value)
        End Set
    End Property

    Public Shared ReadOnly LabelContentProperty As DependencyProperty = DependencyProperty.Register(NameOf(LabelContent), GetType(String), GetType(LabelFolderOpenPath), New PropertyMetadata("..."))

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
    ''' Plain auto-properties, not dependency properties; FolderInputPath only sets where the browse
    ''' dialog starts.
    ''' </summary>
    Public Property IsValidPath As Boolean

    Public Property FolderInputPath As String

    Private Sub BtnFindPath_Click(sender As Object, e As RoutedEventArgs)
        Dim bIsCancel As Boolean
        ' The starting folder comes from FolderInputPath, not from FolderSubPath; when it is empty
        ' or does not exist, the dialog opens at "C:\".
        Dim defaultPath As String = If(String.IsNullOrEmpty(FolderInputPath) _
                  Or Not Directory.Exists(FolderInputPath), "C:\", FolderInputPath)

        Dim strDialogTitle As String = "Recherche de Dossiers Gravity"
        Dim strPath As String = ""

        ' appel de la Feneétre de Recherche du Path
        strPath = FileFolderWinUtils.FindPath(bIsCancel, strDialogTitle, defaultPath)
        If bIsCancel = False Then
            ' stockage du path trouvé dans FolderSubPath
            ' traitement de la racine
            FolderSubPath = SubstitueRacinePath(strPath)
        End If
    End Sub


    Private Sub BtnOpenPath_Click(sender As Object, e As RoutedEventArgs)
        ' The reverse step: "..\Datas\RollingOffset" becomes "D:\Revit
        ' Gravity\2022\Datas\RollingOffset", and a path without the ".." prefix is opened as it
        ' is.
        Dim openPath As String = SubstitueShortPath(FolderSubPath, RootFolderPath)
        ' The resolved folder is passed as Explorer's command-line argument, so Explorer opens a
        ' window on it.
        Start("explorer.exe", openPath)
    End Sub

    Private Function SubstitueShortPath(sPath As String, sPathSubs As String) As String
        Dim sPathOut As String
        sPathOut = sPath
        ' The test needs no trailing backslash, since RootFolderPath is inserted in place of ".."
        ' and the stored path keeps its own separator. Replace substitutes every ".." in the
        ' string, not only the leading one.
        If sPath.StartsWith("..") Then
            sPathOut = sPath.Replace("..", sPathSubs)
        End If
        Return sPathOut
    End Function

    Private Function SubstitueRacinePath(FullPath As String) As String
        Dim sPathOut As String
        sPathOut = FullPath
        ' String.StartsWith is case-sensitive here, so a folder outside the root, or one whose
        ' prefix differs in letter case, is stored as its full path.
        If FullPath.StartsWith(RootFolderPath) Then
            sPathOut = FullPath.Replace(RootFolderPath, "..")
        End If
        Return sPathOut
    End Function
End Class
End Namespace
