''' <summary>
''' Two enumerations: one with two list kinds, one with three basis options.
''' </summary>
Public Enum TypeListExplorer
    Categories
    Folder
End Enum


Public Enum BasedOn

    Element
    Origine
    View

End Enum
