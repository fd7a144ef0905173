' Stand-in for the ElectricUI framework: one SQLite database file, handed on to Mono.Data.Sqlite.

Public Class DataAccess
    Private ReadOnly connectionString As String

    Public Sub New(path As String)
        connectionString = "Data Source=" & path
    End Sub

    ''' <summary>
    ''' The rows that sql returns, each keyed by column name (in any case, as SQL names them), with
    ''' NULL as Nothing.
    ''' </summary>
    Public Function loadDataListSQL(sql As String) As List(Of Dictionary(Of String, Object))
        Dim rows As New List(Of Dictionary(Of String, Object))
        Using connection As New SqliteConnection(connectionString), command As New SqliteCommand(sql, connection)
            connection.Open()
            Using reader = command.ExecuteReader()
                While reader.Read()
                    Dim row As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
                    For i = 0 To reader.FieldCount - 1
                        row(reader.GetName(i)) = If(reader.IsDBNull(i), Nothing, reader.GetValue(i))
                    Next
                    rows.Add(row)
                End While
            End Using
        End Using
        Return rows
    End Function

    ''' <summary>
    ''' Runs sql with its @-parameters.
    ''' </summary>
    Public Sub preparedInsert(sql As String, parameters As List(Of insertParameterSQLite))
        Using connection As New SqliteConnection(connectionString), command As New SqliteCommand(sql, connection)
            connection.Open()
            For Each parameter In parameters
                command.Parameters.AddWithValue(parameter.name, parameter.value)
            Next
            command.ExecuteNonQuery()
        End Using
    End Sub

    Public Class insertParameterSQLite
        Public name As String
        Public value As Object
    End Class
End Class
