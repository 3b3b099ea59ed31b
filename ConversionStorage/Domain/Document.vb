Namespace Domain

    ''' <summary>
    ''' The record that DocumentsValidator.Validate builds. Validate returns Nothing instead, and
    ''' logs an Invalid_Entry, when the number or record date is missing.
    ''' </summary>
    Public Class Document
        Public Property DocNum As String
        ''' <summary>
        ''' Nullable so a document may have no date of its own, unlike RecDateTime; DateReturned is
        ''' nullable the same way.
        ''' </summary>
        Public Property DocDate As Nullable(Of DateTime)
        Public Property RecDateTime As DateTime
        ''' <summary>
        ''' The shown tests expect DeptID to follow the instrument's department, even after
        ''' setDepartmentID gave another value.
        ''' </summary>
        Public Property DeptID As Integer
        Public Property CustID As Integer
        Public Property ReceivedFrom As String
        Public Property ReturnTo As String
        Public Property ReturnAddress1 As String
        Public Property ReturnAddress2 As String
        Public Property ReturnCity As String
        Public Property ReturnState As String
        Public Property ReturnZip As String
        Public Property DateReturned As Nullable(Of DateTime)
        Public Property Pages As Integer
        Public Property Notes As String
        Public Property Consideration As Decimal
        Public Property UCCDesc As String
        Public Property ReleasedBy As String
        Public Property FileNumber As String
        Public Property TitleNumber As String
        Public Property DateCreated As DateTime
        Public Property CreatorID As Integer
        Public Property LastModID As Integer
        Public Property DateModified As DateTime
    End Class

End Namespace
