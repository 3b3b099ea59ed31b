' Holds a historical index listing's name, parent ID and restricted flag, and copies them into a
' Domain.HistoricalIndexListing when Validate is called. Only the name is checked, and an overlong
' name throws.
Imports System
Imports ConversionStorage
Imports ConversionStorage.Domain

Public Class HistoricalIndexListingValidator
    
    Private sName As String = String.Empty
    Private iParentId As Integer = 0
    Private bRestricted As Boolean
    
    Public Sub setName(ByVal Name As String)
        If Name.Length > 100 Then
            Throw New ArgumentOutOfRangeException("Listing", "Historical Index Listing Name must be 100 characters or fewer")
        Else
            sName = Name
        End If
    End Sub
    
    Public Sub setParentID(ByVal parentID As Integer)
        iParentId = parentID
    End Sub
    
    Public Sub setRestricted(ByVal restricted As Boolean)
        bRestricted = restricted
    End Sub
    
    ''' <summary>
    ''' Copies the stored values without checks, so unset values arrive as an empty name, parent 0
    ''' and unrestricted.
    ''' </summary>
    Public Function Validate() As Domain.HistoricalIndexListing
        Dim hil As New Domain.HistoricalIndexListing()
        hil.Name = sName
        hil.ParentID = iParentId
        hil.Restricted = bRestricted
        
        Validate = hil
    End Function
    
End Class
