''' <summary>
''' Conduit kinds. Undefined, Tuyau and Gaine alias None, Pipe and Duct.
''' </summary>
Public Enum SelectedConduitType
    None
    Pipe
    Duct
    Undefined = None
    Tuyau = Pipe
    Gaine = Duct
End Enum
