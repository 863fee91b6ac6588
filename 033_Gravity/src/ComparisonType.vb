' The five relational comparisons a value can be checked against.
Imports System.ComponentModel.DataAnnotations

Public Enum ComparisonType
    LessThan
    LessThanOrEqualTo
    EqualTo
    GreaterThan
    GreaterThanOrEqualTo
End Enum
