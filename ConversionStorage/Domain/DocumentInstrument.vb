Namespace Domain

    ''' <summary>
    ''' Links a document ID to an instrument ID, with book, page and volume kept as text.
    ''' </summary>
    Public Class DocumentInstrument
        Public Property DocumentId As Integer
        Public Property InstrumentId As Integer
        Public Property Book As String
        Public Property Page As String
        Public Property VolCert As String
    End Class

End Namespace
