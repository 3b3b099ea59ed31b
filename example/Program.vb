''' <summary>
''' Runs the validators as the conversion program does, on a SQLite database made from the
''' project's schema, and prints the records that Validate built and every conversion log entry.
''' </summary>
Module Program

    Sub Main()
        ' Data Source=:memory: gives a SQLite database that lives only while this connection stays
        ' open, so every step below must run inside this Using block.
        Using con As New SqlConnection("Data Source=:memory:")
            con.Open()
            ' The schema file is read from the build output folder, so it must be copied there;
            ' its tables must exist before the inserts that follow.
            Execute(con, IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "Schema.sql")))
            ' Columns are ID, Name, Code and DeptID. UNKNOWN, with ID 1, is the row the validator
            ' falls back to when an instrument name has no match.
            For Each row In {({1, "UNKNOWN", "UNK", 9}), ({2, "WARRANTY DEED", "WD", 3}), ({3, "MORTGAGE", "MTG", 4})}
                Execute(con, "INSERT INTO Instruments (ID, Name, Code, DeptID) VALUES (@p0, @p1, @p2, @p3)", row)
            Next
            ' GetStateID matches either column, so both "OH" and "Ohio" resolve to ID 2.
            For Each row In {({1, "MI", "Michigan"}), ({2, "OH", "Ohio"})}
                Execute(con, "INSERT INTO States (ID, Abbreviation, Name) VALUES (@p0, @p1, @p2)", row)
            Next

            ' One log is shared by every validator call, so all the entries print together at the
            ' end.
            Dim log As New List(Of ConversionLog)
            Dim doc As New DocumentsValidator()
            doc.setDocNumber("2026-000123")
            doc.setRecordDateTime(New DateTime(2026, 3, 4, 10, 30, 0))
            doc.setInstrumentName(con, "WARRANTY DEED")
            ' This book text is 36 characters, more than 30, so setBook keeps its first 30 and
            ' adds a Truncation entry to the log.
            doc.setBook("Deed Record Book Twelve, 1898 series", log)
            doc.setPage("45", log)
            doc.setReturnTo("Jane Roe")
            ' A four-digit zip is logged as Invalid_Entry and not stored; the template gives that
            ' entry its document number and section.
            doc.setReturnZip("4893", log, New ConversionLog With {.DocNumber = "2026-000123", .ConversionSection = GlobalMethods.ConversionSections.Documents.ToString})
            ' Validate takes the log so it can record a document it cannot build; here the number
            ' and record date are both set.
            Print(doc.Validate(log))
            ' The document ID is passed in here; the instrument ID, 2, was found by name at
            ' setInstrumentName.
            Print(doc.ValidateDocInstrument(1))

            Dim party As New PartiesValidator()
            party.setDocID(1)
            party.setPartyName("Jane Roe")
            party.setPartyType(PartiesValidator.Type.Grantee)
            party.setSortOrder(1)
            Print(party.Validate())

            Dim address As New PartyAddressValidator()
            address.setPartyID(1)
            address.setAddress1("12 Main St")
            address.setCity("Lansing")
            address.setState("MI")
            address.setZip("48933")
            Print(address.Validate(1, "2026-000123"))

            Dim parent As New MarriagePartyParentsValidator()
            parent.setPartyID(1)
            parent.setType(1)
            parent.setFirstName("Mary")
            parent.setLastName("Smith")
            ' The place of birth is looked up now, while the connection is open; "Ohio" matches
            ' the Name column and gives 2.
            parent.setPOB("Ohio", con)
            Print(parent.Validate())

            ' Prints the entries that the setters added, such as the book truncation and the
            ' rejected zip.
            For Each entry In log
                Print(entry)
            Next
        End Using
    End Sub

    ''' <summary>
    ''' Prints the type name and every public property as Name=value through reflection; a property
    ''' holding Nothing prints with an empty value.
    ''' </summary>
    Private Sub Print(ByVal record As Object)
        Console.WriteLine(record.GetType().Name & ": " & String.Join(", ", record.GetType().GetProperties().Select(Function(p) p.Name & "=" & CStr(p.GetValue(record)))))
    End Sub

    Private Sub Execute(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray values() As Object)
        Using cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
