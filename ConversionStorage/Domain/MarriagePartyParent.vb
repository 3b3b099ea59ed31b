Namespace Domain

    Public Class MarriagePartyParent
        Public Property PartyID As Integer
        Public Property Type As Integer
        Public Property FirstName As String
        Public Property MiddleName As String
        Public Property LastName As String
        Public Property FullName As String
        Public Property MaidenName As String
        ''' <summary>
        ''' Place of birth as a States ID, matched by abbreviation or full name; 0 when no state
        ''' matches.
        ''' </summary>
        Public Property POB As Integer
        Public Property Location As String
        Public Property Address As String
        Public Property City As String
        ''' <summary>
        ''' A State ID parsed from numeric text; text such as "MI" is rejected with
        ''' InvalidCastException.
        ''' </summary>
        Public Property State As Integer
        Public Property Zip As String
    End Class

End Namespace
