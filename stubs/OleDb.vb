' Stand-in for System.Data.OleDb (the Access engine and Mono's OleDb are not here): the OleDb classes
' that the program calls, declared in System.Data.OleDb so that its files keep their Imports, and
' handing the work on to SQLite through Mono.Data.Sqlite. "Data Source" in the connection string
' names the SQLite file; "?" parameters bind by position, as OleDb's do.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Implements IDisposable

        Friend inner As New SqliteConnection()
        Public Property ConnectionString As String = ""

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return inner.State
            End Get
        End Property

        Public Sub Open()
            Dim source As String = ""
            ' Only Data Source is taken from the connection string, and Provider and every other
            ' key are ignored, whereas real OleDb loads the provider that the string names.
            For Each part As String In ConnectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair.Length = 2 AndAlso pair(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then source = pair(1).Trim()
            Next
            inner.ConnectionString = "Data Source=" & source & ";Version=3;FailIfMissing=True;Synchronous=Off"
            inner.Open()
        End Sub

        Public Sub Close()
            inner.Close()
        End Sub

        Public Function BeginTransaction() As OleDbTransaction
            Return New OleDbTransaction(inner.BeginTransaction())
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class

    Public Class OleDbTransaction
        Implements IDisposable

        Friend inner As SqliteTransaction

        Friend Sub New(ByVal inner As SqliteTransaction)
            Me.inner = inner
        End Sub

        Public Sub Commit()
            inner.Commit()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Friend inner As New SqliteCommand()
        Public ReadOnly Parameters As New OleDbParameterCollection(Me)
        Private cn As OleDbConnection

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            inner.CommandText = commandText
            Me.Connection = connection
        End Sub

        Public Property Connection As OleDbConnection
            Get
                Return cn
            End Get
            Set(ByVal value As OleDbConnection)
                cn = value
                ' A connection of Nothing throws NullReferenceException here, whereas the real
                ' OleDbCommand accepts Nothing and lets a connection be set later.
                inner.Connection = value.inner
            End Set
        End Property

        ''' <summary>
        ''' Setting Nothing throws here, unlike OleDb, which accepts null; this property also can't
        ''' be read back, which OleDb allows.
        ''' </summary>
        Public WriteOnly Property Transaction As OleDbTransaction
            Set(ByVal value As OleDbTransaction)
                inner.Transaction = value.inner
            End Set
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return inner.ExecuteNonQuery()
        End Function

        Public Function ExecuteScalar() As Object
            Return inner.ExecuteScalar()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            inner.Dispose()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Private command As OleDbCommand

        Friend Sub New(ByVal command As OleDbCommand)
            Me.command = command
        End Sub

        ' The name is OleDb's label only: the value takes the next "?" in the text.
        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As Object
            Dim p As New SqliteParameter()
            p.Value = value
            command.inner.Parameters.Add(p)
            Return p
        End Function
    End Class

    Public Class OleDbDataAdapter
        Public Property SelectCommand As OleDbCommand

        ' Opens a closed connection for the read and closes it again, as OleDb's adapter does.
        Public Function Fill(ByVal table As DataTable) As Integer
            Dim wasClosed As Boolean = SelectCommand.Connection.State <> ConnectionState.Open
            If wasClosed Then SelectCommand.Connection.Open()
            Try
                Using adapter As New SqliteDataAdapter(SelectCommand.inner)
                    Return adapter.Fill(table)
                End Using
            Finally
                If wasClosed Then SelectCommand.Connection.Close()
            End Try
        End Function
    End Class

End Namespace
