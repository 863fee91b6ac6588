' Defines the data objects behind the file cleaner's lists. FilesListItem holds one found file
' with its icon, folder and a preformatted modification time, plus a selection flag that the
' constructor leaves False. LwViewData pairs a bitmap with a name, and LwItemSort orders those
' items by name without regard to case. FilterItem keeps a named set of patterns and exclusions,
' both as arrays and as comma-joined strings built at construction.
Imports Gravity.WPF.ButtonsControl
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Collections
Namespace Gravity.WPF.FilesCleaner
Public Class FilesListItem

    Private m_IsSelected As Boolean

    Private ReadOnly m_Icon As System.Drawing.Icon
    Private ReadOnly m_FileName As String
    Public ReadOnly Property Icon() As System.Drawing.Icon
        Get
            Return m_Icon
        End Get
    End Property

    Public ReadOnly Property FileName() As String
        Get
            Return m_FileName
        End Get
    End Property

    Private ReadOnly m_DirectoryName As String
    Public ReadOnly Property DirectoryName() As String
        Get
            Return m_DirectoryName
        End Get
    End Property

    Private ReadOnly m_ModificationDate As String
    Public ReadOnly Property ModificationDate() As String
        Get
            Return m_ModificationDate
        End Get
    End Property

    Public ReadOnly Property Image As Drawing.Bitmap
        Get
            ' Converts the icon on every read, so each access returns a new bitmap; a Nothing icon
            ' makes this throw.
            Return Icon.ToBitmap()
        End Get

    End Property

    Public Property IsSelected As Boolean
        Get
            Return m_IsSelected
        End Get
        Set(value As Boolean)
            m_IsSelected = value
        End Set
    End Property

    Public Sub New(Icon As System.Drawing.Icon, FileName As String, DirectoryName As String, ModificationDate As Date)
        MyBase.New()
        m_Icon = Icon
        m_FileName = FileName
        m_DirectoryName = DirectoryName
        ' Keeps only text, built from the current culture's short date and short time formats
        ' joined by one space; the Date value itself is not stored.
        m_ModificationDate = ModificationDate.ToShortDateString & " " & ModificationDate.ToShortTimeString
    End Sub
End Class
Public Class LwViewData
    Private ReadOnly m_icon As System.Drawing.Bitmap
    Private ReadOnly m_name As String
    Public Sub New(ByVal icon As System.Drawing.Bitmap, ByVal name As String)
        m_icon = icon
        m_name = name
    End Sub

    Public ReadOnly Property Icon As System.Drawing.Bitmap
        Get
            Return Me.m_icon
        End Get
    End Property

    Public ReadOnly Property Name As String
        Get
            Return Me.m_name
        End Get
    End Property

End Class
Public Class LwItemSort
    Implements IComparer

    Private m_Desc As Boolean

    Public Sub New(ByVal Desc As Boolean)
        m_Desc = Desc
    End Sub

    Public Function Compare(x As Object, y As Object) As Integer Implements IComparer.Compare
        Dim intReturnValue As Integer
        ' Descending order comes from swapping the arguments rather than negating the result; both
        ' objects must be LwViewData or the casts throw.
        If m_Desc Then
            ' TU MODIFIES LES X AVEC LES Y
            intReturnValue = (New CaseInsensitiveComparer).Compare(CType(y, LwViewData).Name, CType(x, LwViewData).Name)
        Else
            intReturnValue = (New CaseInsensitiveComparer).Compare(CType(x, LwViewData).Name, CType(y, LwViewData).Name)
        End If
        Return intReturnValue
    End Function
End Class
Public Class FilterItem
    Public Sub New()
        MyBase.New()
        ' Only FilterArray is set here; FilterName, ExcludeFile and both content strings stay
        ' Nothing.
        FilterArray = Array.Empty(Of String)
    End Sub

    Public Sub New(
        sFilterName As String,
       sFilterArray() As String,
       sExcludeFile() As String)
        MyBase.New()
        FilterName = sFilterName
        FilterArray = sFilterArray
        ExcludeFile = sExcludeFile
        ' Joined once, so later changes to the arrays do not update these strings. For example,
        ' {"*.tmp","*.log"} gives "*.tmp,*.log". A Nothing array makes String.Join throw.
        FilterContent = String.Join(","c, FilterArray)
        ExcludeFileContent = String.Join(","c, ExcludeFile)


    End Sub

    Public Property FilterName As String
    Public Property FilterArray As String()
    Public Property ExcludeFile As String()
    Public Property FilterContent As String
    Public Property ExcludeFileContent As String
End Class
End Namespace
