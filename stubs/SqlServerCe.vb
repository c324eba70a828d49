' Stand-in for System.Data.SqlServerCe (SQL Server Compact), which is not served for this
' machine. It hands the handheld's local database on to SQLite through Mono.Data.Sqlite, with only
' the members that the program calls. The SQL runs as given, except that the T-SQL column type
' "int IDENTITY(1,1)" becomes SQLite's self-numbering "INTEGER PRIMARY KEY AUTOINCREMENT".

Namespace System.Data.SqlServerCe

    Public Class SqlCeEngine
        Implements IDisposable

        Private ReadOnly connectionString As String

        Public Sub New(ByVal connectionString As String)
            Me.connectionString = connectionString
        End Sub

        Public Sub CreateDatabase()
            Dim path As String = SqlCeConnection.DataSource(connectionString)
            If File.Exists(path) Then Throw New IOException("The database file already exists: " & path)
            Using connection As New SqliteConnection("Data Source=" & path)
                connection.Open()
            End Using
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeConnection
        Implements IDisposable

        Friend Sqlite As SqliteConnection
        Public Property ConnectionString As String

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>
        ''' The file that "Data Source = ..." names, with the handheld's backslashes turned into
        ''' this machine's separator.
        ''' </summary>
        Friend Shared Function DataSource(ByVal connectionString As String) As String
            Dim found As Match = Regex.Match(connectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
            Return found.Groups(1).Value.Trim().Replace("\"c, Path.DirectorySeparatorChar)
        End Function

        ''' <summary>
        ''' Write-ahead logging lets one connection write while another has a reader open, as SQL Server
        ''' Compact lets the screens queue requests while the upload thread reads the queue.
        ''' </summary>
        Public Sub Open()
            Sqlite = New SqliteConnection("Data Source=" & DataSource(ConnectionString) & ";Journal Mode=WAL")
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class SqlCeParameter
        Public ReadOnly ParameterName As String
        Public ReadOnly Value As Object

        Public Sub New(ByVal name As String, ByVal value As Object)
            ParameterName = name
            ' SQLite keeps a Decimal as text; a money value is kept as a number.
            Me.Value = If(TypeOf value Is Decimal, CDbl(value), value)
        End Sub
    End Class

    Public Class SqlCeParameterCollection
        Friend ReadOnly Items As New List(Of SqlCeParameter)

        Public Function Add(ByVal parameter As SqlCeParameter) As SqlCeParameter
            Items.Add(parameter)
            Return parameter
        End Function

        Public Function AddWithValue(ByVal name As String, ByVal value As Object) As SqlCeParameter
            Return Add(New SqlCeParameter(name, value))
        End Function

        Public Sub Clear()
            Items.Clear()
        End Sub
    End Class

    Public Class SqlCeCommand
        Implements IDisposable

        Public Property Connection As SqlCeConnection
        Public Property CommandType As CommandType = CommandType.Text
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New SqlCeParameterCollection

        Private Function Prepared() As SqliteCommand
            Dim sql As String = Regex.Replace(CommandText, "\bint\s+IDENTITY\s*\(\s*\d+\s*,\s*\d+\s*\)(\s+NOT\s+NULL)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            Dim command As New SqliteCommand(sql, Connection.Sqlite)
            For Each parameter As SqlCeParameter In Parameters.Items
                command.Parameters.Add(New SqliteParameter(parameter.ParameterName, parameter.Value))
            Next
            Return command
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As SqliteCommand = Prepared()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Prepared())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class SqlCeDataReader
        Implements IDisposable

        Private ReadOnly command As SqliteCommand
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
            reader = command.ExecuteReader()
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Function IsDBNull(ByVal ordinal As Integer) As Boolean
            Return reader.IsDBNull(ordinal)
        End Function

        Public Sub Close()
            reader.Close()
            command.Dispose()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

End Namespace
