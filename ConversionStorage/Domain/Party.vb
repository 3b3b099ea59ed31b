Namespace Domain

    Public Class Party
        Public Property DocumentID As Integer
        Public Property PartyName As String
        ''' <summary>
        ''' Holds a PartiesValidator.Type value as an integer; Grantee is stored as 2.
        ''' </summary>
        Public Property PartyType As Integer
        Public Property SortOrder As Integer
    End Class

End Namespace
