' Collects an image's document ID, file name, ID, page number and relative path, and copies them
' into a Domain.Image on Validate. Setters throw ArgumentOutOfRangeException on bad input:
' non-positive document IDs or page numbers, and names or paths over 30 characters. Validate
' itself checks nothing.
Imports System
Imports ConversionStorage
Imports ConversionStorage.Domain

Public Class ImagesValidator
    Private iDocID As Integer
    Private sFileName As String
    Private iID As Integer
    Private iPageNumber As Integer
    Private sRelativePath As String
    
    ''' <summary>
    ''' Zero and negative IDs both throw, so an image can only be tied to a positive document ID
    ''' through this setter.
    ''' </summary>
    Public Sub setDocID(ByVal DocID As Integer)
        If DocID > 0 Then
            iDocID = DocID
        Else
            Throw New ArgumentOutOfRangeException("Images", "DocID must be greater than zero")
        End If
        
    End Sub
    
    Public Sub setFileName(ByVal FileName As String)
        If FileName.Length > 30 Then
            Throw New ArgumentOutOfRangeException("FileName", "FileName must be 30 characters or fewer")
        Else
            sFileName = FileName
        End If
        
        
    End Sub
    
    Public Sub setID(ByVal ID As Integer)
        iID = ID
    End Sub
    
    Public Sub setPageNumber(ByVal PageNumber As Integer)
        If PageNumber > 0 Then
            iPageNumber = PageNumber
        Else
            Throw New ArgumentOutOfRangeException("PageNumber", "PageNumber must be greater than zero")
        End If
        
    End Sub
    
    Public Sub setRelativePath(ByVal RelativePath As String)
        If RelativePath.Length > 30 Then
            Throw New ArgumentOutOfRangeException("RelativePath", "RelativePath must be 30 characters or fewer")
        Else
            sRelativePath = RelativePath
        End If
        
    End Sub
    
    ''' <summary>
    ''' Fields whose setters never ran are copied as defaults: 0 for the integers and Nothing for
    ''' the strings.
    ''' </summary>
    Public Function Validate() As Domain.Image
        Dim img As New Domain.Image()
        img.ID = iID
        img.DocID = iDocID
        img.FileName = sFileName
        img.PageNumber = iPageNumber
        img.RelativePath = sRelativePath
        
        Validate = img
    End Function
    
End Class
