' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which is Windows-only native code.
' Only the members the forms call; every call is handed on to SQLite through Mono.Data.Sqlite, so
' the forms' SQL and their "Data Source=...;" strings run unchanged against a SQLite file.
Imports Mono.Data.Sqlite

Namespace System.Data.SqlServerCe

    Public Class SqlCeConnection
        Implements IDisposable

        Friend ReadOnly Connection As New SqliteConnection()

        ' Like SQL Server Compact, a missing database file is an error, not a new empty file.
        Public Property ConnectionString As String
            Get
                Return Connection.ConnectionString
            End Get
            Set(value As String)
                Connection.ConnectionString = value & "FailIfMissing=True;"
            End Set
        End Property

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Connection.Dispose()
        End Sub

    End Class

    Public Class SqlCeCommand

        Private ReadOnly Command As SqliteCommand

        Public Sub New(commandText As String, connection As SqlCeConnection)
            Command = New SqliteCommand(commandText, connection.Connection)
        End Sub

        Public ReadOnly Property Parameters As SqlCeParameterCollection
            Get
                Return New SqlCeParameterCollection(Command.Parameters)
            End Get
        End Property

        Public Function ExecuteReader() As SqlCeDataReader
            Return New SqlCeDataReader(Command.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Command.ExecuteNonQuery()
        End Function

    End Class

    Public Class SqlCeParameterCollection

        Private ReadOnly Parameters As SqliteParameterCollection

        Friend Sub New(parameters As SqliteParameterCollection)
            Me.Parameters = parameters
        End Sub

        Public Sub AddWithValue(parameterName As String, value As Object)
            Parameters.AddWithValue(parameterName, value)
        End Sub

    End Class

    Public Class SqlCeDataReader

        Private ReadOnly Reader As SqliteDataReader

        Friend Sub New(reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Public Function GetString(ordinal As Integer) As String
            Return Reader.GetString(ordinal)
        End Function

        Public Function GetInt64(ordinal As Integer) As Long
            Return Reader.GetInt64(ordinal)
        End Function

    End Class

End Namespace
