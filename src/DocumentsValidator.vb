Imports ConversionStorage
Imports ConversionStorage.Domain

Public Class DocumentsValidator

    Private sDocNumber As String = String.Empty
    Private iDeptID As Integer = 0
    Private sDocDate As Nullable(Of DateTime) = Nothing
    Private dtDocDate As Nullable(Of DateTime) = Nothing
    Private sRecDate As String = String.Empty
    Private sRecTime As String = String.Empty
    Private sRecTimeSuffix As String = String.Empty
    Private dtRecordDateTime As Nullable(Of DateTime) = Nothing
    ''' <summary>
    ''' Set and read only through setFeeValue and getFeeValue; Validate does not copy it into the
    ''' Document.
    ''' </summary>
    Private dRecordingFee As Decimal
    Private iCustID As Integer = 0
    Private iReceiptID As Integer = 0
    Private sReceivedFrom As String = String.Empty
    Private sReturnTo As String = String.Empty
    Private sReturnAdd1 As String = String.Empty
    Private sReturnAdd2 As String = String.Empty
    Private sReturnCity As String = String.Empty
    Private sReturnState As String = String.Empty
    Private sReturnZip As String = String.Empty
    Private dtDateReturned As Nullable(Of DateTime) = Nothing
    Private iPages As Integer = 0
    Private dPaid As Decimal = 0
    Private sNotes As String = String.Empty
    Private dConsideration As Decimal = 0
    Private sUCCDesc As String = String.Empty
    Private sReleasedBy As String = String.Empty
    Private sFileNumber As String = String.Empty
    Private bExempt As Boolean = False
    Private bCharged As Boolean = False
    Private sTitleNumber As String = String.Empty
    ''' <summary>
    ''' Defaults to the moment this validator was constructed and is kept when setCreateDateTime
    ''' receives Nothing; the same applies to dtLastModDateTime.
    ''' </summary>
    Private dtCreateDateTime As DateTime = DateTime.Now
    Private iCreatorID As Integer = 0
    Private dtLastModDateTime As DateTime = DateTime.Now
    Private iLastModID As Integer = 0
    ''' <summary>
    ''' Assigning Nothing to a non-nullable DateTime stores DateTime.MinValue, which
    ''' setValidatedDate keeps when passed Nothing; dtExpirationDate behaves the same way.
    ''' </summary>
    Private dtValidatedDate As DateTime = Nothing
    Private ieVendorID As Integer = 0
    Private NewDeptID As Integer = 0
    Private dtExpirationDate As DateTime = Nothing
    Private dMortgageAmount As Decimal = 0
    Private sBook As String = String.Empty
    Private sPage As String = String.Empty
    Private sVolCert As String = String.Empty
    Private sInstName As String = String.Empty
    Private sInstCode As String = String.Empty
    ''' <summary>
    ''' Stays 0 until setInstrumentName or setInstrumentCode runs, and ValidateDocInstrument copies
    ''' it as is.
    ''' </summary>
    Private iInst As Integer = 0
    
    
    Public Enum Field
        DocNumber
        DepartmentID
        DocumentDate
        RecordDateTime
        CustomerID
        ReceiptID
        ReceivedFrom
        ReturnTo
        ReturnAdd1
        ReturnAdd2
        ReturnCity
        ReturnState
        ReturnZip
        DateReturned
        Pages
        Paid
        Notes
        Consideration
        UCCDesc
        ReleasedBy
        FileNumber
        Exempt
        Charged
        TitleNumber
        CreateDate
        CreatorID
        LastModDateTime
        LastModID
        ValidatedDate
        PrintReturnLabel
        eRecorded
        eVendorID
        NewDeptID
        DocNumberPadded
        ExpirationDate
        MortgageAmount
    End Enum
    
    ''' <summary>
    ''' Lengths up to 20 are accepted, including empty, but an empty number later makes Validate
    ''' skip the document. A Nothing argument fails on .Length with NullReferenceException rather
    ''' than the range exception.
    ''' </summary>
    Public Sub setDocNumber(ByVal DocNum As String)
        If DocNum.Length > 20 Then
            Throw New ArgumentOutOfRangeException("DocNumber", "Docnumber must be 20 characters or fewer")
        Else
            sDocNumber = DocNum
        End If
        
    End Sub
    
    ''' <summary>
    ''' Instrument setters call this with the instrument's department, so a value set here is
    ''' replaced if either instrument setter runs afterwards.
    ''' </summary>
    Public Sub setDepartmentID(ByVal DepartmentID As Integer)
        iDeptID = DepartmentID
    End Sub
    
    Public Sub setDocumentDate(ByVal DocumentDate As DateTime)
        If IsNothing(DocumentDate) Then
            sDocDate = DocumentDate
            Throw New ArgumentNullException("DocumentDate", "DocumentDate cannot be nothing")
        Else
            dtDocDate = DocumentDate
        End If
        
    End Sub
    
    Public Sub setRecordDateTime(ByVal RecordDateTime As DateTime)
        If Not IsNothing(RecordDateTime) Then
            dtRecordDateTime = RecordDateTime
        End If
        
    End Sub
    
    Public Sub setCustomerID(ByVal CustomerID As Integer, ByVal value As String, ByVal con As SqlClient.SqlConnection, ByVal d As String, ByVal l As List(Of ConversionLog))
        iCustID = CustomerID
    End Sub
    
    Public Sub setReceiptID(ByVal ReceiptID As Integer, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        iReceiptID = ReceiptID
    End Sub
    
    Public Sub setReceivedFrom(ByVal ReceivedFrom As String)
        If ReceivedFrom.Length > 50 Then
            Throw New ArgumentOutOfRangeException("ReceivedFrom", "ReceivedFrom must be 50 charaters or fewer")
        Else
            sReceivedFrom = ReceivedFrom
        End If
        
    End Sub
    
    Public Sub setReturnTo(ByVal ReturnTo As String)
        If ReturnTo.Length > 50 Then
            Throw New ArgumentOutOfRangeException("ReturnTo", "ReturnTo must be 50 characters or fewer")
        Else
            sReturnTo = ReturnTo
        End If
        
    End Sub
    
    Public Sub setReturnAdd1(ByVal returnAdd1 As String)
        If returnAdd1.Length > 50 Then
            Throw New ArgumentOutOfRangeException("ReturnAdd1", "ReturnAddress1 must be 50 characters or fewer")
        Else
            sReturnAdd1 = returnAdd1
        End If
        
    End Sub
    
    Public Sub setReturnAdd2(ByVal ReturnAdd2 As String)
        If ReturnAdd2.Length > 50 Then
            Throw New ArgumentOutOfRangeException("ReturnAdd2", "ReturnAddress2 must be 50 characters or fewer")
        Else
            sReturnAdd2 = ReturnAdd2
        End If
        
    End Sub
    
    Public Sub setReturnCity(ByVal ReturnCity As String)
        If ReturnCity.Length > 50 Then
            Throw New ArgumentOutOfRangeException("ReturnCity", "ReturnCity must be 50 charaters or fewer")
        Else
            sReturnCity = ReturnCity
        End If
        
    End Sub
    
    ''' <summary>
    ''' Any length from 0 to 2 passes, so an empty or one-letter state is stored unchanged.
    ''' </summary>
    Public Sub setReturnState(ByVal ReturnState As String)
        If ReturnState.Length > 2 Then
            Throw New ArgumentOutOfRangeException("ReturnState", "ReturnState must be 2 characters")
        Else
            sReturnState = ReturnState
        End If
        
        
        
    End Sub
    
    ''' <summary>
    ''' Unlike the other setters this one logs instead of throwing, so conversion continues. An
    ''' empty string clears the zip. "12345" and "12345-6789" (10 characters) are stored. "1234"
    ''' adds an Invalid_Entry log built from logTemplate's DocID, DocNumber and section, and leaves
    ''' any previously stored zip in place.
    ''' </summary>
    Public Sub setReturnZip(ByVal ReturnZip As String, ByVal logEntries As List(Of ConversionLog), ByVal logTemplate As ConversionLog)
        If ReturnZip.Length = 0 Then
            sReturnZip = String.Empty
        ElseIf ReturnZip.Length <> 5 And ReturnZip.Length <> 10 Then
            logEntries.Add(New ConversionLog() With {.DocID = logTemplate.DocID, .DocNumber = logTemplate.DocNumber, .ConversionSection = logTemplate.ConversionSection, .OriginalValue = ReturnZip, .NewValue = "", .Comment = "Invalid Return Zip", .InnerException = "ReturnZip must be 5 or 10 characters", .Exception = "Error while parsing the retrun address zip code, not converting this value: ", .Type = GlobalMethods.EventType.Invalid_Entry.ToString})
        Else
            sReturnZip = ReturnZip
        End If
    End Sub
    
    Public Sub setDateReturned(ByVal DateReturned As DateTime)
        dtDateReturned = DateReturned
    End Sub
    
    ''' <summary>
    ''' CInt rounds fractional text, so "12.6" stores 13, and it throws InvalidCastException for
    ''' non-numeric text such as "" or "ten".
    ''' </summary>
    Public Sub setPages(ByVal Pages As String)
        iPages = CInt(Pages)
    End Sub
    
    Public Sub setPaid(ByVal Paid As Decimal, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dPaid = Paid
    End Sub
    
    ''' <summary>
    ''' Appends rather than replaces, so repeated calls build one block. "A" then "B" stores "A" +
    ''' newline + "B". Blank or whitespace-only input is ignored, and blank existing notes are
    ''' overwritten rather than prefixed.
    ''' </summary>
    Public Sub setNotes(ByVal Notes As String)
        If Not String.IsNullOrWhiteSpace(Notes) Then
            If String.IsNullOrWhiteSpace(sNotes) Then
                sNotes = Notes
            Else
                sNotes = sNotes & Environment.NewLine & Notes
            End If
        End If
    End Sub
    
    Public Sub setConsideration(ByVal Consideration As Decimal)
        If Not IsNothing(Consideration) Then
            dConsideration = Consideration
        End If
    End Sub
    
    ''' <summary>
    ''' Empty or non-numeric text leaves the current consideration unchanged. Numeric text is
    ''' converted with CDec, so "1,234.50" stores 1234.50.
    ''' </summary>
    Public Sub setConsideration(ByVal value As String)
        If Not String.IsNullOrEmpty(value) Then
            If IsNumeric(value) Then
                dConsideration = CDec(value)
            End If
        End If
        
    End Sub
    
    Public Sub setUCCDesc(ByVal UCCDesc As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If UCCDesc.Length > 40 Then
            Throw New ArgumentOutOfRangeException("UCCDesc", "UCCDesc must be 40 characters or fewer")
        Else
            sUCCDesc = UCCDesc
        End If
        
    End Sub
    
    Public Sub setReleasedBy(ByVal ReleasedBy As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If ReleasedBy.Length > 20 Then
            Throw New ArgumentOutOfRangeException("ReleasedBy", "ReleasedBy must be 20 characters or fewer")
        Else
            sReleasedBy = ReleasedBy
        End If
        
    End Sub
    
    Public Sub setFileNumber(ByVal FileNumber As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If FileNumber.Length > 20 Then
            Throw New ArgumentOutOfRangeException("FileNumber", "FileNumber must be 20 characters or fewer")
        Else
            sFileNumber = FileNumber
        End If
        
    End Sub
    
    Public Sub setExempt(ByVal Exempt As Boolean, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        bExempt = Exempt
    End Sub
    
    Public Sub setCharged(ByVal Charged As Boolean, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        bCharged = Charged
    End Sub
    
    Public Sub setFeeValue(ByVal fee As Decimal)
        dRecordingFee = fee
    End Sub
    
    Public Function getFeeValue() As Decimal
        Return dRecordingFee
    End Function
    
    Public Sub setTitleNumber(ByVal TitleNumber As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If TitleNumber.Length > 10 Then
            Throw New ArgumentOutOfRangeException("TitleNumber", "TitleNumber must be 10 characters or fewer")
        Else
            sTitleNumber = TitleNumber
        End If
        
    End Sub
    
    ''' <summary>
    ''' GetValueOrDefault with the current value as fallback means a Nothing argument keeps the
    ''' existing timestamp instead of resetting it.
    ''' </summary>
    Public Sub setCreateDateTime(ByVal CreateDateTime As Nullable(Of DateTime), ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dtCreateDateTime = CreateDateTime.GetValueOrDefault(dtCreateDateTime)
    End Sub
    
    ''' <summary>
    ''' Non-numeric text leaves the previous ID in place; "42" stores 42.
    ''' </summary>
    Public Sub setCreatorID(ByVal CreatorID As String, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If IsNumeric(CreatorID) Then
            iCreatorID = CInt(Val(CreatorID))
        End If
        
    End Sub
    
    Public Sub setLastModDateTime(ByVal LastModDateTime As Nullable(Of DateTime), ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dtLastModDateTime = LastModDateTime.GetValueOrDefault(dtLastModDateTime)
    End Sub
    
    Public Sub setLastModID(ByVal LastModID As Integer, ByVal value As String, ByVal con As SqlClient.SqlConnection, ByVal d As String, ByVal l As List(Of ConversionLog))
        iLastModID = LastModID
    End Sub
    
    Public Sub setValidatedDate(ByVal ValidatedDate As Nullable(Of DateTime), ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dtValidatedDate = ValidatedDate.GetValueOrDefault(dtValidatedDate)
    End Sub
    
    Public Sub seteVendorID(ByVal eVendorID As Integer, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        ieVendorID = eVendorID
    End Sub
    
    Public Sub setExpirationDate(ByVal ExpirationDate As Nullable(Of DateTime), ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dtExpirationDate = ExpirationDate.GetValueOrDefault(dtExpirationDate)
    End Sub
    
    Public Sub setMortgageAmount(ByVal MortgageAmount As Decimal, ByVal value As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        dMortgageAmount = MortgageAmount
    End Sub
    
    ''' <summary>
    ''' The name is resolved to an ID through the connection. A result of 0 falls back to the
    ''' "UNKNOWN" instrument's ID. The department is then derived from whichever ID was chosen, so
    ''' the instrument decides the Document's DeptID.
    ''' </summary>
    Public Sub setInstrumentName(ByVal con As SqlClient.SqlConnection, ByVal Instrument As String)
        sInstName = Instrument
        iInst = GlobalMethods.GetInstID(con, sInstName)
        
        If iInst = 0 Then
            iInst = GlobalMethods.GetInstID(con, "UNKNOWN")
        End If
        
        Me.setDepartmentID(GlobalMethods.GetDepartmentIDFromInstrumentID(con, iInst))
    End Sub
    
    ''' <summary>
    ''' Same lookup and fallback as setInstrumentName but keyed by code; sInstName is left as it
    ''' was.
    ''' </summary>
    Public Sub setInstrumentCode(ByVal con As SqlClient.SqlConnection, ByVal InstrumentCode As String)
        iInst = GlobalMethods.GetInstIDByCode(con, InstrumentCode)
        
        If iInst = 0 Then
            iInst = GlobalMethods.GetInstID(con, "UNKNOWN")
        End If
        
        Me.setDepartmentID(GlobalMethods.GetDepartmentIDFromInstrumentID(con, iInst))
        
    End Sub
    
    ''' <summary>
    ''' Keeps the first 30 characters, so a 35-character book stores characters 0–29, and logs both
    ''' values. The log uses DocID 0 and the sDocNumber current at the time of the call.
    ''' </summary>
    Public Sub setBook(ByVal Book As String, ByVal l As List(Of ConversionLog))
        If Book.Length > 30 Then
            sBook = Book.Substring(0, 30)
            l.Add(New ConversionLog() With {.DocNumber = sDocNumber, .DocID = 0, .OriginalValue = Book, .NewValue = sBook, .Exception = "", .InnerException = "", .Comment = "Truncating Book ", .ConversionSection = GlobalMethods.ConversionSections.Documents.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sBook = Book
        End If
        
    End Sub
    
    ''' <summary>
    ''' Same truncate-and-log rule as setBook with a 10-character limit; a 12-character page keeps
    ''' its first 10.
    ''' </summary>
    Public Sub setPage(ByVal Page As String, ByVal l As List(Of ConversionLog))
        If Page.Length > 10 Then
            sPage = Page.Substring(0, 10)
            l.Add(New ConversionLog() With {.DocNumber = sDocNumber, .DocID = 0, .OriginalValue = Page, .NewValue = sPage, .Exception = "", .InnerException = "", .Comment = "Truncating Page", .ConversionSection = GlobalMethods.ConversionSections.Documents.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sPage = Page
        End If
        
    End Sub
    
    ''' <summary>
    ''' Same truncate-and-log rule as setPage, storing into the volume/certificate field.
    ''' </summary>
    Public Sub setVolume(ByVal Vol As String, ByVal d As String, ByVal l As List(Of ConversionLog))
        If Vol.Length > 10 Then
            sVolCert = Vol.Substring(0, 10)
            l.Add(New ConversionLog() With {.DocNumber = sDocNumber, .DocID = 0, .OriginalValue = Vol, .NewValue = sVolCert, .Exception = "", .InnerException = "", .Comment = "Truncating Volume", .ConversionSection = GlobalMethods.ConversionSections.Documents.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sVolCert = Vol
        End If
        
    End Sub
    
    ''' <summary>
    ''' Returns Nothing when no document number or record date has been set, after adding an
    ''' Invalid_Entry log.
    ''' Callers must check for Nothing before saving. CreatorID and LastModID are always written as
    ''' 1, whatever setCreatorID or setLastModID received.
    ''' </summary>
    Public Function Validate(ByVal l As List(Of ConversionLog)) As Domain.Document
        If String.IsNullOrEmpty(sDocNumber) OrElse IsNothing(dtRecordDateTime) Then
            l.Add(New ConversionLog() With {.DocNumber = sDocNumber, .DocID = 0, .OriginalValue = "", .NewValue = "", .Exception = "", .InnerException = "", .Comment = "Skipped populating Document due to invalid entry", .ConversionSection = GlobalMethods.ConversionSections.Documents.ToString, .Type = GlobalMethods.EventType.Invalid_Entry.ToString})
            Validate = Nothing
        Else
            ' Only the fields below reach the Document; book, page, volume and instrument ID
            ' travel through ValidateDocInstrument instead.
            Dim d As New Domain.Document
            d.DocNum = sDocNumber
            d.DocDate = dtDocDate
            d.RecDateTime = dtRecordDateTime
            d.DeptID = iDeptID
            d.CustID = iCustID
            d.ReceivedFrom = sReceivedFrom
            d.ReturnTo = sReturnTo
            d.ReturnAddress1 = sReturnAdd1
            d.ReturnAddress2 = sReturnAdd2
            d.ReturnCity = sReturnCity
            d.ReturnState = sReturnState
            d.ReturnZip = sReturnZip
            d.DateReturned = dtDateReturned
            d.Pages = iPages
            d.Notes = sNotes
            d.Consideration = dConsideration
            d.UCCDesc = sUCCDesc
            d.ReleasedBy = sReleasedBy
            d.FileNumber = sFileNumber
            d.TitleNumber = sTitleNumber
            d.DateCreated = dtCreateDateTime
            d.CreatorID = 1
            d.LastModID = 1
            d.DateModified = dtLastModDateTime
            Validate = d
        End If
    End Function
    
    ''' <summary>
    ''' Performs no checks. The document ID comes from the caller because this validator holds none,
    ''' and the instrument ID is 0 if neither instrument setter ran.
    ''' </summary>
    Public Function ValidateDocInstrument(ByVal docID As Integer) As Domain.DocumentInstrument
        Dim di As New Domain.DocumentInstrument()
        di.DocumentId = docID
        di.InstrumentId = iInst
        di.Book = sBook
        di.Page = sPage
        di.VolCert = sVolCert
        
        ValidateDocInstrument = di
    End Function
End Class
