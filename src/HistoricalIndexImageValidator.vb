Imports System
Imports ConversionStorage
Imports ConversionStorage.Domain

''' <summary>
''' Holds one historical index image. Lengths over 30 characters throw rather than truncate.
''' </summary>
Public Class HistoricalIndexImageValidator
    
    ''' <summary>
    ''' Collects four values for one historical index image through setters that throw on
    ''' out-of-range input, then copies them into a new Domain.HistoricalIndexImage when Validate is
    ''' called. Validate itself checks nothing, so any field never set passes through as its
    ''' starting default of 0 or an empty string.
    ''' </summary>
    Private iHistoricalIndexListingID As Integer = 0
    Private sRelativePath As String = String.Empty
    Private sFileName As String = String.Empty
    Private iPageNumber As Integer = 0
    
    ''' <summary>
    ''' Only negative IDs are rejected, so zero is accepted despite the message.
    ''' </summary>
    Public Sub setIndexListingID(ByVal listingID As Integer)
        ' The check runs before assignment, so a rejected call leaves the previously stored ID
        ' unchanged.
        If listingID < 0 Then
            Throw New ArgumentOutOfRangeException("HistoricalIndexListingID", "Historical Index Listing ID must be greater than zero")
        Else
            iHistoricalIndexListingID = listingID
        End If
    End Sub
    
    Public Sub setRelativePath(ByVal path As String)
        ' A 30-character path is stored and a 31-character one throws. A Nothing path fails on
        ' .Length with a NullReferenceException before the range check applies.
        If path.Length > 30 Then
            Throw New ArgumentOutOfRangeException("Relative Path", "Historical Index Image relative path must be 30 characters or fewer")
        Else
            sRelativePath = path
        End If
    End Sub
    
    Public Sub setFileName(ByVal fileName As String)
        ' The same rule holds here: a 30-character name is stored, and a 31-character one throws
        ' and keeps the earlier value.
        If fileName.Length > 30 Then
            Throw New ArgumentOutOfRangeException("File Name", "Historical Index Image file name must be 30 characters or fewer")
        Else
            sFileName = fileName
        End If
    End Sub
    
    ''' <summary>
    ''' Only negative pages are rejected. Zero is accepted.
    ''' </summary>
    Public Sub setPageNumber(ByVal page As Integer)
        If page < 0 Then
            Throw New ArgumentOutOfRangeException("PageNumber", "Historical Index Image page number must be greater than zero")
        Else
            iPageNumber = page
        End If
    End Sub
    
    Public Function Validate() As Domain.HistoricalIndexImage
        ' Each call builds a fresh instance from the current field values, so setters called
        ' afterwards do not change objects already returned.
        Dim hii As New Domain.HistoricalIndexImage()
        hii.HistoricalIndexListingID = iHistoricalIndexListingID
        hii.RelativePath = sRelativePath
        hii.FileName = sFileName
        hii.PageNumber = iPageNumber
        
        Validate = hii
    End Function
    
End Class
