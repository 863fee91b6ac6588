' Lists pipe and plumbing element categories as Integer codes, each tagged with a French display
' label through a System.ComponentModel Description attribute. The labels can be read back at run
' time by reflection on the field's attribute.
Imports System.ComponentModel

Public Enum BuiltInApiType As Integer
    ''' <summary>
    ''' -1 marks an invalid or missing designation and 0 stands for all types, so real categories
    ''' start at 1.
    ''' </summary>
    <Description("Invalide ou vide")> INVALID = -1 'désignation invalide ou manquante
    <Description("Tous Types")> ALL = 0 'tous
    <Description("Tuyau")> PIPE = 1 'IPD-tuyau
    <Description("Raccord")> FITTING = 2 'IPD-RCD  (raccord quelconque)  
    <Description("Coude")> ELBOW = 3
    <Description("Té")> TEE = 4
    <Description("Piquage")> TAP = 5
    <Description("Croix")> CROSS = 6
    <Description("Union")> UNION = 7
    <Description("Transition")> TRANSITION = 8
    <Description("Réduction")> REDUCTION = 9
    <Description("Bride")> FLANGE = 10
    <Description("Cape")> CAP = 11
    <Description("Robinetterie")> VALVE = 12 'IPD-Rob
    <Description("Element de fixation Type Collier")> CLAMP = 13 'IPD-elmts,attach,colier
    <Description("Element de construction")> ELM_CONSTRUCTION = 14 'IPD-Elmts,construction
    <Description("Element de coffrage")> ELM_FORMWORK = 15 'IPD-Elmts,formwork              
    <Description("Appareils sanitaires ")> ELM_SANITARY_FIXTURE = 16 'IPD-pct,elmts,toilet
    <Description("Accessoires sanitaires ")> ELM_SANITARY_ACCESSORY = 17 'IPD-pct,Access.Sani
End Enum
