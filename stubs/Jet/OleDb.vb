' STAND-IN: the Jet OLE DB 4.0 provider (System.Data.OleDb with Provider=Microsoft.Jet.OLEDB.4.0),
' which this machine can't have: Mono's System.Data.OleDb is not implemented. Compiled into
' BralaRo.exe, these classes take the place of System.Data's for the program's own calls, and
' only the members it calls are here. The SQL goes to SQLite (Microsoft.Data.Sqlite):
' - the Data Source of a connection (.mdb, .leg, the FRA .dat copies) is an SQLite database file;
'   Mode=Read opens it read-only; the database password is not checked;
' - with Extended Properties=dBASE IV the Data Source is a folder and a table is the .dbf file of
'   that name in it: the file (header, field descriptors, records) is read into an in-memory table
'   the first time a query names it; character fields compare without case, as in Jet;
' - Jet SQL that SQLite does not take is translated where the program uses it: DELETE * FROM, and
'   the positional ? parameters (bound in the order they were added, whatever their names).

Namespace Global.System.Data.OleDb

    Public NotInheritable Class OleDbSchemaGuid
        ''' <summary>The schema of the tables (the only one the program asks for).</summary>
        Public Shared ReadOnly Tables As Guid = Guid.NewGuid()
    End Class

    Public Class OleDbConnection
        Public ConnectionString As String = String.Empty
        Friend Sqlite As Microsoft.Data.Sqlite.SqliteConnection
        ' with dBASE: the folder of the .dbf files, and the tables already read from it
        Private DbaseFolder As String = Nothing
        Private ReadOnly DbaseTables As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New()
        End Sub

        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        Public Sub Open()
            Dim jet As New Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Dim source As String = CStr(jet("Data Source")).Replace("\"c, IO.Path.DirectorySeparatorChar)
            Dim target As New Microsoft.Data.Sqlite.SqliteConnectionStringBuilder With {.DataSource = source, .Pooling = False}
            If jet.ContainsKey("Extended Properties") AndAlso CStr(jet("Extended Properties")).StartsWith("dBASE", StringComparison.OrdinalIgnoreCase) Then
                DbaseFolder = source
                target.DataSource = ":memory:"
            ElseIf jet.ContainsKey("Mode") AndAlso String.Equals(Trim(CStr(jet("Mode"))), "Read", StringComparison.OrdinalIgnoreCase) Then
                target.Mode = Microsoft.Data.Sqlite.SqliteOpenMode.ReadOnly
            Else
                target.Mode = Microsoft.Data.Sqlite.SqliteOpenMode.ReadWrite
            End If
            Sqlite = New Microsoft.Data.Sqlite.SqliteConnection(target.ToString())
            Sqlite.Open()
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Dispose()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose()
            Close()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Return New OleDbCommand(String.Empty, Me)
        End Function

        ''' <summary>The tables and views of the database: TABLE_NAME, and TABLE_TYPE TABLE, VIEW or SYSTEM TABLE.</summary>
        Public Function GetOleDbSchemaTable(ByVal schema As Guid, ByVal restrictions As Object()) As DataTable
            Dim tables As New DataTable
            tables.Columns.Add("TABLE_NAME")
            tables.Columns.Add("TABLE_TYPE")
            Using command As Microsoft.Data.Sqlite.SqliteCommand = Sqlite.CreateCommand()
                command.CommandText = "SELECT name, type FROM sqlite_master WHERE type IN ('table', 'view') ORDER BY name"
                Using reader As Microsoft.Data.Sqlite.SqliteDataReader = command.ExecuteReader()
                    While reader.Read()
                        Dim name As String = reader.GetString(0)
                        tables.Rows.Add(name, If(reader.GetString(1) = "view", "VIEW", If(name.StartsWith("sqlite_"), "SYSTEM TABLE", "TABLE")))
                    End While
                End Using
            End Using
            Return tables
        End Function

        ''' <summary>With dBASE, reads into the database the .dbf files that the query names after FROM.</summary>
        Friend Sub LoadDbaseTables(ByVal sql As String)
            If DbaseFolder Is Nothing Then Return
            For Each found As Text.RegularExpressions.Match In Text.RegularExpressions.Regex.Matches(sql, "\bFROM\s+(?:\[([^\]]+)\]|(\w+))", Text.RegularExpressions.RegexOptions.IgnoreCase)
                Dim name As String = found.Groups(1).Value & found.Groups(2).Value
                Dim file As String = IO.Path.Combine(DbaseFolder, name & ".dbf")
                If DbaseTables.Contains(name) OrElse Not IO.File.Exists(file) Then Continue For
                LoadDbf(name, IO.File.ReadAllBytes(file))
                DbaseTables.Add(name)
            Next
        End Sub

        ' dBASE: a 32-byte header (record count at 4, header size at 8, record size at 10), then a
        ' 32-byte descriptor a field (name in 11 bytes, type at 11, length at 16) up to 0x0D, then
        ' the records, each a deletion flag ("*" deleted) and the fields as fixed-width text.
        Private Sub LoadDbf(ByVal name As String, ByVal d As Byte())
            Dim latin1 As Text.Encoding = Text.Encoding.GetEncoding(28591)
            Dim count As Integer = BitConverter.ToInt32(d, 4)
            Dim headerSize As Integer = BitConverter.ToInt16(d, 8)
            Dim recordSize As Integer = BitConverter.ToInt16(d, 10)
            Dim names As New List(Of String), types As New List(Of Char), lengths As New List(Of Integer)
            Dim at As Integer = 32
            While at + 32 <= headerSize AndAlso d(at) <> &HD
                names.Add(latin1.GetString(d, at, 11).Split(ChrW(0))(0))
                types.Add(ChrW(d(at + 11)))
                lengths.Add(d(at + 16))
                at += 32
            End While
            Dim numeric = Function(i As Integer) types(i) = "N"c OrElse types(i) = "F"c
            Using command As Microsoft.Data.Sqlite.SqliteCommand = Sqlite.CreateCommand()
                command.CommandText = "CREATE TABLE [" & name & "] (" & String.Join(", ", names.Select(Function(n, i) "[" & n & "] " & If(numeric(i), "REAL", "TEXT COLLATE NOCASE"))) & ")"
                command.ExecuteNonQuery()
                command.CommandText = "INSERT INTO [" & name & "] VALUES (" & String.Join(", ", names.Select(Function(n, i) "?" & (i + 1))) & ")"
                For r As Integer = 0 To count - 1
                    at = headerSize + r * recordSize
                    If at + recordSize > d.Length Then Exit For
                    If d(at) = AscW("*"c) Then Continue For
                    at += 1
                    command.Parameters.Clear()
                    For i As Integer = 0 To names.Count - 1
                        Dim text As String = latin1.GetString(d, at, lengths(i)).TrimEnd(" "c, ChrW(0))
                        Dim value As Object = text
                        If numeric(i) Then
                            Dim number As Double
                            value = If(Double.TryParse(text, Globalization.NumberStyles.Float, Globalization.CultureInfo.InvariantCulture, number), CObj(number), DBNull.Value)
                        End If
                        command.Parameters.AddWithValue("?" & (i + 1), value)
                        at += lengths(i)
                    Next
                    command.ExecuteNonQuery()
                Next
            End Using
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend ReadOnly Values As New List(Of Object)

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Public CommandText As String
        Public Connection As OleDbConnection
        Public CommandType As CommandType = CommandType.Text
        Public ReadOnly Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public Function ExecuteReader(Optional ByVal behavior As CommandBehavior = CommandBehavior.Default) As OleDbDataReader
            Return New OleDbDataReader(ToSqlite().ExecuteReader())
        End Function

        Public Function ExecuteNonQuery() As Integer
            Using command As Microsoft.Data.Sqlite.SqliteCommand = ToSqlite()
                Return command.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Using command As Microsoft.Data.Sqlite.SqliteCommand = ToSqlite()
                Return command.ExecuteScalar()
            End Using
        End Function

        Public Sub Dispose()
        End Sub

        ''' <summary>The SQLite command of this one: Jet SQL translated, each ? numbered and bound.</summary>
        Private Function ToSqlite() As Microsoft.Data.Sqlite.SqliteCommand
            Connection.LoadDbaseTables(CommandText)
            Dim sql As String = Text.RegularExpressions.Regex.Replace(CommandText, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", Text.RegularExpressions.RegexOptions.IgnoreCase)
            Dim numbered As New Text.StringBuilder
            Dim quoted As Boolean = False, marks As Integer = 0
            For Each c As Char In sql
                If c = "'"c Then quoted = Not quoted
                numbered.Append(c)
                If c = "?"c AndAlso Not quoted Then
                    marks += 1
                    numbered.Append(marks)
                End If
            Next
            Dim command As Microsoft.Data.Sqlite.SqliteCommand = Connection.Sqlite.CreateCommand()
            command.CommandText = numbered.ToString()
            For i As Integer = 0 To Parameters.Values.Count - 1
                command.Parameters.AddWithValue("?" & (i + 1), If(Parameters.Values(i), DBNull.Value))
            Next
            Return command
        End Function
    End Class

    Public Class OleDbDataReader
        Private ReadOnly Reader As Microsoft.Data.Sqlite.SqliteDataReader

        Friend Sub New(ByVal reader As Microsoft.Data.Sqlite.SqliteDataReader)
            Me.Reader = reader
        End Sub

        Public Function Read() As Boolean
            Return Reader.Read()
        End Function

        Default Public ReadOnly Property Item(ByVal name As String) As Object
            Get
                Return Reader(name)
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                Return Reader(ordinal)
            End Get
        End Property

        Public Function GetString(ByVal ordinal As Integer) As String
            Return Reader.GetString(ordinal)
        End Function

        ''' <summary>A row a column, with its name in ColumnName.</summary>
        Public Function GetSchemaTable() As DataTable
            Dim columns As New DataTable
            columns.Columns.Add("ColumnName")
            For i As Integer = 0 To Reader.FieldCount - 1
                columns.Rows.Add(Reader.GetName(i))
            Next
            Return columns
        End Function

        Public Sub Close()
            Reader.Dispose()
        End Sub
    End Class

End Namespace
