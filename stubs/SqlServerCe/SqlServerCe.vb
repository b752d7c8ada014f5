' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which no registry serves and whose
' engine is Windows-only. Every statement goes to SQLite through Mono.Data.Sqlite, once SqlDialect
' has rewritten the SQL Server Compact syntax in it; SQLite computes every result.

Public Enum ResultSetOptions
    None = 0
    Scrollable = 2
End Enum

Public Class SqlCeConnection
    Friend ReadOnly Engine As SqliteConnection

    ''' <summary>
    ''' Takes "Data Source = 'file';". As in SQL Server Compact, a missing file is not created.
    ''' </summary>
    Public Sub New(ByVal connectionString As String)
        Dim settings As New DbConnectionStringBuilder With {.ConnectionString = connectionString}
        Engine = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = CStr(settings("Data Source")), .FailIfMissing = True}.ToString)
    End Sub

    ''' <summary>The columns declared DATETIME, read from the file's schema at the first Open.</summary>
    Friend DateColumns As HashSet(Of String)

    Public Sub Open()
        Engine.Open()
        If DateColumns IsNot Nothing Then Return
        DateColumns = New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Using command As SqliteCommand = Engine.CreateCommand()
            command.CommandText = "SELECT p.name FROM sqlite_master m, pragma_table_info(m.name) p WHERE m.type = 'table' AND p.type = 'DATETIME'"
            Using reader As IDataReader = command.ExecuteReader()
                While reader.Read()
                    DateColumns.Add(reader.GetString(0))
                End While
            End Using
        End Using
    End Sub

    Public Sub Close()
        Engine.Close()
    End Sub

    Public Function CreateCommand() As SqlCeCommand
        Return New SqlCeCommand With {.Connection = Me}
    End Function
End Class

Public Class SqlCeParameterCollection
    Friend ReadOnly Items As New List(Of SqliteParameter)

    ''' <summary>
    ''' SQLite types each value as it is bound, so the SqlDbType is not needed.
    ''' </summary>
    Public Function Add(ByVal parameterName As String, ByVal dbType As SqlDbType) As IDbDataParameter
        Dim parameter As New SqliteParameter(parameterName)
        Items.Add(parameter)
        Return parameter
    End Function
End Class

Public Class SqlCeCommand
    Implements IDisposable

    Friend Connection As SqlCeConnection
    Public Property CommandText As String
    Public ReadOnly Property Parameters As New SqlCeParameterCollection

    ''' <summary>
    ''' The statement as SQLite takes it. The columns declared DATETIME tell which text literals are
    ''' dates.
    ''' </summary>
    Private Function ToEngine() As SqliteCommand
        Dim command As SqliteCommand = Connection.Engine.CreateCommand()
        command.CommandText = SqlDialect.ToSqlite(CommandText, Connection.DateColumns)
        command.Parameters.AddRange(Parameters.Items.ToArray())
        Return command
    End Function

    Public Function ExecuteNonQuery() As Integer
        Using command As SqliteCommand = ToEngine()
            Return command.ExecuteNonQuery()
        End Using
    End Function

    Public Function ExecuteResultSet(ByVal options As ResultSetOptions) As IDataReader
        Return ToEngine().ExecuteReader()
    End Function

    ''' <summary>Nothing is held: each statement runs on a SQLite command of its own.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
    End Sub
End Class
