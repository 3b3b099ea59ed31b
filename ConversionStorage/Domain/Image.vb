Namespace Domain

    ''' <summary>
    ''' Page image of a recorded document; the validator rejects a DocID or PageNumber below one.
    ''' </summary>
    Public Class Image
        Public Property ID As Integer
        Public Property DocID As Integer
        Public Property FileName As String
        Public Property PageNumber As Integer
        Public Property RelativePath As String
    End Class

End Namespace
