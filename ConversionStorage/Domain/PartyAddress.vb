Namespace Domain

    Public Class PartyAddress
        Public Property PartyID As Integer
        Public Property Address1 As String
        Public Property Address2 As String
        Public Property City As String
        ''' <summary>
        ''' Either two characters or Nothing; the validator rejects empty text and longer codes.
        ''' </summary>
        Public Property State As String
        Public Property Zip As String
    End Class

End Namespace
