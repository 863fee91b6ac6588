''' <summary>
''' The level of a node in the classification tree (Classification, Categorie, SousCategorie), as
''' the template selectors read it.
''' </summary>
Public Enum ItemSelector
    Classification = 0
    Categorie = 1
    SousCategorie = 2
End Enum
