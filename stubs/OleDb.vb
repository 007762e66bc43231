' Replacement for System.Data.OleDb's Jet 4.0 provider, which Mono can't open: the members the
' program calls, doing the work on the SQLite file named by Data Source (Mono.Data.Sqlite).
' Jet SQL that SQLite does not take is translated here; the Jet password means nothing to SQLite.
Imports System.Collections.Generic
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Public ConnectionString As String
        Friend Sqlite As SqliteConnection

        Public Sub Open()
            Dim source As Match = Regex.Match(ConnectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase)
            Sqlite = New SqliteConnection("Data Source=" & source.Groups(1).Value)
            Sqlite.Open()
        End Sub

        Public Sub Close()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of Object)

        ''' <summary>Jet binds ? parameters by position, so only the value is kept.</summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        ''' <summary>The SQLite command for CommandText, with Jet's own statements translated.</summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim cmd As SqliteCommand = Connection.Sqlite.CreateCommand()
            cmd.CommandText = Regex.Replace(CommandText, "^\s*delete\s+\*\s+from\b", "delete from", RegexOptions.IgnoreCase)
            ' ALTER COLUMN ... COUNTER (seed, increment): the next autonumber of the table is seed.
            Dim counter As Match = Regex.Match(CommandText, "^\s*alter\s+table\s+\[?(\w+)\]?\s+alter\s+column\s+\S+\s+counter\s*\(\s*(\d+)", RegexOptions.IgnoreCase)
            If counter.Success Then
                cmd.CommandText = "update sqlite_sequence set seq = ? where name = ?"
                cmd.Parameters.Add(New SqliteParameter With {.Value = CLng(counter.Groups(2).Value) - 1})
                cmd.Parameters.Add(New SqliteParameter With {.Value = counter.Groups(1).Value})
            End If
            For Each value As Object In Parameters
                cmd.Parameters.Add(New SqliteParameter With {.Value = value})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return ToSqlite().ExecuteNonQuery()
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Me)
        End Function
    End Class

    ''' <summary>Reads all rows at once, so the file is not held while the caller writes to it.</summary>
    Public Class OleDbDataReader
        Private ReadOnly Rows As New DataTable
        Private Position As Integer = -1

        Friend Sub New(ByVal command As OleDbCommand)
            Call New OleDbDataAdapter(command).Fill(Rows)
        End Sub

        Public Function Read() As Boolean
            Position += 1
            Return Position < Rows.Rows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Rows.Rows(Position)(name)
            End Get
        End Property

        Public Sub Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Private ReadOnly Command As OleDbCommand

        Public Sub New(ByVal command As OleDbCommand)
            Me.Command = command
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return New SqliteDataAdapter(Command.ToSqlite()).Fill(dataSet, srcTable)
        End Function

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Return New SqliteDataAdapter(Command.ToSqlite()).Fill(dataTable)
        End Function
    End Class

End Namespace
