' Stand-in for the Jet 4.0 OLE DB provider behind System.Data.OleDb, and for ADOX's Catalog, neither of
' which runs under Mono. It declares only the members that the program calls and hands the work to
' SQLite through Mono.Data.Sqlite, mapping the Jet SQL that the program sends.
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Friend Engine As SqliteConnection

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                If Engine Is Nothing Then Return ConnectionState.Closed
                Return Engine.State
            End Get
        End Property

        Public Sub Open()
            Engine = New SqliteConnection("Data Source=" & JetSql.DataSource(ConnectionString) & ";Version=3")
            Engine.Open()
        End Sub
    End Class

    Public Class OleDbParameter
        Public Property ParameterName As String
        Public Property Value As Object
    End Class

    Public Class OleDbParameterCollection
        Inherits List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim param As New OleDbParameter With {.ParameterName = parameterName, .Value = value}
            Add(param)
            Return param
        End Function
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteNonQuery() As Integer
            Using command = ToEngine()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command = ToEngine()
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Using command = ToEngine()
                Return New OleDbDataReader(command.ExecuteReader())
            End Using
        End Function

        ''' <summary>
        ''' Jet binds ? and @name placeholders by position, so each one becomes @p1, @p2 ... in order.
        ''' </summary>
        Friend Function ToEngine() As SqliteCommand
            Dim command As New SqliteCommand(JetSql.ToSqlite(CommandText), Connection.Engine)
            For i As Integer = 0 To Parameters.Count - 1
                command.Parameters.AddWithValue("@p" & (i + 1), If(Parameters(i).Value, DBNull.Value))
            Next
            Return command
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Reads the whole result when the command runs, so no statement stays open on the connection.
    ''' </summary>
    Public Class OleDbDataReader
        Implements IDisposable
        Private ReadOnly mNames As New List(Of String)
        Private ReadOnly mRows As New List(Of Object())
        Private mRow As Integer = -1

        Friend Sub New(ByVal reader As SqliteDataReader)
            For i As Integer = 0 To reader.FieldCount - 1
                mNames.Add(reader.GetName(i))
            Next
            While reader.Read()
                Dim values(reader.FieldCount - 1) As Object
                reader.GetValues(values)
                mRows.Add(values)
            End While
            reader.Close()
        End Sub

        Public ReadOnly Property HasRows As Boolean
            Get
                Return mRows.Count > 0
            End Get
        End Property

        Public Function Read() As Boolean
            mRow += 1
            Return mRow < mRows.Count
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Dim i As Integer = mNames.FindIndex(Function(n) String.Equals(n, name, StringComparison.OrdinalIgnoreCase))
                If i < 0 Then Throw New IndexOutOfRangeException(name)
                Return mRows(mRow)(i)
            End Get
        End Property

        Public Sub Close()
            mRows.Clear()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Private ReadOnly mCommand As OleDbCommand

        Public Sub New(ByVal selectCommand As OleDbCommand)
            mCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataTable As DataTable) As Integer
            Using command = mCommand.ToEngine()
                dataTable.Load(command.ExecuteReader())
            End Using
            Return dataTable.Rows.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>
    ''' Maps the Jet SQL and connection strings that the program sends onto SQLite.
    ''' </summary>
    Friend Module JetSql

        ''' <summary>
        ''' The Data Source of a connection string, with the "\" separators that the program builds
        ''' its paths with mapped as MONO_IOMAP maps them for the .NET file calls.
        ''' </summary>
        Function DataSource(ByVal connectionString As String) As String
            Return Regex.Match(connectionString, "Data Source=([^;]*)", RegexOptions.IgnoreCase).Groups(1).Value.Replace("\", "/")
        End Function

        Function ToSqlite(ByVal sql As String) As String
            sql = Regex.Replace(sql, "^\s*Select\s+@@Identity\s*;?\s*$", "SELECT last_insert_rowid()", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "\bCOUNTER\s+PRIMARY\s+KEY\b", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
            Dim position As Integer = 0
            Return Regex.Replace(sql, "'[^']*'|""[^""]*""|\?|@\w+",
                                 Function(m As Match)
                                     If m.Value.StartsWith("'") Or m.Value.StartsWith("""") Then Return m.Value
                                     position += 1
                                     Return "@p" & position
                                 End Function)
        End Function
    End Module
End Namespace

Namespace Global.ADOX

    ''' <summary>
    ''' Stand-in for ADOX's Catalog: Create makes an empty database at the connection string's Data Source.
    ''' </summary>
    Public Class Catalog
        Public Function Create(ByVal connectString As String) As Object
            Dim sPath As String = System.Data.OleDb.JetSql.DataSource(connectString)
            IO.File.Create(sPath).Close()
            Return Nothing
        End Function
    End Class
End Namespace
