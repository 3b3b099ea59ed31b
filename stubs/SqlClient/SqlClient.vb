' Stand-in for the System.Data.SqlClient package, which only talks to a SQL Server; none runs on
' these machines. SqlConnection and SqlCommand hand their work on to Microsoft.Data.Sqlite, so the
' project's SQL runs for real on a SQLite database (connection string "Data Source=...").

Public Class SqlConnection
    Inherits Microsoft.Data.Sqlite.SqliteConnection

    Public Sub New(ByVal connectionString As String)
        MyBase.New(connectionString)
    End Sub
End Class

Public Class SqlCommand
    Inherits Microsoft.Data.Sqlite.SqliteCommand

    Public Sub New(ByVal commandText As String, ByVal connection As SqlConnection)
        MyBase.New(commandText, connection)
    End Sub
End Class
