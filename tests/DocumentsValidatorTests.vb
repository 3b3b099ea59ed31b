Public Class DocumentsValidatorTests

    <Fact>
    Public Sub InstrumentFoundByNameGivesItsIDAndDepartmentAndUnknownNamesFallBack()
        Dim log As New List(Of ConversionLog)
        Using con = TestDatabase.Open()
            Dim doc As New DocumentsValidator()
            doc.setDocNumber("2026-000123")
            doc.setInstrumentName(con, "MORTGAGE")
            doc.setBook("12", log)
            doc.setPage("345", log)
            doc.setVolume("7", "", log)
            Dim di = doc.ValidateDocInstrument(41)
            Assert.Equal({41, 3}, {di.DocumentId, di.InstrumentId})
            Assert.Equal({"12", "345", "7"}, {di.Book, di.Page, di.VolCert})
            Assert.Equal(4, doc.Validate(log).DeptID)

            Dim unknown As New DocumentsValidator()
            unknown.setDocNumber("2026-000124")
            unknown.setInstrumentName(con, "NO SUCH INSTRUMENT")
            Assert.Equal(1, unknown.ValidateDocInstrument(42).InstrumentId)
            Assert.Equal(9, unknown.Validate(log).DeptID)
        End Using
        Assert.Empty(log)
    End Sub

End Class
