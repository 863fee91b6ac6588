''' <summary>
''' Names the explorer's request kinds, with None meaning no request.
''' </summary>
Public Enum RequestId_Explorer
    None
    Refresh
    Place
    SetHistory
    GetHistory
    EditFamily
End Enum
