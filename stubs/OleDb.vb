' Stand-in for the Jet 4.0 OLE DB provider, which exists only on Windows.
' It holds the System.Data.OleDb members that the forms call, and hands their SQL on to SQLite
' through Mono.Data.Sqlite: a meet file here is a SQLite database with the tables of the meet
' system's Access file. The .vbproj compiles it only off Windows, where it wins over the
' System.Data types of the same name.

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private _connection As Global.Mono.Data.Sqlite.SqliteConnection

        ''' <summary>
        ''' The OLE DB connection string; its Data Source is the meet file.
        ''' </summary>
        Public Property ConnectionString As String

        ''' <summary>
        ''' Opens the Data Source. A file that is not there is refused, as Jet refuses it.
        ''' </summary>
        Public Sub Open()
            Dim oleDb As New Common.DbConnectionStringBuilder()
            oleDb.ConnectionString = ConnectionString
            Dim sqlite As New Global.Mono.Data.Sqlite.SqliteConnectionStringBuilder()
            sqlite.DataSource = oleDb("Data Source").ToString()
            sqlite.FailIfMissing = True
            _connection = New Global.Mono.Data.Sqlite.SqliteConnection(sqlite.ConnectionString)
            _connection.Open()
        End Sub

        Public Sub Close()
            If _connection IsNot Nothing Then _connection.Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand With {.Connection = Me}
        End Function

        Friend Function CreateSqliteCommand() As Global.Mono.Data.Sqlite.SqliteCommand
            Return _connection.CreateCommand()
        End Function
    End Class

    Public Class OleDbCommand
        Friend Property Connection As OleDbConnection
        Public Property CommandText As String
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        ''' <summary>
        ''' Runs the command. Access's IsNull(x) becomes SQLite's null test "NULL IS (x)"; the
        ''' parameters bind to the ? markers by position, whatever their names, as OLE DB binds
        ''' them.
        ''' </summary>
        Public Function ExecuteReader() As OleDbDataReader
            Dim command As Global.Mono.Data.Sqlite.SqliteCommand = Connection.CreateSqliteCommand()
            command.CommandText = Text.RegularExpressions.Regex.Replace(CommandText, "\bIsNull\s*\(", "NULL IS (", Text.RegularExpressions.RegexOptions.IgnoreCase)
            For Each value As Object In Parameters.Values
                command.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter() With {.Value = value})
            Next
            Return New OleDbDataReader(command.ExecuteReader())
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New Collections.Generic.List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbDataReader
        Private ReadOnly _reader As Global.Mono.Data.Sqlite.SqliteDataReader

        Friend Sub New(ByVal reader As Global.Mono.Data.Sqlite.SqliteDataReader)
            _reader = reader
        End Sub

        Public Function Read() As Boolean
            Return _reader.Read()
        End Function

        ''' <summary>
        ''' A column is found by its name as OleDbDataReader finds it: case-sensitive first, then
        ''' case-insensitive and insensitive to kana type and width, so 大会名1 finds 大会名１.
        ''' </summary>
        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                For i As Integer = 0 To _reader.FieldCount - 1
                    If String.Equals(_reader.GetName(i), name, StringComparison.Ordinal) Then Return _reader.GetValue(i)
                Next
                Dim loose As Globalization.CompareOptions = Globalization.CompareOptions.IgnoreCase Or Globalization.CompareOptions.IgnoreKanaType Or Globalization.CompareOptions.IgnoreWidth
                For i As Integer = 0 To _reader.FieldCount - 1
                    If Globalization.CultureInfo.InvariantCulture.CompareInfo.Compare(_reader.GetName(i), name, loose) = 0 Then Return _reader.GetValue(i)
                Next
                Throw New IndexOutOfRangeException(name)
            End Get
        End Property

        Public Sub Close()
            _reader.Close()
        End Sub
    End Class

End Namespace
