''' <summary>
''' Collects the link from one document to a related one, given either as the related document's ID
''' or as a document number, book and page. Validate checks that exactly one of those two forms was
''' used before it builds a ConversionStorage.Domain.RelatedDocument. The setters reject bad values
''' as they arrive, so Validate only has to decide which form applies.
''' </summary>
Public Class RelatedDocsValidator
    Public Enum Fields
        RelatedDocID = 0
        DocID = 1
        RelationID = 2
        RelatedDocNumber = 3
        RelatedBook = 4
        RelatedPage = 5
        PartialRelease = 6
        FullRelease = 7
        Released = 8
        SortOrder = 9
        RelatedVolCert = 10
    End Enum

    ''' <summary>
    ''' Zero and empty strings mean "not set", and Validate relies on this to tell which form of
    ''' reference was given.
    ''' </summary>
    Dim iRelatedDocID As Integer = 0
    Dim iDocID As Integer = 0
    Dim iRelationID As Integer = 0
    Dim sRelatedDocNumber As String = String.Empty
    Dim sRelatedBook As String = String.Empty
    Dim sRelatedPage As String = String.Empty
    Dim bPartialRelease As Boolean = False
    Dim bFullRelease As Boolean = False
    Dim bReleased As Boolean = False
    Dim iSortOrder As Integer = 0
    Dim sRelatedVolCert As String = String.Empty


    Public Sub setDocID(ByVal docID As Integer)
        ' Zero and negative values are rejected; Validate repeats the test to catch a setter that
        ' was never called.
        If docID > 0 Then
            iDocID = docID
        Else
            Throw New ArgumentOutOfRangeException("DocID", "DocID must be a positive integer")
        End If
    End Sub

    ''' <summary>
    ''' The value must be numeric text of at most 20 characters; CInt throws InvalidCastException
    ''' otherwise, and Nothing throws on the Length check.
    ''' </summary>
    Public Sub setRelatedDocID(ByVal RelatedDocID As String)
        If RelatedDocID.Length > 20 Then
            Throw New ArgumentOutOfRangeException("RelatedDocNumber", "RelatedDocNumber must be 20 characters or fewer")
        Else
            ' Any non-zero result, such as -3 from "-3", counts as set in Validate, while "0"
            ' leaves the ID unset.
            iRelatedDocID = CInt(RelatedDocID)
        End If
    End Sub

    Public Sub setRelatedDocNumber(ByVal RelatedDocNum As String)
        ' An empty string is allowed and counts as not set in Validate; Nothing throws
        ' NullReferenceException on the Length check.
        If RelatedDocNum.Length > 20 Then
            Throw New ArgumentOutOfRangeException("RelatedDocNumber", "RelatedDocNumber must be 20 characters or fewer")
        Else
            sRelatedDocNumber = RelatedDocNum
        End If
    End Sub

    Public Sub setRelatedBook(ByVal RelatedBook As String)
        If RelatedBook.Length > 30 Then
            Throw New ArgumentOutOfRangeException("RelatedBook", "RelatedBook must be 30 characters or fewer")
        Else
            sRelatedBook = RelatedBook
        End If
    End Sub

    Public Sub setRelatedPage(ByVal RelatedPage As String)
        If RelatedPage.Length > 10 Then
            Throw New ArgumentOutOfRangeException("RelatedPage", "RelatedPage must be 10 characters or fewer")
        Else
            sRelatedPage = RelatedPage
        End If
    End Sub

    'This validate only requires the documentID to be set, if the RelatedDocID is set
    'then none of the other related fields need to be set.  if the Related docID is not set
    'then at least one of the other related fields needs to be set. 
    Public Function Validate() As ConversionStorage.Domain.RelatedDocument
        Dim tmpRelatedDoc As ConversionStorage.Domain.RelatedDocument = Nothing
        ' With docID 5: RelatedDocID 0 with book "12" and page "34" gives a record holding
        ' RelatedDocID 0 and those strings; RelatedDocID 88 with book "12" throws; RelatedDocID 0
        ' with all three strings empty also throws.
        If iDocID > 0 Then
            If iRelatedDocID = 0 Then
                ' VB's And evaluates all three comparisons; when all three are empty, neither form
                ' of reference was supplied.
                If sRelatedDocNumber = String.Empty And sRelatedBook = String.Empty And sRelatedPage = String.Empty Then
                    Throw New System.ArgumentException("If the RelatedDocID is not set, then one or more of the other related fields need to be set.", "RelatedDocID")
                Else
                    tmpRelatedDoc = New ConversionStorage.Domain.RelatedDocument
                    tmpRelatedDoc.DocID = iDocID
                    tmpRelatedDoc.RelatedDocID = iRelatedDocID
                    tmpRelatedDoc.RelatedDocNumber = sRelatedDocNumber
                    tmpRelatedDoc.RelatedBook = sRelatedBook
                    tmpRelatedDoc.RelatedPage = sRelatedPage

                End If
            Else
                If sRelatedDocNumber = String.Empty And sRelatedBook = String.Empty And sRelatedPage = String.Empty Then
                    ' Only the ID form reaches this point, so the three strings copied below are
                    ' always empty.
                    tmpRelatedDoc = New ConversionStorage.Domain.RelatedDocument
                    tmpRelatedDoc.DocID = iDocID
                    tmpRelatedDoc.RelatedDocID = iRelatedDocID
                    tmpRelatedDoc.RelatedDocNumber = sRelatedDocNumber
                    tmpRelatedDoc.RelatedBook = sRelatedBook
                    tmpRelatedDoc.RelatedPage = sRelatedPage
                Else
                    Throw New System.ArgumentException("If the RelatedDocID is set, then you shouldn't set any of the other related fields.", "RelatedDocID")
                End If
            End If
        Else
            Throw New System.ArgumentException("DocID has to be set.", "DocID")
        End If
        ' Every path either throws or assigns tmpRelatedDoc, so its starting value of Nothing
        ' never reaches the caller.
        Return tmpRelatedDoc
    End Function

End Class
