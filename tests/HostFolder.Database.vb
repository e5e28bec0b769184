Imports System.IO
Imports Mono.Data.Sqlite

Namespace Global.Backend.Tests
    Partial Public NotInheritable Class HostFolder
        ''' <summary>Makes the host's DB/name.mdb anew from the schema DB/name.sql and the test's rows.</summary>
        Public Sub Database(name As String, Optional rows As String = "")
            ' Deleting first means the schema runs against a new empty file, since SQLite creates
            ' the file on open; File also makes the DB folder when it is missing.
            IO.File.Delete(File("DB", name & ".mdb"))
            ' The rows run in the same batch right after the schema; with the default empty
            ' string, the database holds only the schema.
            Query(name, IO.File.ReadAllText(Path.Combine(_root, "DB", name & ".sql")) & rows)
        End Sub

        Public Function Query(name As String, sql As String) As DataTable
            Using connection As New SqliteConnection("Data Source=" & File("DB", name & ".mdb"))
                connection.Open()
                Dim table As New DataTable()
                Using adapter As New SqliteDataAdapter(sql, connection)
                    adapter.Fill(table)
                End Using
                Return table
            End Using
        End Function
    End Class
End Namespace
