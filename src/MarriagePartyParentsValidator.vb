''' <summary>
''' Collects one parent record of a marriage party through setter calls, checking each value as it
''' arrives, and Validate then copies the held values into a new
''' ConversionStorage.Domain.MarriagePartyParent. The values live in the instance fields between
''' calls, so every setter must run before Validate. A setter that throws leaves the earlier value
''' in place. Place of birth is the one value resolved through the database, using the connection
''' passed to setPOB. Validate itself only insists that a party ID was given.
''' </summary>
Public Class MarriagePartyParentsValidator
    ''' <summary>
    ''' Each field starts at 0 or an empty string, so a value whose setter is never called reaches
    ''' Validate as that default.
    ''' </summary>
    Dim ParentID As Integer = 0
    Dim PartyID As Integer = 0
    Dim Type As Integer = 0
    Dim FirstName As String = ""
    Dim MiddleName As String = ""
    Dim LastName As String = ""
    Dim FullName As String = ""
    Dim MaidenName As String = ""
    Dim POB As Integer = 0
    Dim POBText As String = String.Empty
    Dim Location As String = ""
    Dim Address As String = ""
    Dim City As String = ""
    Dim State As Integer = 0
    Dim Zip As String = ""

    Public Sub setPartyID(ByVal iPartyID As Integer)
        ' Zero is the unset value that Validate tests for, so it is rejected here; any other
        ' value, negative included, is accepted.
        If iPartyID = 0 Then Throw New ArgumentNullException
        PartyID = iPartyID
    End Sub

    Public Sub setType(ByVal iType As Integer)
        ' Type 0 is refused the same way, but Validate does not check Type, so if setType is never
        ' called the record still gets Type 0.
        If iType = 0 Then Throw New ArgumentNullException
        Type = iType
    End Sub

    Public Sub setFirstName(ByVal sFirstName As String)
        ' Nothing is stored as it is, replacing the empty-string default; only a non-null value is
        ' measured, so a 51-character name throws while a 50-character name is kept whole.
        If sFirstName Is Nothing Then
            FirstName = sFirstName
        ElseIf sFirstName.Length > 50 Then
            Throw New ArgumentOutOfRangeException("FirstName", "The FirstName has to be 50 characters or less")
        Else
            FirstName = sFirstName
        End If
    End Sub

    Public Sub setMiddleName(ByVal sMiddleName As String)
        If sMiddleName Is Nothing Then
            MiddleName = sMiddleName
        ElseIf sMiddleName.Length > 50 Then
            Throw New ArgumentOutOfRangeException("MiddleName", "The MiddleName has to be 50 characters or less")
        Else
            MiddleName = sMiddleName
        End If
    End Sub

    Public Sub setLastName(ByVal sLastName As String)
        If sLastName Is Nothing Then
            LastName = sLastName
        ElseIf sLastName.Length > 50 Then
            Throw New ArgumentOutOfRangeException("LastName", "The LastName has to be 50 characters or less")
        Else
            LastName = sLastName
        End If
    End Sub

    Public Sub setFullName(ByVal sFullName As String)
        If sFullName Is Nothing Then
            FullName = sFullName
        ElseIf sFullName.Length > 150 Then
            Throw New ArgumentOutOfRangeException("FullName", "The FullName has to be 150 characters or less")
        Else
            FullName = sFullName
        End If
    End Sub

    Public Sub setMaidenName(ByVal sMaidenName As String)
        If sMaidenName Is Nothing Then
            MaidenName = sMaidenName
        ElseIf sMaidenName.Length > 100 Then
            Throw New ArgumentOutOfRangeException("MaidenName", "The MaidenName has to be 100 characters or less")
        Else
            MaidenName = sMaidenName
        End If
    End Sub

    Public Sub setPOB(ByVal sPOB As String, ByVal con As SqlClient.SqlConnection)
        ' The raw text goes into POBText, while POB gets the ID that GlobalMethods.GetStateID
        ' returns for it over the given connection; no length check is made here.
        POBText = sPOB
        POB = GlobalMethods.GetStateID(con, sPOB)
    End Sub

    Public Sub setLocation(ByVal sLocation As String)
        If sLocation Is Nothing Then
            Location = sLocation
        ElseIf sLocation.Length > 50 Then
            Throw New ArgumentOutOfRangeException("Location", "The Location has to be 50 characters or less")
        Else
            Location = sLocation
        End If
    End Sub

    Public Sub setAddress(ByVal sAddress As String)
        If sAddress Is Nothing Then
            Address = sAddress
        ElseIf sAddress.Length > 150 Then
            Throw New ArgumentOutOfRangeException("Address", "The Address has to be 150 characters or less")
        Else
            Address = sAddress
        End If
    End Sub

    Public Sub setCity(ByVal sCity As String)
        If sCity Is Nothing Then
            City = sCity
        ElseIf sCity.Length > 50 Then
            Throw New ArgumentOutOfRangeException("City", "The City has to be 50 characters or less")
        Else
            City = sCity
        End If
    End Sub

    Public Sub setState(ByVal sState As String)
        ' This setter converts the text with CInt after the 10-character check, so "12" stores 12,
        ' while non-numeric text such as "ab" throws InvalidCastException.
        If sState Is Nothing Then
            State = CInt(sState)
        ElseIf sState.Length > 10 Then
            Throw New ArgumentOutOfRangeException("State", "The State has to be 10 characters or less")
        Else
            State = CInt(sState)
        End If
    End Sub

    Public Sub setZip(ByVal sZip As String)
        If sZip Is Nothing Then
            Zip = sZip
        ElseIf sZip.Length > 50 Then
            Throw New ArgumentOutOfRangeException("Zip", "The Zip has to be 50 characters or less")
        Else
            Zip = sZip
        End If
    End Sub

    Public Function Validate() As ConversionStorage.Domain.MarriagePartyParent
        ' A PartyID still at its default of 0 means setPartyID never succeeded, so this throws
        ' instead of building a record.
        If PartyID = 0 Then
            Throw New NullReferenceException("The PartyID cannot be null")
        Else
            ' A fresh domain object is built on each call, so repeated calls return separate
            ' instances that hold the same values.
            Dim tMPP As New ConversionStorage.Domain.MarriagePartyParent
            tMPP.PartyID = PartyID
            tMPP.Type = Type
            tMPP.FirstName = FirstName
            tMPP.MiddleName = MiddleName
            tMPP.LastName = LastName
            tMPP.FullName = FullName
            tMPP.MaidenName = MaidenName
            tMPP.POB = POB
            tMPP.Location = Location
            tMPP.Address = Address
            tMPP.City = City
            tMPP.State = State
            tMPP.Zip = Zip
            Return tMPP
        End If
    End Function
End Class
