''' <summary>
''' Checks the validators for historical index images, index listings and document page images: each
''' one is filled through its setters and read back from Validate. These setters throw
''' ArgumentOutOfRangeException instead of cutting or logging, and none of them takes a log list.
''' Index images accept zero for the listing ID and page number, while page images need a DocID and
''' page number of at least one. Both reject path or file name text of 31 characters.
''' </summary>
Public Class ImageValidatorsTests

    <Fact>
    Public Sub ConvertsAHistoricalIndexImage()
        Dim v As New HistoricalIndexImageValidator()
        v.setIndexListingID(5)
        v.setRelativePath("index/1890")
        v.setFileName("page0007.tif")
        v.setPageNumber(7)
        Dim r = v.Validate()
        Assert.Equal({5, 7}, {r.HistoricalIndexListingID, r.PageNumber})
        Assert.Equal({"index/1890", "page0007.tif"}, {r.RelativePath, r.FileName})
    End Sub

    <Fact>
    Public Sub HistoricalIndexImageRejectsNegativeNumbersAndOverlongText()
        Dim v As New HistoricalIndexImageValidator()
        ' Only negative numbers are rejected, along with 31-character path or file name text.
        Dim setters As Action() = {Sub() v.setIndexListingID(-1), Sub() v.setPageNumber(-1), Sub() v.setRelativePath(Digits(31)), Sub() v.setFileName(Digits(31))}
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
        ' Zero is allowed for both numbers, unlike in the page image validator.
        v.setIndexListingID(0)
        v.setPageNumber(0)
        Dim r = v.Validate()
        Assert.Equal({0, 0}, {r.HistoricalIndexListingID, r.PageNumber})
    End Sub

    <Fact>
    Public Sub ConvertsAHistoricalIndexListingAndRejectsAnOverlongName()
        Dim v As New HistoricalIndexListingValidator()
        v.setName("Grantor index 1890-1899")
        v.setParentID(2)
        v.setRestricted(True)
        Dim r = v.Validate()
        Assert.Equal("Grantor index 1890-1899", r.Name)
        Assert.Equal(2, r.ParentID)
        Assert.True(r.Restricted)
        ' An overlong name throws rather than being cut, unlike in the instrument and subdivision
        ' validators.
        Assert.Throws(Of ArgumentOutOfRangeException)(Sub() v.setName(Digits(101)))
    End Sub

    <Fact>
    Public Sub ConvertsAPageImage()
        Dim v As New ImagesValidator()
        ' The image's own ID, which Validate passes through unchanged.
        v.setID(3)
        v.setDocID(41)
        v.setPageNumber(2)
        v.setFileName("0000041-002.tif")
        v.setRelativePath("2026/03")
        Dim r = v.Validate()
        Assert.Equal({3, 41, 2}, {r.ID, r.DocID, r.PageNumber})
        Assert.Equal({"0000041-002.tif", "2026/03"}, {r.FileName, r.RelativePath})
    End Sub

    <Fact>
    Public Sub PageImageRejectsNumbersBelowOneAndOverlongText()
        Dim v As New ImagesValidator()
        ' Zero fails here because DocID and page number must be at least one.
        Dim setters As Action() = {Sub() v.setDocID(0), Sub() v.setPageNumber(0), Sub() v.setFileName(Digits(31)), Sub() v.setRelativePath(Digits(31))}
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
    End Sub

End Class
