' Hands out bitmaps for IconName values and caches them one per enum value. GetBitmap converts the
' icon from GetIcon on first use and keeps the result in an array indexed by the enum's integer
' value. GetIcon looks for an embedded .ICO resource first and then falls back to the resource
' manager. Dispose releases every cached bitmap.
Imports System.Drawing
Imports System.IO
Imports System.Reflection

Namespace Gravity.WPF.FilesCleaner

Public Class IconManager
    Implements IDisposable

    ''' <summary>
    ''' The array size sets the valid IconName range: values 0 to 10 fit, and an eleventh value or
    ''' higher would throw IndexOutOfRangeException in GetBitmap.
    ''' </summary>
    Private Shared ReadOnly iconCount As Integer = 11,
        iconFolderName As String = "Icons",
        namespaceName As String = "Dravetix.WPF.FilesCleaner"

    Private bitmaps(iconCount - 1) As Bitmap

    Private Function GetIcon(ByVal iconName As IconName) As Icon
        ' The embedded resource is looked up as "Dravetix.WPF.FilesCleaner.<name>.ICO" first, then
        ' in the resource file.
        Dim resourceName As String = String.Format("{0}.{1}.ICO", namespaceName, iconName.ToString())
        Dim execAssembly As Assembly = Assembly.GetExecutingAssembly()
        Dim stream As Stream = New MemoryStream()
        stream = execAssembly.GetManifestResourceStream(resourceName)
        Dim icon As Icon = Nothing
        If (stream IsNot Nothing) Then
            icon = New Icon(stream)
            stream.Close()
        Else
            ' If neither source has the icon, Nothing is returned and GetBitmap leaves the slot
            ' empty, so it tries again on the next call.
            icon = Resources.Resources.ResourceManager.GetObject(iconName.ToString())
        End If
        Return icon
    End Function

    Public Function GetBitmap(ByVal iconName As IconName) As Bitmap
        Dim index As Integer = CInt(iconName)
        ' Each icon is loaded once; ToBitmap makes a separate Bitmap, so the Icon can be disposed
        ' right away.
        If (bitmaps(index) Is Nothing) Then
            Dim icon As Icon = GetIcon(iconName)
            If (icon IsNot Nothing) Then
                bitmaps(index) = icon.ToBitmap()
                icon.Dispose()
            End If
        End If
        Return bitmaps(index)
    End Function

    ''' <summary>
    ''' Bitmaps already handed to callers become unusable after this; emptied slots make a later
    ''' GetBitmap load them again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose

        For i As Integer = 0 To iconCount - 1
            If (bitmaps(i) IsNot Nothing) Then
                bitmaps(i).Dispose()
                bitmaps(i) = Nothing
            End If
        Next

    End Sub
End Class

End Namespace
