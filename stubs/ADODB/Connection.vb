' Stand-in for ADODB.Connection (a COM library over Access's engine, not available here): it opens
' the file named by ConnectionString as a SQLite database through Mono.Data.Sqlite.
Imports System.IO
Imports Mono.Data.Sqlite

Public Class Connection
    ' Kept as given; SQLite needs no provider nor password.
    Public Property Provider As String
    Public Property ConnectionString As String
    Public Property CursorLocation As CursorLocationEnum
    Public Property Mode As ConnectModeEnum

    Friend Base As SqliteConnection

    Public Sub Open()
        Dim Chemin As String = ConnectionString.Replace("\"c, Path.DirectorySeparatorChar)
        Base = New SqliteConnection("Data Source=" & Chemin & ";FailIfMissing=True")
        Base.Open()
    End Sub
End Class
