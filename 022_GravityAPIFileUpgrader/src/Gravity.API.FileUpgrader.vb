' Declares a file-info structure marshalled for native calls, a tooltip provider for editor
' buttons, and an icon-size enum. Option Compare Text makes string comparison case-insensitive, so
' the Select Case on button keys also matches "resetmrusource". The provider takes the hovered UI
' element, finds its EditorButton context, and fills the default tooltip text only for the two
' reset keys.
Option Compare Text

Imports System.Drawing
Imports Gravity.Win.Common
Imports Infragistics.Win
Imports Infragistics.Win.FormattedLinkLabel
Imports Infragistics.Win.UltraWinEditors
Imports Infragistics.Win.UltraWinListView
Imports System.Runtime.InteropServices
<StructLayout(LayoutKind.Sequential, CharSet:=CharSet.Auto)>
Friend Structure SHFILEINFO
    Public hIcon As IntPtr
    Public iIcon As Integer
    Public dwAttributes As Integer
    ''' <summary>
    ''' ByValTStr stores fixed-length character buffers inside the structure, so its size follows
    ''' the native layout field for field.
    ''' </summary>
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=260)>
    Public szDisplayName As String
    <MarshalAs(UnmanagedType.ByValTStr, SizeConst:=80)>
    Public szTypeName As String
End Structure

Friend Class InsEditorButtonToolTipProvider
    Implements IToolTipItem

    Private Function ProvideToolTip(ByVal mousePosition As Point, eElement As UIElement, ByVal previousToolTipElement As UIElement,
                                      ByVal toolTipInfoDefault As ToolTipInfo) As ToolTipInfo Implements IToolTipItem.GetToolTipInfo

        ' TryCast yields Nothing when the context is not an EditorButton, and the default tooltip
        ' is then returned untouched.
        Dim editorButton As EditorButton = TryCast(eElement.GetContext(GetType(EditorButton), False), EditorButton)
        If editorButton IsNot Nothing Then

            Select Case editorButton.Key
                Case "ResetMRUSource"
                    toolTipInfoDefault.ToolTipText = $"Pressez sur le bouton pour effacer la liste des recents..."
                Case "ResetMRUCible"
                    toolTipInfoDefault.ToolTipText = $"Pressez sur le bouton pour effacer la liste des recents..."
            End Select

        End If

        ' Buttons with other keys get the default info back unchanged.
        Return toolTipInfoDefault
    End Function
End Class

Public Enum IconSize
    Large
    Small
End Enum
