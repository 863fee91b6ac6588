''' <summary>
''' Menu style choice; the brackets let the Group keyword serve as a member name.
''' </summary>
Public Enum StyleMenu
    Standard
    [Group]
End Enum
