' User control pairing a check box with a folder path and a browse button. The path, the check box
' caption and its checked state are dependency properties, so XAML can bind them. The path binds
' two-way by default, so a folder picked in the browse dialog flows back to the bound source
' without any Mode setting.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports Gravity.WIN.Common.FilesFolders

Namespace Gravity.WPF.RoutingPreference
Public Class CheckBoxFolderPath
    Inherits Controls.UserControl
    Public Shared ReadOnly FolderPathProperty As DependencyProperty = DependencyProperty.Register(NameOf(FolderPath), GetType(String), GetType(CheckBoxFolderPath), New FrameworkPropertyMetadata() With {.BindsTwoWayByDefault = True})

    Public Property FolderPath As String
        Get
            Return CType(MyBase.GetValue(FolderPathProperty), String)
        End Get
        Set(value As String)
            MyBase.SetValue(FolderPathProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Shows "..." as the caption until one is set or bound.
    ''' </summary>
    Public Shared ReadOnly CkeckBoxContentProperty As DependencyProperty = DependencyProperty.Register(NameOf(CkeckBoxContent), GetType(String), GetType(CheckBoxFolderPath), New PropertyMetadata("..."))

    Public Property CkeckBoxContent As String
        Get
            Return CType(MyBase.GetValue(CkeckBoxContentProperty), String)
        End Get
        Set(value As String)
            MyBase.SetValue(CkeckBoxContentProperty, value)
        End Set
    End Property

    Public Shared ReadOnly CkeckBoxIsCheckedProperty As DependencyProperty = DependencyProperty.Register(NameOf(CkeckBoxIsChecked), GetType(Boolean), GetType(CheckBoxFolderPath), New PropertyMetadata(False))

    Public Property CkeckBoxIsChecked As Boolean
        Get
            Return CType(MyBase.GetValue(CkeckBoxIsCheckedProperty), Boolean)
        End Get
        Set(value As Boolean)
            MyBase.SetValue(CkeckBoxIsCheckedProperty, value)
        End Set
    End Property

    ''' <summary>
    ''' Pack URI of the button icon inside the Gravity.WPF assembly.
    ''' </summary>
    Public ReadOnly Property DisplayedImagePath() As String
        Get
            Return "/Gravity.WPF;component/Images/Find.png"
        End Get
    End Property

    Private Sub BtnFindPath_Click(sender As Object, e As RoutedEventArgs)
        Dim bIsCancel As Boolean
        ' With Or both operands are evaluated, but Directory.Exists returns False for an empty or
        ' Nothing path instead of throwing; an empty or missing folder makes the dialog start at
        ' "C:\".
        Dim defaultPath As String = If(String.IsNullOrEmpty(FolderPath) _
                                       Or Not Directory.Exists(FolderPath), "C:\", FolderPath)

        Dim strDialogTitle As String = "Recherche de Dossiers Gravity"
        Dim strPath As String = ""

        ' appel de la Feneétre de Recherche du Path
        strPath = FileFolderWinUtils.FindPath(bIsCancel, strDialogTitle, defaultPath)
        ' On cancel the bound path keeps its previous value.
        If bIsCancel = False Then
            FolderPath = strPath
        End If
    End Sub

    ''' <summary>
    ''' Expects sPathSubs to end with a backslash, because the "..\" it replaces includes one:
    ''' "..\Datas\AutoParameter" with "D:\Root\" gives "D:\Root\Datas\AutoParameter". sPath must not
    ''' be Nothing.
    ''' </summary>
    Private Function SubstituePath(sPath As String, sPathSubs As String) As String
        Dim sPathOut As String
        sPathOut = sPath
        If sPath.StartsWith("..\") Then
            sPathOut = sPath.Replace("..\", sPathSubs)
        End If
        Return sPathOut
    End Function
End Class
End Namespace
