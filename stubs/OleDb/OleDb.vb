' Stand-in for System.Data.OleDb with the Jet provider (Microsoft.Jet.OLEDB.4.0), which Mono and
' Linux lack: it opens the Data Source of a Jet connection string as an SQLite file through
' Mono.Data.Sqlite, and holds only the members that dboperation and cls_ivariables call.
Namespace OleDb

    Public Class OleDbConnection
        Friend ReadOnly Sqlite As SqliteConnection
        Friend ReadOnly Readers As New List(Of SqliteDataReader)

        Public Sub New(ByVal connectionString As String)
            Dim builder As New Common.DbConnectionStringBuilder With {.ConnectionString = connectionString}
            Dim file = builder("Data Source").ToString().Replace("\", "/")
            ' Like Jet, a missing file is an error, not a new empty database.
            Sqlite = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return Sqlite.State
            End Get
        End Property

        Public Sub Open()
            Sqlite.Open()
        End Sub

        ''' <summary>
        ''' As with OLE DB, closing the connection closes the readers opened on it.
        ''' </summary>
        Public Sub Close()
            For Each reader In Readers
                reader.Close()
            Next
            Readers.Clear()
            Sqlite.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Friend ReadOnly Sqlite As New SqliteCommand
        Private m_connection As OleDbConnection

        Public Property Connection As OleDbConnection
            Get
                Return m_connection
            End Get
            Set(ByVal value As OleDbConnection)
                m_connection = value
                Sqlite.Connection = value.Sqlite
            End Set
        End Property

        Public Property CommandType As CommandType
            Get
                Return Sqlite.CommandType
            End Get
            Set(ByVal value As CommandType)
                Sqlite.CommandType = value
            End Set
        End Property

        Public Property CommandText As String
            Get
                Return Sqlite.CommandText
            End Get
            Set(ByVal value As String)
                Sqlite.CommandText = value
            End Set
        End Property

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return New OleDbParameterCollection(Sqlite.Parameters)
            End Get
        End Property

        Public Function ExecuteReader() As OleDbDataReader
            Dim reader = Sqlite.ExecuteReader()
            m_connection.Readers.Add(reader)
            Return New OleDbDataReader(reader)
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return Sqlite.ExecuteNonQuery()
        End Function
    End Class

    ''' <summary>
    ''' The SQL names its parameters (@variable), so SQLite binds them by name.
    ''' </summary>
    Public Class OleDbParameterCollection
        Private ReadOnly parameters As SqliteParameterCollection

        Friend Sub New(ByVal parameters As SqliteParameterCollection)
            Me.parameters = parameters
        End Sub

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            parameters.AddWithValue(parameterName, value)
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal i As Integer) As Object
            Get
                Return reader(i)
            End Get
        End Property

        Public Sub Dispose() Implements IDisposable.Dispose
            reader.Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return New SqliteDataAdapter(SelectCommand.Sqlite).Fill(dataSet)
        End Function
    End Class

End Namespace
