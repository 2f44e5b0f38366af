' STAND-IN for the OLE DB classes that GenerateExam uses: Mono does not implement OLE DB. Compiled into
' ExamGenerar.dll as source, in the namespace of the real classes, so that GenerateExam.vb binds to
' these. Only the members it calls; the SQL is handed on to SQLite through Mono.Data.Sqlite, and the
' connection string is SQLite's ("Data Source=<file>").
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class OleDbConnection

        Friend ReadOnly Connection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Connection = New SqliteConnection(connectionString)
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                Return Connection.State
            End Get
        End Property

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub

        Public Sub Dispose()
            Connection.Dispose()
        End Sub

    End Class

    Friend Class OleDbCommand

        Private ReadOnly Command As SqliteCommand

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            Command = New SqliteCommand(cmdText, connection.Connection)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(Command.ExecuteReader())
        End Function

        Public Sub Dispose()
            Command.Dispose()
        End Sub

    End Class

    Friend Class OleDbDataReader

        Private ReadOnly Reader As SqliteDataReader
        Private OnRow As Boolean = False

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            OnRow = Reader.Read()
            Return OnRow
        End Function

        ''' <summary>
        ''' As in OLE DB, a column can be read only while Read has put the reader on a row.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                If Not OnRow Then
                    Throw New InvalidOperationException("No data exists for the row/column.")
                End If
                Return Reader(name)
            End Get
        End Property

        Public Sub Close()
            Reader.Close()
        End Sub

    End Class

End Namespace
