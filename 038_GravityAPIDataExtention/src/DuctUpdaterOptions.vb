' Bit flags for duct updater behaviour, each a distinct power of two, so DoNotMove Or DoNotDelete
' gives 3.
Imports System.ComponentModel

<System.Flags>
Public Enum DuctUpdaterOptions
    <Description("Aucune Action")> None = 0
    <Description("Ne pas déplacer")> DoNotMove = 1
    <Description("Ne pas supprimer")> DoNotDelete = 2
    <Description("Ne pas changer le diamètre")> DotChangeSize = 4
    <Description("Ne pas enregistrer les datas")> NoDataExtention = 8
    <Description("Ne pas mettre à jour")> CannotBeUpdated = 16
End Enum
