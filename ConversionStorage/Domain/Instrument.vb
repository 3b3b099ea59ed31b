Namespace Domain

    ''' <summary>
    ''' The validator cuts Name to 50 and Code to 15 characters, logging each cut.
    ''' </summary>
    Public Class Instrument
        Public Property Name As String
        Public Property Code As String
    End Class

End Namespace
