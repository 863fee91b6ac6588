' Bit flags for clamp updater behaviour, each a distinct power of two so several combine with Or.
Imports System.ComponentModel

<System.Flags>
Public Enum ClampUpdaterOptions
    <Description("Aucune Action")> None = 0
    <Description("Ne pas déplacer")> DoNotMove = 1
    <Description("Ne pas supprimer")> DoNotDelete = 2
    <Description("Ne pas changer le diamètre")> DoNotChangeSize = 4
    <Description("Ne pas enregistrer les datas")> NoDataExtention = 8
    <Description("Ne pas mettre à jour")> CannotBeUpdated = 16
    ''' <summary>
    ''' Value 32 sets bit 5, which no other option uses.
    ''' </summary>
    <Description("Déplacer pour éditer")> TranslateToEdit = 32
End Enum
