Namespace Domain

    ''' <summary>
    ''' Either RelatedDocID is set, or RelatedDocNumber, RelatedBook and RelatedPage describe the
    ''' document; Validate rejects both together and neither.
    ''' </summary>
    Public Class RelatedDocument
        Public Property DocID As Integer
        Public Property RelatedDocID As Integer
        Public Property RelatedDocNumber As String
        Public Property RelatedBook As String
        Public Property RelatedPage As String
    End Class

End Namespace
