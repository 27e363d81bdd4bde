' Stand-in for the Jet OLE DB engine (System.Data.OleDb with "Provider=Microsoft.Jet.OLEDB.4.0"),
' which Mono lacks. The programs write OleDb.OleDbConnection, OleDb.OleDbCommand and
' OleDb.OleDbDataAdapter; this global namespace OleDb answers those names and hands the work to
' SQLite through Mono.Data.Sqlite, so the database files (*.ipe, *.isb, *.isd) are SQLite files.
' Only the members the programs call are here.
Imports Mono.Data.Sqlite

Namespace Global.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Db As SqliteConnection

        ''' <summary>Takes "Data Source=" of the Jet string, with "\" made "/". A missing file is
        ''' an error on Open, not a new empty database.</summary>
        Public Sub New(connectionString As String)
            Dim cs As New SqliteConnectionStringBuilder()
            For Each part As String In connectionString.Split(";"c)
                Dim kv() As String = part.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso String.Equals(kv(0).Trim(), "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    cs.DataSource = kv(1).Trim().Replace("\", "/")
                End If
            Next
            cs.FailIfMissing = True
            Db = New SqliteConnection(cs.ToString())
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(Me)
        End Function

        Public Sub Open()
            Db.Open()
        End Sub

        Public Sub Close()
            Db.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Db.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly Connection As OleDbConnection
        ''' <summary>Only stored; the SQL runs on ExecuteNonQuery or Fill.</summary>
        Public Property CommandText As String = ""
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Friend Sub New(connection As OleDbConnection)
            Me.Connection = connection
        End Sub

        ''' <summary>The SQLite command for the current text: Jet's "DELETE * FROM" becomes
        ''' "DELETE FROM", and the values of Parameters fill the "?" marks in order.</summary>
        Friend Function ToSqlite() As SqliteCommand
            Dim sql As String = Text.RegularExpressions.Regex.Replace(CommandText, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim cmd As New SqliteCommand(sql, Connection.Db)
            For Each v As Object In Parameters.Values
                cmd.Parameters.Add(New SqliteParameter() With {.Value = v})
            Next
            Return cmd
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using cmd As SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>The values for the "?" marks, in the order added; names are ignored, as in OLE DB.</summary>
    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(parameterName As String, value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable

        Private ReadOnly Command As OleDbCommand

        Public Sub New(selectCommand As OleDbCommand)
            Command = selectCommand
        End Sub

        ''' <summary>Runs the command's text now; opens and closes the connection itself when it
        ''' is closed.</summary>
        Public Function Fill(dataTable As DataTable) As Integer
            Using cmd As SqliteCommand = Command.ToSqlite()
                Using adp As New SqliteDataAdapter(cmd)
                    Return adp.Fill(dataTable)
                End Using
            End Using
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

End Namespace
