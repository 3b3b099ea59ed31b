''' <summary>
''' Checks RelatedDocsValidator, which links a document to another either by the related document's
''' ID or by its number, book and page. Validate requires the DocID and exactly one of the two ways,
''' and throws ArgumentException otherwise. The setters throw ArgumentOutOfRangeException for a
''' DocID below one or for overlong text. Fields left unset come back as empty strings, and
''' RelatedDocID as 0.
''' </summary>
Public Class RelatedDocsValidatorTests

    <Fact>
    Public Sub ConvertsARelatedDocumentByItsID()
        Dim v As New RelatedDocsValidator()
        v.setDocID(41)
        ' The related ID arrives as text and is stored as the integer 17.
        v.setRelatedDocID("17")
        Dim r = v.Validate()
        Assert.Equal({41, 17}, {r.DocID, r.RelatedDocID})
        Assert.Equal({"", "", ""}, {r.RelatedDocNumber, r.RelatedBook, r.RelatedPage})
    End Sub

    <Fact>
    Public Sub RelatedDocumentWithoutAnIDIsTakenByItsFields()
        Dim v As New RelatedDocsValidator()
        v.setDocID(41)
        v.setRelatedBook("12")
        v.setRelatedPage("345")
        Dim r = v.Validate()
        Assert.Equal({41, 0}, {r.DocID, r.RelatedDocID})
        Assert.Equal({"", "12", "345"}, {r.RelatedDocNumber, r.RelatedBook, r.RelatedPage})
    End Sub

    <Fact>
    Public Sub ValidateRejectsNoDocIDNoRelatedValuesAndAnIDWithFields()
        Dim noDoc As New RelatedDocsValidator()
        noDoc.setRelatedDocID("17")
        ' ParamName names the missing field.
        Assert.Equal("DocID", Assert.Throws(Of ArgumentException)(Sub() noDoc.Validate()).ParamName)

        Dim nothingRelated As New RelatedDocsValidator()
        nothingRelated.setDocID(41)
        ' Only the start of each message is matched, so the wording after it can change without
        ' breaking the test.
        Assert.StartsWith("If the RelatedDocID is not set", Assert.Throws(Of ArgumentException)(Sub() nothingRelated.Validate()).Message)

        Dim both As New RelatedDocsValidator()
        both.setDocID(41)
        both.setRelatedDocID("17")
        both.setRelatedDocNumber("2026-000001")
        Assert.StartsWith("If the RelatedDocID is set", Assert.Throws(Of ArgumentException)(Sub() both.Validate()).Message)
    End Sub

    <Fact>
    Public Sub SettersRejectANonPositiveDocIDAndOverlongText()
        Dim v As New RelatedDocsValidator()
        Dim setters As Action() = {Sub() v.setDocID(0), Sub() v.setRelatedDocID(Digits(21)), Sub() v.setRelatedDocNumber(Digits(21)), Sub() v.setRelatedBook(Digits(31)), Sub() v.setRelatedPage(Digits(11))}
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
    End Sub

End Class
