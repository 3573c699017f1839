' Stand-in for SQL Server Compact (System.Data.SqlServerCe), which no registry serves. It keeps the
' members that DataClass.DB calls and hands the work to SQLite; data.sdf is an SQLite file.

Public Class SqlCeConnection
    Friend ReadOnly Inner As SqliteConnection

    ''' <summary>
    ''' Only the Data Source is taken from the connection string; the other keys are left.
    ''' </summary>
    Public Sub New(connectionString As String)
        Dim given As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
        Inner = New SqliteConnection(New SqliteConnectionStringBuilder With {.DataSource = CStr(given("Data Source"))}.ToString())
    End Sub

    Public Sub Open()
        Inner.Open()
    End Sub

    Public Sub Close()
        Inner.Close()
    End Sub
End Class

Public Class SqlCeCommand
    Private ReadOnly inner As SqliteCommand

    Public Sub New(commandText As String, connection As SqlCeConnection)
        inner = New SqliteCommand(commandText, connection.Inner)
    End Sub

    Public ReadOnly Property Parameters As SqliteParameterCollection
        Get
            Return inner.Parameters
        End Get
    End Property

    Public Function ExecuteReader() As SqlCeDataReader
        Return New SqlCeDataReader(inner.ExecuteReader())
    End Function

    Public Function ExecuteNonQuery() As Integer
        Return inner.ExecuteNonQuery()
    End Function
End Class

Public Class SqlCeDataReader
    Private ReadOnly inner As SqliteDataReader

    Friend Sub New(reader As SqliteDataReader)
        inner = reader
    End Sub

    Public Function Read() As Boolean
        Return inner.Read()
    End Function

    Default Public ReadOnly Property Item(ordinal As Integer) As Object
        Get
            Return inner(ordinal)
        End Get
    End Property

    Default Public ReadOnly Property Item(name As String) As Object
        Get
            Return inner(name)
        End Get
    End Property
End Class
