' Prepares an instrument's name and code for a Domain.Instrument. Overlong values are truncated
' rather than rejected, and each cut adds a Truncation entry under the Instruments section to the
' caller's log list. Only name and code are copied by Validate. The remaining fields keep their
' initial values and have no setters here.
Imports ConversionStorage
Imports ConversionStorage.Domain

Public Class InstrumentsValidator

    Private iBookTypeID As Integer = 0
    Private iFeeStructureID As Integer = 0
    Private sName As String = String.Empty
    Private sCode As String = String.Empty
    Private bIsDocumentType As Boolean = True
    Private sParty1 As String = String.Empty
    Private sParty2 As String = String.Empty
    Private bActive As Boolean = True
    Private bCanRelease As Boolean = False
    Private bRestricted As Boolean = False
    Private iFieldGroupID As Integer = 0
    Private bShowMainTab As Boolean = True
    Private bShowFeeTab As Boolean = True
    Private bShowRelatingTab As Boolean = True
    Private bShowLegalsTab As Boolean = True
    Private bShowExtendedTab As Boolean = True
    Private bShowAssessorTab As Boolean = True
    Private bShowCollateralTab As Boolean = True
    Private sDocLabel As String = String.Empty
    Private bLienSearch As Boolean = False
    Private iWorkflowSchemaID As Integer = 0
    Private sDocLabel2 As String = String.Empty
    Private bSalesReport As Boolean = False
    Private beRecord As Boolean = False
    Private bMortgageRegistration As Boolean = False
    Private bPT55 As Boolean = False
    Private iFileNumberGroupID As Integer = 0
    Private bHasLabelsDefined As Boolean = False
    Private ieRecordingSchemaID As Integer = 0
    Private bExportToiDoc As Boolean = False
    
    ''' <summary>
    ''' A 60-character name keeps its first 50 characters. The log records the full original and the
    ''' cut value, with an empty DocNumber and DocID 0.
    ''' </summary>
    Public Sub setInstrumentName(ByVal Name As String, ByVal l As List(Of ConversionLog))
        If Name.Length > 50 Then
            sName = Name.Substring(0, 50)
            l.Add(New ConversionLog() With {.DocNumber = "", .DocID = 0, .OriginalValue = Name, .NewValue = sName, .Exception = "", .InnerException = "", .Comment = "Truncating instrument name", .ConversionSection = GlobalMethods.ConversionSections.Instruments.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sName = Name
        End If
        
    End Sub
    
    ''' <summary>
    ''' Codes over 15 characters keep their first 15. The log comment includes sName, so calling
    ''' setInstrumentName first makes the entry identify the instrument.
    ''' </summary>
    Public Sub setCode(ByVal Code As String, ByVal l As List(Of ConversionLog))
        If Code.Length > 15 Then
            sCode = Code.Substring(0, 15)
            l.Add(New ConversionLog() With {.DocNumber = "", .DocID = 0, .OriginalValue = Code, .NewValue = sCode, .Exception = "", .InnerException = "", .Comment = "Truncating instrument code for " & sName, .ConversionSection = GlobalMethods.ConversionSections.Instruments.ToString, .Type = GlobalMethods.EventType.Truncation.ToString})
        Else
            sCode = Code
        End If
        
    End Sub
    
    ''' <summary>
    ''' Returns a new Instrument on every call, holding whatever name and code are currently stored,
    ''' including empty strings if the setters never ran.
    ''' </summary>
    Public Function Validate() As Domain.Instrument
        Dim i As New Domain.Instrument
        i.Name = sName
        i.Code = sCode
        
        Return i
    End Function
    
End Class
