''' <summary>
''' Checks InstrumentsValidator and SubdivisionsValidator, whose text setters cut overlong text and
''' append a Truncation entry to the log passed in. Instrument entries go in the Instruments section
''' and subdivision entries in Lookups. Each entry keeps the original and the cut text, and its
''' comment names the item, so a cut code names the instrument or subdivision it belongs to. Text
''' within the limits adds no entry.
''' </summary>
Public Class LookupValidatorsTests

    <Fact>
    Public Sub ConvertsAnInstrumentCuttingAndLoggingOverlongNameAndCode()
        Dim log As New List(Of ConversionLog)
        Dim v As New InstrumentsValidator()
        v.setInstrumentName(Digits(55), log)
        v.setCode(Digits(20), log)
        Dim r = v.Validate()
        Assert.Equal({Digits(50), Digits(15)}, {r.Name, r.Code})
        Assert.Equal({Digits(55), Digits(20)}, log.Select(Function(e) e.OriginalValue))
        Assert.Equal({Digits(50), Digits(15)}, log.Select(Function(e) e.NewValue))
        ' The code comment names the instrument by the name set earlier, already cut to 50
        ' characters.
        Assert.Equal({"Truncating instrument name", "Truncating instrument code for " & Digits(50)}, log.Select(Function(e) e.Comment))
        Assert.All(log, Sub(e) Assert.Equal({"Instruments", "Truncation"}, {e.ConversionSection, e.Type}))

        Dim plain As New InstrumentsValidator()
        plain.setInstrumentName("MORTGAGE", log)
        plain.setCode("MTG", log)
        Dim i = plain.Validate()
        Assert.Equal({"MORTGAGE", "MTG"}, {i.Name, i.Code})
        ' The count stays at 2, because the short name and code added nothing.
        Assert.Equal(2, log.Count)
    End Sub

    <Fact>
    Public Sub ConvertsASubdivisionCuttingAndLoggingOverlongText()
        Dim log As New List(Of ConversionLog)
        Dim v As New SubdivisionsValidator()
        v.setCityID(3)
        v.setSubdivisionName(Digits(75), log)
        ' The second argument is the subdivision name quoted in the log comment.
        v.setSubCode(Digits(12), "Oak Hills", log)
        v.setTwp("4N")
        v.setRge("2W")
        v.setSec("12")
        v.setCondo(True)
        v.setJurisdictionID(6)
        ' Description is cut to 50 characters and logged with the subdivision name as well.
        v.setDescription(Digits(65), "Oak Hills", log)
        Dim r = v.Validate()
        Assert.Equal({Digits(70), Digits(10), Digits(50)}, {r.Name, r.Code, r.Description})
        Assert.Equal({Digits(75), Digits(12), Digits(65)}, log.Select(Function(e) e.OriginalValue))
        Assert.Equal({Digits(70), Digits(10), Digits(50)}, log.Select(Function(e) e.NewValue))
        Assert.Equal({"Truncating Subdivision name", "Truncating Subdivision code for Oak Hills", "Truncatng description for subdivision Oak Hills"}, log.Select(Function(e) e.Comment))
        Assert.All(log, Sub(e) Assert.Equal({"Lookups", "Truncation"}, {e.ConversionSection, e.Type}))
    End Sub

End Class
