' Pairs a format with its description for filtering.
Namespace Provider

    Public Class FilterFormatItem

        Public Property Description As String
        Public Property Format As String

    End Class

End Namespace
