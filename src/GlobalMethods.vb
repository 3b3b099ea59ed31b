''' <summary>
''' Shared enums of the conversion log and the lookups that the validators run on the target
''' database. Each lookup returns 0 when no row matches.
''' </summary>
Public Module GlobalMethods

    Public Enum EventType
        Invalid_Entry
        Truncation
    End Enum

    Public Enum ConversionSections
        Documents
        Instruments
        Lookups
    End Enum

    Public Function GetInstID(ByVal con As SqlClient.SqlConnection, ByVal name As String) As Integer
        Return GetID(con, "SELECT ID FROM Instruments WHERE Name = @value", name)
    End Function

    Public Function GetInstIDByCode(ByVal con As SqlClient.SqlConnection, ByVal code As String) As Integer
        Return GetID(con, "SELECT ID FROM Instruments WHERE Code = @value", code)
    End Function

    Public Function GetDepartmentIDFromInstrumentID(ByVal con As SqlClient.SqlConnection, ByVal instrumentID As Integer) As Integer
        Return GetID(con, "SELECT DeptID FROM Instruments WHERE ID = @value", instrumentID)
    End Function

    ''' <summary>
    ''' Matches the state's abbreviation or its full name.
    ''' </summary>
    Public Function GetStateID(ByVal con As SqlClient.SqlConnection, ByVal text As String) As Integer
        Return GetID(con, "SELECT ID FROM States WHERE Abbreviation = @value OR Name = @value", text)
    End Function

    Private Function GetID(ByVal con As SqlClient.SqlConnection, ByVal sql As String, ByVal value As Object) As Integer
        Using cmd As New SqlClient.SqlCommand(sql, con)
            cmd.Parameters.AddWithValue("@value", value)
            Dim result As Object = cmd.ExecuteScalar()
            If result Is Nothing OrElse IsDBNull(result) Then Return 0
            Return CInt(result)
        End Using
    End Function

End Module
