Namespace Domain

    ''' <summary>
    ''' The validator cuts Name to 70, Code to 10 and Description to 50 characters.
    ''' </summary>
    Public Class Subdivision
        Public Property Name As String
        Public Property Code As String
        Public Property Description As String
    End Class

End Namespace
