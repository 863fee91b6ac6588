Imports Infragistics.Win
Imports Infragistics.Win.UltraWinEditors

''' <summary>
''' Tooltip of the editor buttons of CFImportParameter (profile combo and files filter), set on
''' the button element when the mouse enters it. Other buttons keep the default tooltip.
''' </summary>
Friend Class ToolTipProvider
    Implements IToolTipItem

    Private Function GetToolTipInfo(ByVal mousePosition As Point, ByVal element As UIElement, ByVal previousToolTipElement As UIElement,
                                    ByVal toolTipInfoDefault As ToolTipInfo) As ToolTipInfo Implements IToolTipItem.GetToolTipInfo
        Dim Button As EditorButton = TryCast(element.GetContext(GetType(EditorButton), False), EditorButton)
        If Button IsNot Nothing Then
            Select Case Button.Key
                Case "OpenFileNodePad"
                    toolTipInfoDefault.ToolTipText = "Ouvre le fichier des paramètres du profil dans le Bloc-notes..."
                Case "BtnDefaultFilterFiles"
                    toolTipInfoDefault.ToolTipText = "Rétablit le filtre de recherche par défaut (*.rfa)"
            End Select
        End If
        Return toolTipInfoDefault
    End Function
End Class
