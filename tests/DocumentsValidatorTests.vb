''' <summary>
''' Exercises DocumentsValidator: each test fills a validator through its setters, reads the
''' Document from Validate and the DocumentInstrument from ValidateDocInstrument, and checks what
''' the shared log list gained. Setters that cut or reject a value append to the log passed in,
''' while overlong plain text throws ArgumentOutOfRangeException. Instrument lookups need a
''' connection from TestData.OpenDatabase, whose rows give instrument IDs 1 to 3 with departments 9,
''' 3 and 4. Validate itself logs and returns Nothing when the document number or record date is
''' missing.
''' </summary>
Public Class DocumentsValidatorTests

    <Fact>
    Public Sub ConvertsADocument()
        Dim log As New List(Of ConversionLog)
        Dim doc As New DocumentsValidator()
        doc.setDocNumber("2026-000123")
        doc.setDocumentDate(New DateTime(2026, 3, 2))
        doc.setRecordDateTime(New DateTime(2026, 3, 4, 10, 30, 0))
        doc.setCustomerID(17, "17", Nothing, "", log)
        doc.setReceivedFrom("First Title Co")
        doc.setReturnTo("Jane Roe")
        doc.setReturnAdd1("12 Main St")
        doc.setReturnAdd2("Suite 4")
        doc.setReturnCity("Lansing")
        doc.setReturnState("MI")
        ' An empty ConversionLog serves as the template, and a ten-character zip with a dash is
        ' accepted, so nothing is logged.
        doc.setReturnZip("48933-1234", log, New ConversionLog())
        doc.setDateReturned(New DateTime(2026, 3, 9))
        ' Pages arrives as text and ends up as the integer 4.
        doc.setPages("4")
        doc.setNotes("Rerecorded")
        doc.setConsideration(1500.5D)
        doc.setUCCDesc("Farm equipment", "", log)
        doc.setReleasedBy("First Bank", "", log)
        doc.setFileNumber("F-9", "", log)
        doc.setTitleNumber("T-1", "", log)
        doc.setCreatorID("12", "12", "", log)
        doc.setCreateDateTime(New DateTime(2026, 3, 4), "", "", log)
        doc.setLastModDateTime(New DateTime(2026, 3, 5), "", "", log)
        ' Passing Nothing after a real date keeps the earlier date, as the asserts on DateCreated
        ' and DateModified show.
        doc.setCreateDateTime(Nothing, "", "", log)
        doc.setLastModDateTime(Nothing, "", "", log)
        ' These take Nothing without logging anything; Document has no fields for these dates.
        doc.setValidatedDate(Nothing, "", "", log)
        doc.setExpirationDate(Nothing, "", "", log)

        Dim d = doc.Validate(log)
        Assert.Equal({"2026-000123", "First Title Co", "Jane Roe", "12 Main St", "Suite 4", "Lansing", "MI", "48933-1234", "Rerecorded", "Farm equipment", "First Bank", "F-9", "T-1"},
                     {d.DocNum, d.ReceivedFrom, d.ReturnTo, d.ReturnAddress1, d.ReturnAddress2, d.ReturnCity, d.ReturnState, d.ReturnZip, d.Notes, d.UCCDesc, d.ReleasedBy, d.FileNumber, d.TitleNumber})
        Assert.Equal({New DateTime(2026, 3, 2), New DateTime(2026, 3, 4, 10, 30, 0), New DateTime(2026, 3, 9)}, {d.DocDate.Value, d.RecDateTime, d.DateReturned.Value})
        Assert.Equal({New DateTime(2026, 3, 4), New DateTime(2026, 3, 5)}, {d.DateCreated, d.DateModified})
        Assert.Equal({4, 17, 1, 1}, {d.Pages, d.CustID, d.CreatorID, d.LastModID})
        Assert.Equal(1500.5D, d.Consideration)
        ' Every value was within its limits, so the log stays empty.
        Assert.Empty(log)
    End Sub

    ''' <summary>
    ''' An instrument found by name sets both the instrument ID and, through its row, the
    ''' department; a name with no match falls back to the UNKNOWN row.
    ''' </summary>
    <Fact>
    Public Sub InstrumentFoundByNameGivesItsIDAndDepartmentAndUnknownNamesFallBack()
        Dim log As New List(Of ConversionLog)
        ' Using disposes the in-memory database at the end, so every lookup must run inside this
        ' block.
        Using con = TestData.OpenDatabase()
            Dim doc As New DocumentsValidator()
            doc.setDocNumber("2026-000123")
            doc.setRecordDateTime(New DateTime(2026, 3, 4))
            ' MORTGAGE is row 3 in TestData, and its DeptID is 4.
            doc.setInstrumentName(con, "MORTGAGE")
            doc.setBook("12", log)
            doc.setPage("345", log)
            doc.setVolume("7", "", log)
            ' 41 is the document ID handed in; the instrument ID comes from the earlier lookup.
            Dim di = doc.ValidateDocInstrument(41)
            Assert.Equal({41, 3}, {di.DocumentId, di.InstrumentId})
            Assert.Equal({"12", "345", "7"}, {di.Book, di.Page, di.VolCert})
            Assert.Equal(4, doc.Validate(log).DeptID)

            Dim unknown As New DocumentsValidator()
            unknown.setDocNumber("2026-000124")
            unknown.setRecordDateTime(New DateTime(2026, 3, 4))
            ' No row matches, so the UNKNOWN row is used: ID 1 with department 9.
            unknown.setInstrumentName(con, "NO SUCH INSTRUMENT")
            Assert.Equal(1, unknown.ValidateDocInstrument(42).InstrumentId)
            Assert.Equal(9, unknown.Validate(log).DeptID)
        End Using
        ' Neither the found lookup nor the fallback added a log entry.
        Assert.Empty(log)
    End Sub

    ''' <summary>
    ''' A department set before the instrument code is replaced by the instrument's department, and
    ''' a second code lookup on the same validator replaces the first.
    ''' </summary>
    <Fact>
    Public Sub InstrumentFoundByCodeOrItsUnknownFallbackSetsTheDepartment()
        Dim log As New List(Of ConversionLog)
        Using con = TestData.OpenDatabase()
            Dim doc As New DocumentsValidator()
            doc.setDocNumber("2026-000123")
            doc.setRecordDateTime(New DateTime(2026, 3, 4))
            ' 99 does not survive, because setInstrumentCode below sets DeptID to 3.
            doc.setDepartmentID(99)
            doc.setInstrumentCode(con, "WD")
            Assert.Equal(2, doc.ValidateDocInstrument(41).InstrumentId)
            Assert.Equal(3, doc.Validate(log).DeptID)

            ' NOPE matches no Code, so the same validator falls back to instrument 1 and
            ' department 9.
            doc.setInstrumentCode(con, "NOPE")
            Assert.Equal(1, doc.ValidateDocInstrument(41).InstrumentId)
            Assert.Equal(9, doc.Validate(log).DeptID)
        End Using
    End Sub

    ''' <summary>
    ''' Validate returns Nothing and logs one Invalid_Entry in the Documents section when the number
    ''' or the record date is missing.
    ''' </summary>
    <Fact>
    Public Sub DocumentWithoutANumberOrRecordDateIsSkippedAndLogged()
        Dim log As New List(Of ConversionLog)
        Dim doc As New DocumentsValidator()
        doc.setReceivedFrom("First Title Co")
        ' The record date is set but the number is not.
        doc.setRecordDateTime(New DateTime(2026, 3, 4))
        Assert.Null(doc.Validate(log))
        Dim entry = Assert.Single(log)
        Assert.Equal({"Invalid_Entry", "Documents"}, {entry.Type, entry.ConversionSection})

        Dim undated As New DocumentsValidator()
        undated.setDocNumber("2026-000123")
        Assert.Null(undated.Validate(log))
        ' This second entry carries the document number, because the number had been set.
        Assert.Equal({"2026-000123", "Invalid_Entry"}, {log(1).DocNumber, log(1).Type})
    End Sub

    ''' <summary>
    ''' A zip of the wrong length is logged from the template and does not replace the last valid
    ''' zip; an empty string is accepted and replaces it.
    ''' </summary>
    <Fact>
    Public Sub ReturnZipOfAWrongLengthIsLoggedAndTheEarlierZipKept()
        Dim log As New List(Of ConversionLog)
        ' The logged entry's DocID, DocNumber and ConversionSection come from this template, as
        ' the asserts below check.
        Dim template As New ConversionLog With {.DocID = 8, .DocNumber = "2026-000123", .ConversionSection = "Documents"}
        Dim doc As New DocumentsValidator()
        doc.setDocNumber("2026-000123")
        doc.setRecordDateTime(New DateTime(2026, 3, 4))
        doc.setReturnZip("48933", log, template)
        ' Four characters fail the length check; OriginalValue records the rejected text.
        doc.setReturnZip("4893", log, template)
        Assert.Equal("48933", doc.Validate(log).ReturnZip)
        Dim entry = Assert.Single(log)
        Assert.Equal(8, entry.DocID)
        Assert.Equal({"2026-000123", "Documents", "4893", "Invalid_Entry"}, {entry.DocNumber, entry.ConversionSection, entry.OriginalValue, entry.Type})

        doc.setReturnZip("", log, template)
        Assert.Equal("", doc.Validate(log).ReturnZip)
    End Sub

    ''' <summary>
    ''' Each non-blank note is appended on a new line, and whitespace-only text is dropped.
    ''' </summary>
    <Fact>
    Public Sub NotesAreAppendedAndBlanksIgnored()
        Dim doc As New DocumentsValidator()
        doc.setDocNumber("2026-000123")
        doc.setRecordDateTime(New DateTime(2026, 3, 4))
        doc.setNotes("First")
        doc.setNotes("   ")
        ' The result is "First", a NewLine, then "Second", with no trailing separator.
        doc.setNotes("Second")
        Assert.Equal("First" & Environment.NewLine & "Second", doc.Validate(New List(Of ConversionLog)).Notes)
    End Sub

    ''' <summary>
    ''' Text is parsed as a number, and text that does not parse, or is empty, leaves the previous
    ''' amount in place.
    ''' </summary>
    <Fact>
    Public Sub ConsiderationFromTextTakesOnlyNumbers()
        Dim doc As New DocumentsValidator()
        doc.setDocNumber("2026-000123")
        doc.setRecordDateTime(New DateTime(2026, 3, 4))
        doc.setConsideration("250.75")
        doc.setConsideration("n/a")
        doc.setConsideration("")
        Assert.Equal(250.75D, doc.Validate(New List(Of ConversionLog)).Consideration)
        ' The comma group separator is accepted, so 1,234.50 becomes 1234.5.
        doc.setConsideration("1,234.50")
        Assert.Equal(1234.5D, doc.Validate(New List(Of ConversionLog)).Consideration)
    End Sub

    ''' <summary>
    ''' Book is cut to 30 characters and Page and Volume to 10; each cut logs the original and the
    ''' new text with the type Truncation.
    ''' </summary>
    <Fact>
    Public Sub BookPageAndVolumeAreCutAndLogged()
        Dim log As New List(Of ConversionLog)
        Dim doc As New DocumentsValidator()
        doc.setDocNumber("2026-000123")
        ' No record date is set here, and ValidateDocInstrument still returns a result.
        doc.setBook(Digits(35), log)
        doc.setPage(Digits(12), log)
        doc.setVolume(Digits(11), "", log)
        Dim di = doc.ValidateDocInstrument(41)
        Assert.Equal({Digits(30), Digits(10), Digits(10)}, {di.Book, di.Page, di.VolCert})
        Assert.Equal({Digits(35), Digits(12), Digits(11)}, log.Select(Function(e) e.OriginalValue))
        Assert.Equal({Digits(30), Digits(10), Digits(10)}, log.Select(Function(e) e.NewValue))
        ' The comments are matched exactly, including the trailing space after Book.
        Assert.Equal({"Truncating Book ", "Truncating Page", "Truncating Volume"}, log.Select(Function(e) e.Comment))
        Assert.All(log, Sub(e) Assert.Equal({"2026-000123", "Documents", "Truncation"}, {e.DocNumber, e.ConversionSection, e.Type}))
    End Sub

    ''' <summary>
    ''' Unlike book, page and volume, these fields throw instead of being cut and logged: 21
    ''' characters for the number, 51 for address fields, 3 for the state, 41 for the UCC
    ''' description, 21 for released-by and file number, and 11 for the title number.
    ''' </summary>
    <Fact>
    Public Sub OverlongTextThrows()
        Dim log As New List(Of ConversionLog)
        Dim doc As New DocumentsValidator()
        Dim setters As Action() = {
            Sub() doc.setDocNumber(Digits(21)), Sub() doc.setReceivedFrom(Digits(51)), Sub() doc.setReturnTo(Digits(51)),
            Sub() doc.setReturnAdd1(Digits(51)), Sub() doc.setReturnAdd2(Digits(51)), Sub() doc.setReturnCity(Digits(51)),
            Sub() doc.setReturnState("MIC"), Sub() doc.setUCCDesc(Digits(41), "", log), Sub() doc.setReleasedBy(Digits(21), "", log),
            Sub() doc.setFileNumber(Digits(21), "", log), Sub() doc.setTitleNumber(Digits(11), "", log)}
        ' Assert.Throws runs each setter on its own, so any setter that does not throw fails the
        ' test by itself.
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
    End Sub

End Class
