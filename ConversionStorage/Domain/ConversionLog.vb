Namespace Domain

    ''' <summary>
    ''' One conversion log entry. Type and ConversionSection hold enum names from GlobalMethods as
    ''' text, such as "Truncation" and "Documents".
    ''' </summary>
    Public Class ConversionLog
        Public Property DocID As Integer
        Public Property DocNumber As String
        Public Property OriginalValue As String
        Public Property NewValue As String
        Public Property Exception As String
        Public Property InnerException As String
        Public Property Comment As String
        Public Property ConversionSection As String
        Public Property Type As String
    End Class

End Namespace
