''' <summary>
''' No explicit values: Application is 0 and the default, Duct is 3.
''' </summary>
Public Enum SchemaType
    Application
    Clamps
    Pipe
    Duct
End Enum
