''' <summary>
''' Builds a subdivision lookup record, trimming an over-long name, code or description to fit and
''' recording each cut as a ConversionLog entry in the list the caller passes in. Validate returns a
''' ConversionStorage.Domain.Subdivision that holds only the name, code and description. The caller
''' owns the log list, so entries from many subdivisions can collect in one list.
''' </summary>
Public Class SubdivisionsValidator
    Public Enum Field
        CityID = 0
        SubdivisionName = 1
        SubCode = 2
        Twp = 3
        Rge = 4
        Sec = 5
        Condo = 6
        JurisdictionID = 7
        Description = 8
    End Enum

    Public Sub New()

    End Sub

    Private iCityID As Integer = 0
    Private sSubdivisionName As String = String.Empty
    Private sSubCode As String = String.Empty
    Private sTwp As String = ""
    Private sRge As String = ""
    Private sSec As String = ""
    Private bCondo As Boolean = False
    Private iJurisdictionId As Integer = 0
    Private sDescription As String = String.Empty

    Public Sub setCityID(ByVal CityID As Integer)
        iCityID = CityID
    End Sub

    Public Sub setSubdivisionName(ByVal SubdivisionName As String, ByVal l As List(Of ConversionStorage.Domain.ConversionLog))
        ' A 75-character name keeps its first 70 characters, and the log holds all 75 as
        ' OriginalValue and the 70 as NewValue. The list is touched only on this path, so short
        ' names never use it. Nothing throws on Length.
        If SubdivisionName.Length > 70 Then
            sSubdivisionName = SubdivisionName.Substring(0, 70)

            ' DocID is 0 and DocNumber is empty because a lookup entry belongs to no document; the
            ' section and type come from GlobalMethods enums as text.
            l.Add(New ConversionStorage.Domain.ConversionLog With {.DocID = 0, .DocNumber = String.Empty, .OriginalValue = SubdivisionName, .NewValue = sSubdivisionName, .Exception = String.Empty, .InnerException = String.Empty, .Comment = "Truncating Subdivision name", .ConversionSection = GlobalMethods.ConversionSections.Lookups.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sSubdivisionName = SubdivisionName
        End If
    End Sub

    Public Sub setSubCode(ByVal SubCode As String, ByVal n As String, ByVal l As List(Of ConversionStorage.Domain.ConversionLog))
        If SubCode.Length > 10 Then
            sSubCode = SubCode.Substring(0, 10)
            ' n is used only in the log's comment text, where it names the subdivision whose code
            ' was cut to 10 characters.
            l.Add(New ConversionStorage.Domain.ConversionLog With {.DocNumber = String.Empty, .DocID = 0, .OriginalValue = SubCode, .NewValue = sSubCode, .Exception = String.Empty, .InnerException = String.Empty, .Comment = "Truncating Subdivision code for " & n, .ConversionSection = GlobalMethods.ConversionSections.Lookups.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sSubCode = SubCode
        End If
    End Sub

    Public Sub setTwp(ByVal Twp As String)
        sTwp = Twp
    End Sub

    Public Sub setRge(ByVal Rge As String)
        sRge = Rge
    End Sub

    Public Sub setSec(ByVal Sec As String)
        sSec = Sec
    End Sub

    Public Sub setCondo(ByVal Condo As Boolean)
        bCondo = Condo
    End Sub

    Public Sub setJurisdictionID(ByVal JurisdictionID As Integer)
        iJurisdictionId = JurisdictionID
    End Sub

    Public Sub setDescription(ByVal Description As String, ByVal n As String, ByVal l As List(Of ConversionStorage.Domain.ConversionLog))
        ' The same truncate-and-log rule applies here with a 50-character limit; n again only
        ' labels the log comment.
        If Description.Length > 50 Then
            sDescription = Description.Substring(0, 50)
            l.Add(New ConversionStorage.Domain.ConversionLog With {.DocID = 0, .DocNumber = String.Empty, .OriginalValue = Description, .NewValue = sDescription, .Exception = String.Empty, .InnerException = String.Empty, .Comment = "Truncatng description for subdivision " & n, .ConversionSection = GlobalMethods.ConversionSections.Lookups.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sDescription = Description
        End If
    End Sub

    Public Function Validate() As ConversionStorage.Domain.Subdivision
        ' Each call returns a new Subdivision built from the current field values; the name, code
        ' and description are String.Empty if their setters never ran.
        Return New ConversionStorage.Domain.Subdivision With {.Name = sSubdivisionName, .Code = sSubCode, .Description = sDescription}
    End Function
End Class
