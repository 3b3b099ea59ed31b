Public Module TestData

    ''' <summary>
    ''' An in-memory SQLite database, opened through the SqlClient stand-in and made from the
    ''' project's schema file, holding a few instruments and states.
    ''' </summary>
    Public Function OpenDatabase() As SqlConnection
        Dim con As New SqlConnection("Data Source=:memory:")
        con.Open()
        Run(con, IO.File.ReadAllText(IO.Path.Combine(AppContext.BaseDirectory, "Schema.sql")))
        For Each inst In {({1, "UNKNOWN", "UNK", 9}), ({2, "WARRANTY DEED", "WD", 3}), ({3, "MORTGAGE", "MTG", 4})}
            Run(con, "INSERT INTO Instruments (ID, Name, Code, DeptID) VALUES (@p0, @p1, @p2, @p3)", inst)
        Next
        For Each state In {({1, "MI", "Michigan"}), ({2, "OH", "Ohio"})}
            Run(con, "INSERT INTO States (ID, Abbreviation, Name) VALUES (@p0, @p1, @p2)", state)
        Next
        Return con
    End Function

    ''' <summary>
    ''' Text of the given length, "0123456789" repeated, so a cut shows which characters it kept.
    ''' </summary>
    Public Function Digits(ByVal length As Integer) As String
        Return String.Concat(Enumerable.Range(0, length).Select(Function(i) CStr(i Mod 10)))
    End Function

    Private Sub Run(ByVal con As SqlConnection, ByVal sql As String, ByVal ParamArray values() As Object)
        Using cmd As New SqlCommand(sql, con)
            For i = 0 To values.Length - 1
                cmd.Parameters.AddWithValue("@p" & i, values(i))
            Next
            cmd.ExecuteNonQuery()
        End Using
    End Sub

End Module
