' Stand-in for the Access (Jet 4.0) OLE DB provider, which Mono does not have. It declares the
' System.Data.OleDb members that its callers use, over SQLite files that keep their .mdb names
' (Mono.Data.Sqlite), and is compiled into each project from source so that these types take the
' place of System.Data's. The Jet syntax that the callers' SQL uses is rewritten for SQLite, and
' Jet's Last() and Left() are SQLite functions here.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        [Date] = 7
    End Enum

    Public Class OleDbConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection

        Public Property ConnectionString As String

        Shared Sub New()
            SqliteFunction.RegisterFunction(GetType(Jet.Last))
            SqliteFunction.RegisterFunction(GetType(Jet.Left))
        End Sub

        ' Jet finds a file whatever the case of its name.
        Private Shared Function FindFile(ByVal fileName As String) As String
            Dim folder = Path.GetDirectoryName(fileName)
            If File.Exists(fileName) OrElse Not Directory.Exists(folder) Then Return fileName
            Return If(Directory.GetFiles(folder).FirstOrDefault(Function(f) String.Equals(Path.GetFileName(f), Path.GetFileName(fileName), StringComparison.OrdinalIgnoreCase)), fileName)
        End Function

        Public Sub Open()
            Dim source = Regex.Match(ConnectionString, "Data Source=""?([^;""]*)", RegexOptions.IgnoreCase).Groups(1).Value
            Sqlite = New SqliteConnection("Data Source=" & FindFile(source.Replace("\"c, "/"c)) & ";FailIfMissing=True")
            Sqlite.Open()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property Value As Object
        Public Property OleDbType As OleDbType
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As OleDbParameter
            Dim parameter As New OleDbParameter With {.Value = value}
            Add(parameter)
            Return parameter
        End Function
    End Class

    Public Class OleDbCommand
        Public ReadOnly Property Parameters As New OleDbParameterCollection
        Friend ReadOnly Connection As OleDbConnection
        Private ReadOnly _text As String

        Public Sub New(ByVal text As String, ByVal connection As OleDbConnection)
            _text = text
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command = Prepare()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        ' Parameters are bound by position, as OLE DB binds them, whatever their names.
        Friend Function Prepare() As SqliteCommand
            Dim command = Connection.Sqlite.CreateCommand()
            command.CommandText = Jet.ToSqlite(_text)
            For Each parameter In Parameters
                command.Parameters.Add(New SqliteParameter With {.Value = If(parameter.Value, DBNull.Value)})
            Next
            Return command
        End Function
    End Class

    Public Class OleDbDataAdapter
        Friend ReadOnly SelectCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand

        Public Sub New(ByVal command As OleDbCommand)
            SelectCommand = command
        End Sub

        Public Function Fill(ByVal table As DataTable) As Integer
            Using adapter As New SqliteDataAdapter(SelectCommand.Prepare())
                Return adapter.Fill(table)
            End Using
        End Function

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Using adapter As New SqliteDataAdapter(SelectCommand.Prepare())
                Return adapter.Fill(dataSet)
            End Using
        End Function
    End Class

    Public Class OleDbCommandBuilder
        Private ReadOnly _adapter As OleDbDataAdapter

        Public Sub New(ByVal adapter As OleDbDataAdapter)
            _adapter = adapter
        End Sub

        ' The UPDATE that SQLite's builder derives from the adapter's query; like Jet's, it needs a
        ' key column in that query.
        Public Function GetUpdateCommand(ByVal useColumnsForParameterNames As Boolean) As OleDbCommand
            Using adapter As New SqliteDataAdapter(_adapter.SelectCommand.Prepare()), builder As New SqliteCommandBuilder(adapter)
                Return New OleDbCommand(builder.GetUpdateCommand(useColumnsForParameterNames).CommandText, _adapter.SelectCommand.Connection)
            End Using
        End Function
    End Class

    Friend NotInheritable Class Jet
        ' Dates are kept as 'YYYY-MM-DD HH:MM:SS' text, so a Jet literal #M/D/YYYY[ H:MM[:SS][ AM]]#
        ' and a five-digit date serial compared with < or > become that text; DELETE t.col FROM t
        ' is SQLite's DELETE FROM t; every parameter mark (? or @name) outside quotes becomes ?;
        ' Left( is JetLeft(, since LEFT is a word of SQLite's.
        Friend Shared Function ToSqlite(ByVal sql As String) As String
            sql = Regex.Replace(sql, "'[^']*'|#([^#']+)#|\?|@\w+|\bLeft\s*\(|([<>]=?\s*)(\d{5})\b", AddressOf Rewrite, RegexOptions.IgnoreCase)
            ' INSERT INTO t SELECT a AS x, b FROM: Jet fills the columns of t that the select names.
            Dim insert = Regex.Match(sql, "^\s*INSERT\s+INTO\s+\w+", RegexOptions.IgnoreCase)
            Dim selected = Regex.Match(sql, "^\s*INSERT\s+INTO\s+\w+\s+SELECT\s+(.+?)\s+FROM\s", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If selected.Success Then
                Dim columns = selected.Groups(1).Value.Split(","c).Select(Function(c) Regex.Match(c.Trim(), "\w+$").Value)
                sql = insert.Value & " (" & String.Join(", ", columns) & ")" & sql.Substring(insert.Length)
            End If
            Return Regex.Replace(sql, "^\s*DELETE\s+[\w.\[\]*]+\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
        End Function

        Private Shared Function Rewrite(ByVal m As Match) As String
            If m.Value.StartsWith("'") Then Return m.Value
            If m.Value.EndsWith("(") Then Return "JetLeft("
            ' A date compared with a number: Jet reads the number as a date serial (OADate).
            If m.Groups(3).Success Then Return m.Groups(2).Value & "'" & Date.FromOADate(CDbl(m.Groups(3).Value)).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            If m.Groups(1).Success Then
                Return "'" & Date.Parse(m.Groups(1).Value, Globalization.CultureInfo.InvariantCulture).ToString("yyyy-MM-dd HH:mm:ss") & "'"
            End If
            Return "?"
        End Function

        ' Jet's Last(): the value of the last row of the group.
        <SqliteFunction(Name:="LAST", Arguments:=1, FuncType:=FunctionType.Aggregate)>
        Friend Class Last
            Inherits SqliteFunction

            Public Overrides Sub [Step](ByVal args() As Object, ByVal stepNumber As Integer, ByRef contextData As Object)
                contextData = args(0)
            End Sub

            Public Overrides Function Final(ByVal contextData As Object) As Object
                Return contextData
            End Function
        End Class

        ' Jet's Left(text, n).
        <SqliteFunction(Name:="JETLEFT", Arguments:=2, FuncType:=FunctionType.Scalar)>
        Friend Class Left
            Inherits SqliteFunction

            Public Overrides Function Invoke(ByVal args() As Object) As Object
                If args(0) Is DBNull.Value Then Return DBNull.Value
                Dim text = Convert.ToString(args(0))
                Return text.Substring(0, Math.Min(text.Length, Convert.ToInt32(args(1))))
            End Function
        End Class
    End Class
End Namespace
