''' <summary>
''' Gathers a document ID, party name, party type and sort order, then Validate builds a
''' ConversionStorage.Domain.Party from them, cutting an over-long name instead of rejecting it.
''' </summary>
Public Class PartiesValidator
    Public Enum Type
        Grantor = 1
        Grantee = 2
    End Enum
    Dim iDocID As Integer
    Dim sPartyName As String
    Dim tPartyType As Type
    Dim iSortOrder As Integer

    Public Sub setDocID(ByVal DocID As Integer)
        iDocID = DocID
    End Sub

    Public Sub setPartyName(ByVal PartyName As String)
        sPartyName = PartyName
    End Sub

    Public Sub setPartyType(ByVal PartyType As Type)
        tPartyType = PartyType
    End Sub

    Public Sub setSortOrder(ByVal SortOrder As Integer)
        ' Zero and negative values throw; if this setter is never called, Validate passes on the
        ' default 0.
        If SortOrder > 0 Then
            iSortOrder = SortOrder
        Else
            Throw New ArgumentException("SortOrder needs to be positive: " + CStr(SortOrder))
        End If
    End Sub

    Public Function Validate() As ConversionStorage.Domain.Party

        ' An 85-character name keeps its first 70 characters; a name that was never set is Nothing
        ' and throws NullReferenceException on Length.
        If sPartyName.Length > 70 Then
            sPartyName = sPartyName.Substring(0, 70)
        End If
        Dim tempParty As New ConversionStorage.Domain.Party
        tempParty.DocumentID = iDocID
        tempParty.PartyName = sPartyName
        ' The enum's number is stored, so Grantor becomes 1 and Grantee becomes 2.
        tempParty.PartyType = CType(tPartyType, Integer)
        tempParty.SortOrder = iSortOrder
        Return tempParty

    End Function
End Class
