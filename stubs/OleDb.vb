' Stand-in for the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0) and System.Data.OleDb, which
' this machine lacks: only the members FrmMain calls. Compiled into the program's build on
' non-Windows. It hands the SQL on unchanged to SQLite through Mono.Data.Sqlite and opens the
' file named by the connection string's Data Source.
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Connection As SqliteConnection

        ''' <summary>
        ''' Keeps Data Source alone, with backslashes read as '/'; a missing file is an error, as
        ''' with Jet.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Dim file As String = ""
            For Each part As String In connectionString.Split(";"c)
                Dim pair() As String = part.Split(New Char() {"="c}, 2)
                If pair(0).Trim().ToLower() = "data source" Then file = pair(1).Trim().Replace("\", "/")
            Next
            Connection = New SqliteConnection("Data Source=" & file & ";FailIfMissing=True")
        End Sub

        Public Sub Open()
            Connection.Open()
        End Sub

        Public Sub Close()
            Connection.Close()
        End Sub
    End Class

    Public Class OleDbCommand
        Private command As SqliteCommand
        Public ReadOnly Parameters As OleDbParameterCollection

        Public Sub New(ByVal sql As String, ByVal connection As OleDbConnection)
            command = New SqliteCommand(sql, connection.Connection)
            Parameters = New OleDbParameterCollection(command)
        End Sub

        Public Function ExecuteReader() As OleDbDataReader
            Return New OleDbDataReader(command.ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return command.ExecuteNonQuery()
        End Function
    End Class

    Public Class OleDbParameterCollection
        Private command As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            Me.command = command
        End Sub

        ''' <summary>
        ''' As in OLE DB, the ? placeholders are bound by position in the order the values were
        ''' added; the name plays no part.
        ''' </summary>
        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Dim parameter As New SqliteParameter()
            parameter.Value = value
            command.Parameters.Add(parameter)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private reader As SqliteDataReader

        Friend Sub New(ByVal reader As SqliteDataReader)
            Me.reader = reader
        End Sub

        Public ReadOnly Property HasRows() As Boolean
            Get
                Return reader.HasRows
            End Get
        End Property

        Public Function Read() As Boolean
            Return reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return reader(name)
            End Get
        End Property

        Public Sub Close()
            reader.Close()
        End Sub
    End Class
End Namespace
