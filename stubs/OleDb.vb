' Stand-in for the Jet 4.0 OLE DB provider, which exists on Windows alone: the OleDb classes that
' MyDatabase calls, handing the work to SQLite through Mono.Data.Sqlite. Compiled into the library
' only when not building on Windows, where the real provider and its .mdb file serve.
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Connessione al database SQLite indicato dalla Data Source della stringa di connessione.
    ''' </summary>
    Public Class OleDbConnection
        Friend ReadOnly Sqlite As New SqliteConnection()
        Private _dataSource As String

        Public Property ConnectionString() As String
            Get
                Return Me._connectionString
            End Get
            Set(ByVal value As String)
                Me._connectionString = value
                ' Jet's path separators are backslashes.
                Me._dataSource = Regex.Match(value, "Data Source\s*=\s*([^;]+)", RegexOptions.IgnoreCase).Groups(1).Value.Trim().Replace("\"c, Path.DirectorySeparatorChar)
                Me.Sqlite.ConnectionString = "Data Source=" & Me._dataSource
            End Set
        End Property
        Private _connectionString As String

        ''' <summary>
        ''' Apre la connessione; un database che non esiste ancora è creato dallo schema che gli sta accanto.
        ''' </summary>
        Public Sub Open()
            Dim schema As String = Nothing
            If Not File.Exists(Me._dataSource) Then
                schema = File.ReadAllText(Path.ChangeExtension(Me._dataSource, ".sql"))
            End If
            Me.Sqlite.Open()
            If schema IsNot Nothing Then
                Using cmd As New SqliteCommand(schema, Me.Sqlite)
                    cmd.ExecuteNonQuery()
                End Using
            End If
        End Sub

        Public Sub Close()
            Me.Sqlite.Close()
        End Sub
    End Class

    ''' <summary>
    ''' Comando SQL di Jet eseguito su SQLite.
    ''' </summary>
    Public Class OleDbCommand
        Friend ReadOnly Sqlite As New SqliteCommand()

        Public Property CommandText() As String
            Get
                Return Me.Sqlite.CommandText
            End Get
            Set(ByVal value As String)
                ' SQLite refuses a table-qualified column in UPDATE ... SET, which Jet accepts.
                Dim update As Match = Regex.Match(value, "^\s*UPDATE\s+(\w+)\s+SET\s", RegexOptions.IgnoreCase)
                If update.Success Then
                    value = value.Replace(update.Groups(1).Value & ".", String.Empty)
                End If
                Me.Sqlite.CommandText = value
            End Set
        End Property

        Public Property Connection() As OleDbConnection
            Get
                Return Me._connection
            End Get
            Set(ByVal value As OleDbConnection)
                Me._connection = value
                Me.Sqlite.Connection = value.Sqlite
            End Set
        End Property
        Private _connection As OleDbConnection

        Public ReadOnly Property Parameters() As SqliteParameterCollection
            Get
                Return Me.Sqlite.Parameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Return Me.Sqlite.ExecuteNonQuery()
        End Function
    End Class

    ''' <summary>
    ''' Riempie un DataSet con il risultato di un comando.
    ''' </summary>
    Public Class OleDbDataAdapter
        Private ReadOnly _sqlite As SqliteDataAdapter

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me._sqlite = New SqliteDataAdapter(selectCommand.Sqlite)
        End Sub

        Public Sub New(ByVal selectCommandText As String, ByVal selectConnection As OleDbConnection)
            Me.New(New OleDbCommand With {.CommandText = selectCommandText, .Connection = selectConnection})
        End Sub

        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Return Me._sqlite.Fill(dataSet, srcTable)
        End Function
    End Class

End Namespace
