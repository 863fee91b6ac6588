' Declares comparison operators and report message kinds, whose Description attributes supply
' display text for CsConvertUnitUtils.GetEnumDescription.
Imports System.ComponentModel
Public Enum LogicalOperator
    <Description("==")>
    Equals
    <Description("<>")>
    NotEqual
    <Description(">")>
    Greater
    <Description(">=")>
    GreaterOrEqual
    <Description("<")>
    Lower
    <Description("<=")>
    LowerOrEqual
End Enum

Public Enum ReportMessageTypes
    None
    <Description("Warning")>
    Warning
    <Description("Error")>
    [Error]
    <Description("Information")>
    Information
End Enum
