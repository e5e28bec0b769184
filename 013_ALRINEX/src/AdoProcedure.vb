Imports System.Data.OleDb
Imports System.Text
Imports MYOB.AccountRight.SDK

Friend Class IniPath

    Private Shared _file As IniFile = Nothing
    Private Shared _datapath As String = Nothing


    ''' <summary>
    ''' Runs once, on first use of IniPath; a missing key leaves DataPath as an empty string.
    ''' </summary>
    Shared Sub New()
        _file = New IniFile("eq32.ini")
        _datapath = _file.GetString("Application Defaults", "data directory", "")
    End Sub


    Public Shared ReadOnly Property DataPath As String
        Get
            Return _datapath
        End Get
    End Property

End Class

Public Module CommonProc



    ''' <summary>
    ''' Execute an SQL action query from a null initial catalog connection string
    ''' </summary>
    Public Sub executeSql(actionText As String, dbName As String)
        Using conn As OleDbConnection = getOpenConnection(dbName)
            Dim cmd As New OleDbCommand(actionText, conn)
            cmd.ExecuteNonQuery()
        End Using
    End Sub

    ''' <summary>
    ''' Get an "open" connection from a null initial catalog connection string
    ''' </summary>
    Public Function getOpenConnection(dbName) As OleDbConnection
        ' The caller owns the returned open connection and must dispose it.
        Dim conn As OleDbConnection
        ' The path is wrapped in double quotes so spaces or semicolons in it cannot split the
        ' connection string. Jet 4.0 loads only in 32-bit processes.
        conn = New OleDbConnection With {.ConnectionString = "Provider=Microsoft.Jet.OLEDB.4.0; Data Source=""" & dbName & """;"}
        conn.Open()
        Return conn
    End Function

    ''' <summary>
    ''' Get a data table based on an SQL query
    ''' </summary>
    Public Function getAccessTable(selectText As String, dbName As String) As DataTable
        Dim dt As New DataTable
        Using conn As OleDbConnection = getOpenConnection(dbName)
            Dim cmd As New OleDbCommand(selectText, conn)
            Dim adp As New OleDbDataAdapter(cmd)
            adp.Fill(dt)
        End Using
        ' The filled table is disconnected, so it stays usable after the connection closes.
        Return dt
    End Function

    ''' <summary>
    ''' Get a data table based on an SQL query
    ''' </summary>
    Public Function keepAccessTable(selectText As String, dbName As String) As DataTable
        Dim dt As New DataTable

        Using conn As OleDbConnection = getOpenConnection(dbName)
            Dim cmd As New OleDbCommand(selectText, conn)
            Dim adp As New OleDbDataAdapter(cmd)
            adp.Fill(dt)
        End Using
        Return dt


    End Function

    Public Function updateAccessTable(selectText As String, dbName As String) As DataSet
        Dim ds As New DataSet
        Using conn As OleDbConnection = getOpenConnection(dbName)

            Dim cmd As New OleDbCommand(selectText, conn)
            Dim adp As New OleDbDataAdapter(cmd)
            Dim bldr As New OleDbCommandBuilder(adp)
            ' GetUpdateCommand throws unless the query returns a primary key or unique column;
            ' True names the parameters after the columns.
            adp.UpdateCommand = bldr.GetUpdateCommand(True)
            adp.Fill(ds)

        End Using
        Return ds
    End Function

End Module
