''' <summary>
''' Holds a party's address and checks each part as it is set, then Validate turns the held values
''' into a ConversionStorage.Domain.PartyAddress. Each setter either stores its value or throws, so
''' the fields hold only accepted values, Nothing or their empty-string defaults. Validate requires
''' only a non-zero party ID.
''' </summary>
Public Class PartyAddressValidator
    Public Enum Field
        PartyID = 0
        Address1 = 1
        Address2 = 2
        City = 3
        State = 4
        Zip = 5
    End Enum

    Dim iPartyID As Integer = 0
    Dim sAddress1 As String = ""
    Dim sAddress2 As String = ""
    Dim sCity As String = ""
    Dim sState As String = ""
    Dim sZip As String = ""

    Public Sub setPartyID(ByVal PartyID As Integer)
        ' Zero is the unset value that Validate tests for, so it is rejected here with
        ' ArgumentNullException.
        If PartyID = 0 Then
            Throw New ArgumentNullException()
        Else
            iPartyID = PartyID
        End If
    End Sub

    Public Sub setAddress1(ByVal Address1 As String)
        ' Nothing is stored as it is; a non-null line over 50 characters throws instead of being
        ' truncated.
        If Address1 Is Nothing Then
            sAddress1 = Address1
        ElseIf Address1.Length > 50 Then
            Throw New ArgumentOutOfRangeException("Address1", "The Address1 has to be 50 characters or less")
        Else
            sAddress1 = Address1
        End If
    End Sub

    Public Sub setAddress2(ByVal Address2 As String)
        If Address2 Is Nothing Then
            sAddress2 = Address2
        ElseIf Address2.Length > 50 Then
            Throw New ArgumentOutOfRangeException("Address2", "The Address2 has to be 50 characters or less")
        Else
            sAddress2 = Address2
        End If
    End Sub

    Public Sub setCity(ByVal City As String)
        If City Is Nothing Then
            sCity = City
        ElseIf City.Length > 50 Then
            Throw New ArgumentOutOfRangeException("City", "The City has to be 50 characters or less")
        Else
            sCity = City
        End If
    End Sub

    Public Sub setState(ByVal State As String)
        If State Is Nothing Then
            sState = State
        ElseIf State.Length <> 2 Then
            Throw New ArgumentOutOfRangeException("State", "The State has to be 2 characters")
        Else
            sState = State
        End If
    End Sub

    Public Sub setZip(ByVal Zip As String)
        If Zip Is Nothing Then
            sZip = Zip
        ElseIf Zip.Length > 10 Then
            Throw New ArgumentOutOfRangeException("Zip", "The Zip has to be 10 characters or less")
        Else
            sZip = Zip
        End If
    End Sub

    Public Function Validate(ByVal docID As Integer, ByVal docNum As String) As ConversionStorage.Domain.PartyAddress
        ' A party ID still at 0 means setPartyID never succeeded, so no address object is built.
        If iPartyID = 0 Then
            Throw New NullReferenceException("The PartyID cannot be null")
        Else
            Dim tPartyAddress As New ConversionStorage.Domain.PartyAddress
            tPartyAddress.PartyID = iPartyID
            tPartyAddress.Address1 = sAddress1
            tPartyAddress.Address2 = sAddress2
            tPartyAddress.City = sCity
            tPartyAddress.State = sState
            tPartyAddress.Zip = sZip
            Return tPartyAddress
        End If
    End Function
End Class
