''' <summary>
''' Checks PartiesValidator, PartyAddressValidator and MarriagePartyParentsValidator by filling each
''' one through its setters and reading the record back from Validate. Party names are cut to 70
''' characters, with no log list involved, while address and parent text past its limit throws
''' ArgumentOutOfRangeException. The parent's place of birth is looked up in the States table
''' through a connection from TestData.OpenDatabase. A party ID of zero is refused at the setter, so
''' a later Validate fails with NullReferenceException.
''' </summary>
Public Class PartyValidatorsTests

    <Fact>
    Public Sub ConvertsAPartyCuttingItsNameTo70()
        Dim v As New PartiesValidator()
        v.setDocID(41)
        ' The 85 characters become their first 70, with no exception.
        v.setPartyName(Digits(85))
        v.setPartyType(PartiesValidator.Type.Grantee)
        v.setSortOrder(2)
        Dim r = v.Validate()
        Assert.Equal(Digits(70), r.PartyName)
        ' Grantee is stored as 2 in PartyType.
        Assert.Equal({41, 2, 2}, {r.DocumentID, r.PartyType, r.SortOrder})
        ' A sort order of 0 throws ArgumentException, not the range exception the other setters
        ' use.
        Assert.Throws(Of ArgumentException)(Sub() v.setSortOrder(0))
    End Sub

    <Fact>
    Public Sub ConvertsAPartyAddress()
        Dim v As New PartyAddressValidator()
        v.setPartyID(31)
        v.setAddress1("12 Main St")
        v.setAddress2("Suite 4")
        v.setCity("Lansing")
        v.setState("MI")
        v.setZip("48933-1234")
        ' The two arguments do not show up in the returned address; PartyID comes from setPartyID.
        Dim r = v.Validate(41, "2026-000123")
        Assert.Equal(31, r.PartyID)
        Assert.Equal({"12 Main St", "Suite 4", "Lansing", "MI", "48933-1234"}, {r.Address1, r.Address2, r.City, r.State, r.Zip})
    End Sub

    <Fact>
    Public Sub PartyAddressRejectsAStateNotOfTwoCharactersAndOverlongText()
        Dim v As New PartyAddressValidator()
        ' Empty and three-character states both throw, so only two-character codes pass.
        Dim setters As Action() = {Sub() v.setState(""), Sub() v.setState("MIC"), Sub() v.setAddress1(Digits(51)), Sub() v.setAddress2(Digits(51)), Sub() v.setCity(Digits(51)), Sub() v.setZip(Digits(11))}
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
        v.setPartyID(31)
        ' Nothing is allowed where an empty string is not, and Validate keeps State as Nothing.
        v.setState(Nothing)
        Assert.Null(v.Validate(41, "2026-000123").State)
    End Sub

    <Fact>
    Public Sub ConvertsAMarriagePartyParentLookingUpThePlaceOfBirth()
        Using con = TestData.OpenDatabase()
            Dim v As New MarriagePartyParentsValidator()
            v.setPartyID(31)
            v.setType(2)
            v.setFirstName("Mary")
            v.setMiddleName("Ann")
            v.setLastName("Smith")
            v.setFullName("Mary Ann Smith")
            v.setMaidenName("Jones")
            ' Ohio matches the Name column of row 2, so POB is 2; the connection must be open for
            ' this call.
            v.setPOB("Ohio", con)
            v.setLocation("Toledo")
            v.setAddress("4 Elm St")
            v.setCity("Lansing")
            ' The state is numeric text parsed to the integer 1, not looked up in States.
            v.setState("1")
            v.setZip("48933")
            Dim r = v.Validate()
            Assert.Equal({31, 2, 2, 1}, {r.PartyID, r.Type, r.POB, r.State})
            Assert.Equal({"Mary", "Ann", "Smith", "Mary Ann Smith", "Jones", "Toledo", "4 Elm St", "Lansing", "48933"},
                         {r.FirstName, r.MiddleName, r.LastName, r.FullName, r.MaidenName, r.Location, r.Address, r.City, r.Zip})
        End Using
    End Sub

    ''' <summary>
    ''' setPOB matches an abbreviation or a full name, and text that matches neither gives 0, not an
    ''' error.
    ''' </summary>
    <Fact>
    Public Sub PlaceOfBirthIsFoundByAbbreviationElseZero()
        Using con = TestData.OpenDatabase()
            Dim v As New MarriagePartyParentsValidator()
            v.setPartyID(31)
            v.setPOB("MI", con)
            Assert.Equal(1, v.Validate().POB)
            ' A later call overwrites the earlier POB.
            v.setPOB("Atlantis", con)
            Assert.Equal(0, v.Validate().POB)
        End Using
    End Sub

    <Fact>
    Public Sub MarriagePartyParentRejectsZeroIDsOverlongTextAndAStateThatIsNotANumber()
        Dim v As New MarriagePartyParentsValidator()
        ' A zero Type throws ArgumentNullException, the same exception as a zero party ID.
        Assert.Throws(Of ArgumentNullException)(Sub() v.setType(0))
        Dim setters As Action() = {
            Sub() v.setFirstName(Digits(51)), Sub() v.setMiddleName(Digits(51)), Sub() v.setLastName(Digits(51)),
            Sub() v.setFullName(Digits(151)), Sub() v.setMaidenName(Digits(101)), Sub() v.setLocation(Digits(51)),
            Sub() v.setAddress(Digits(151)), Sub() v.setCity(Digits(51)), Sub() v.setState(Digits(11)), Sub() v.setZip(Digits(51))}
        For Each setter In setters
            Assert.Throws(Of ArgumentOutOfRangeException)(setter)
        Next
        ' Text of a valid length that is not a number fails the integer conversion.
        Assert.Throws(Of InvalidCastException)(Sub() v.setState("MI"))
    End Sub

    <Fact>
    Public Sub AMissingPartyIDIsRejected()
        Dim parent As New MarriagePartyParentsValidator()
        ' The setter throws before storing anything, so the validator holds no party ID and
        ' Validate throws NullReferenceException.
        Assert.Throws(Of ArgumentNullException)(Sub() parent.setPartyID(0))
        Assert.Throws(Of NullReferenceException)(Sub() parent.Validate())
        Dim address As New PartyAddressValidator()
        Assert.Throws(Of ArgumentNullException)(Sub() address.setPartyID(0))
        Assert.Throws(Of NullReferenceException)(Sub() address.Validate(41, "2026-000123"))
    End Sub

End Class
