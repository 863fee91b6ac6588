''' <summary>
''' No explicit values: Application is 0 and the default, Duct is 3.
''' </summary>
Public Enum SchemaType
    Application
    Clamps
    Pipe
    Duct
    ' Names the add-in's start-up uses for the same schemas.
    ClampSchema = Clamps
    PipeSchema = Pipe
    BranchByOutletSchema = Duct
End Enum
