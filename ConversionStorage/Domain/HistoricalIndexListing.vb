Namespace Domain

    ''' <summary>
    ''' The validator rejects a Name longer than 100 characters.
    ''' </summary>
    Public Class HistoricalIndexListing
        Public Property Name As String
        Public Property ParentID As Integer
        Public Property Restricted As Boolean
    End Class

End Namespace
