' Stand-in for SQL Server's OLE DB provider (SQLNCLI11), which Mono's System.Data.OleDb lacks.
' The same class names, with only the members the project calls, handing on to SQLite through
' Mono.Data.Sqlite. OLE DB binds "?" parameters by position, so their names are not passed on.

Namespace System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly Connection As SqliteConnection

        ' The "Provider=" entry names the OLE DB provider; SQLite takes the rest as it stands.
        Public Sub New(connectionString As String)
            Dim Entries = connectionString.Split(";"c).Where(Function(Entry) Not Entry.Trim().StartsWith("Provider=", StringComparison.OrdinalIgnoreCase))
            Connection = New SqliteConnection(String.Join(";", Entries))
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private ReadOnly Command As SqliteCommand

        Friend Sub New(command As SqliteCommand)
            Me.Command = command
        End Sub

        Public Sub AddWithValue(parameterName As String, value As Object)
            Command.Parameters.Add(New SqliteParameter() With {.Value = value})
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Private ReadOnly Command As SqliteCommand

        Public ReadOnly Property Parameters As OleDbParameterCollection

        Public Sub New(commandText As String, connection As OleDbConnection)
            Command = New SqliteCommand(commandText, connection.Connection)
            Parameters = New OleDbParameterCollection(Command)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Command.Dispose()
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return Reader.HasRows
            End Get
        End Property

        Default Public ReadOnly Property Item(name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Reader.Dispose()
        End Sub
    End Class

End Namespace
