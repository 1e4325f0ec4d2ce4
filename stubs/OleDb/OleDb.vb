' Stand-in for the Access (Jet) OLE DB provider, which Mono does not have.
' The System.Data.OleDb classes and members that the programs call, compiled
' into each program as source and handing on to SQLite (Mono.Data.Sqlite).
' It translates the Jet SQL that the code writes; the code's SQL stays as it is.
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>
    ''' Has no members in this stub, unlike System.Data.OleDb, whose adapter fills a DataSet or
    ''' DataTable through its select command.
    ''' </summary>
    Public Class OleDbDataAdapter
    End Class

    Public Class OleDbConnection
        Implements IDisposable

        Private Shared ReadOnly Registered As Boolean = RegisterFunctions()
        Friend Sqlite As SqliteConnection
        Friend Triggers As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
        Public Property ConnectionString As String

        ''' <summary>
        ''' The string is stored without any check here, while System.Data.OleDb parses it on
        ''' assignment and throws ArgumentException for a malformed string or one that names no
        ''' Provider.
        ''' </summary>
        Public Sub New(ByVal connectionString As String)
            Me.ConnectionString = connectionString
        End Sub

        Private Shared Function RegisterFunctions() As Boolean
            SqliteFunction.RegisterFunction(GetType(JetValue))
            Return True
        End Function

        Public ReadOnly Property State As ConnectionState
            Get
                If Sqlite Is Nothing Then Return ConnectionState.Closed
                Return Sqlite.State
            End Get
        End Property

        ' The file named by "Data Source=", with Windows separators.
        Friend ReadOnly Property FilePath As String
            Get
                Dim m = Regex.Match(ConnectionString, "Data Source\s*=\s*([^;]*)", RegexOptions.IgnoreCase)
                Return m.Groups(1).Value.Trim().Replace("\", "/")
            End Get
        End Property

        Public Sub Open()
            If State = ConnectionState.Open Then Throw New InvalidOperationException("The connection is already open.")
            ' A missing file throws InvalidOperationException in this stub, where the Jet provider
            ' raises an OleDbException with this message.
            If Not Registered OrElse Not Global.System.IO.File.Exists(FilePath) Then
                Throw New InvalidOperationException("Could not find file '" & FilePath & "'.")
            End If
            ' WAL as the schema sets it (Mono.Data.Sqlite would set Delete): a reader left open on one
            ' connection does not block another's writes, as in Jet.
            Sqlite = New SqliteConnection("Data Source=" & FilePath & ";Version=3;Journal Mode=WAL")
            Sqlite.Open()
            Triggers.Clear()
            Using c As New SqliteCommand("PRAGMA busy_timeout=30000;", Sqlite)
                c.ExecuteNonQuery()
            End Using
        End Sub

        Public Sub Close()
            If Sqlite IsNot Nothing Then Sqlite.Close()
            Sqlite = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    Public Class OleDbParameterCollection
        Friend Values As New List(Of Object)

        ''' <summary>
        ''' Nothing is returned here, unlike the library, whose AddWithValue returns the
        ''' OleDbParameter it added.
        ''' </summary>
        Public Sub AddWithValue(ByVal name As String, ByVal value As Object)
            Values.Add(value)
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable

        Public Property CommandText As String
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal commandText As String, ByVal connection As OleDbConnection)
            Me.CommandText = commandText
            Me.Connection = connection
        End Sub

        Private Function Prepare(ByVal sql As String) As SqliteCommand
            If Connection Is Nothing OrElse Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException("The connection is not open.")
            End If
            Dim cmd As New SqliteCommand(sql, Connection.Sqlite)
            For Each v In Parameters.Values
                ' A Date is sent as yyyy-MM-dd HH:mm:ss text in this stub, where the library binds
                ' it as an OLE DB date and time value.
                If TypeOf v Is Date Then v = JetValue.Iso(CDate(v))
                cmd.Parameters.Add(New SqliteParameter With {.Value = If(v, DBNull.Value)})
            Next
            Return cmd
        End Function

        ' Runs the statements that one Jet statement becomes; the last one's rows are handed back.
        ' As Jet writes each change into the .mdb itself, a write is checkpointed into the file.
        Private Function Run() As OleDbDataReader
            Dim statements = JetSql.Translate(CommandText)
            Dim table = JetSql.WrittenTable(statements(0))
            Dim ddl = JetSql.IsDdl(statements(0))
            If table <> "" AndAlso Not ddl Then JetSql.EnsureTriggers(Connection, table)
            For i = 0 To statements.Count - 2
                Prepare(statements(i)).ExecuteNonQuery()
            Next
            Dim reader As New OleDbDataReader(Prepare(statements(statements.Count - 1)).ExecuteReader(), Connection)
            If ddl Then JetSql.DropTriggers(Connection, table)
            If Not JetSql.IsQuery(CommandText) Then
                Using c As New SqliteCommand("PRAGMA wal_checkpoint(PASSIVE);", Connection.Sqlite)
                    c.ExecuteNonQuery()
                End Using
            End If
            Return reader
        End Function

        Public Function ExecuteReader() As OleDbDataReader
            Return Run()
        End Function

        ' Jet gives nothing back for the DDL and writes the code runs through here.
        Public Function ExecuteScalar() As Object
            Dim query = JetSql.IsQuery(CommandText)
            Dim reader = Run()
            If query Then Return reader.FirstValue()
            reader.Close()
            Return Nothing
        End Function

        ''' <summary>
        ''' Does nothing in this stub, where the library's command releases its resources on
        ''' Dispose.
        ''' </summary>
        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataReader
        Implements IDisposable

        ' The rows are read at once and SQLite's reader closed: a reader the code leaves open holds
        ' no snapshot of the file, so it neither blocks a write nor keeps it out of the .mdb.
        Private ReadOnly Rows As New List(Of Object())
        Private ReadOnly DeclaredTypes As New List(Of String)
        Private ReadOnly Connection As OleDbConnection
        Private ReadOnly Sqlite As SqliteConnection
        Private Index As Integer = -1
        Private OnRow, Closed As Boolean

        Friend Sub New(ByVal reader As SqliteDataReader, ByVal connection As OleDbConnection)
            Me.Connection = connection
            Sqlite = connection.Sqlite
            Try
                While reader.Read()
                    Dim row(reader.FieldCount - 1) As Object
                    For i = 0 To row.Length - 1
                        If Rows.Count = 0 Then DeclaredTypes.Add(reader.GetDataTypeName(i).ToUpperInvariant())
                        row(i) = reader.GetValue(i)
                    Next
                    Rows.Add(row)
                End While
            Finally
                reader.Close()
            End Try
        End Sub

        ' As Jet's, a reader whose connection was closed reads no more.
        Private Sub CheckOpen()
            If Closed Then Throw New InvalidOperationException("The reader is closed.")
            If Connection.Sqlite IsNot Sqlite Then Throw New InvalidOperationException("Connection was closed, statement was terminated")
        End Sub

        Public Function Read() As Boolean
            CheckOpen()
            Index += 1
            OnRow = Index < Rows.Count
            Return OnRow
        End Function

        Default Public ReadOnly Property Item(ByVal ordinal As Integer) As Object
            Get
                CheckOpen()
                If Not OnRow Then Throw New InvalidOperationException("No data exists for the row/column.")
                Dim v As Object = Rows(Index)(ordinal)
                Dim declared = DeclaredTypes(ordinal)
                If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then
                    Return CInt(v)
                End If
                If TypeOf v Is String AndAlso (declared.Contains("DATE") OrElse declared.Contains("TIME")) Then
                    Dim d As Date
                    If Date.TryParseExact(CStr(v), JetValue.IsoFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
                End If
                Return v
            End Get
        End Property

        Friend Function FirstValue() As Object
            Dim v As Object = Nothing
            If Read() Then v = Item(0)
            Close()
            Return v
        End Function

        ' Jet lets a reader be closed after its connection: nothing is left to close then.
        Public Sub Close()
            Closed = True
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class

    ' Turns what the code writes into date and number columns into what Jet stores:
    ' a date in any form it accepts (kept as ISO text), a comma-decimal string as a number.
    <SqliteFunction(Name:="jetvalue", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetValue
        Inherits SqliteFunction

        Friend Const IsoFormat As String = "yyyy-MM-dd HH:mm:ss"

        Friend Shared Function Iso(ByVal d As Date) As String
            Return d.ToString(IsoFormat, CultureInfo.InvariantCulture)
        End Function

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim v = args(0)
            If Not TypeOf v Is String Then Return v
            Dim s = CStr(v).Trim()
            If CStr(args(1)) = "D" Then
                Dim d As Date
                If Date.TryParseExact(s, IsoFormat, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return s
                If Date.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.None, d) Then Return Iso(d)
                ' As Jet does, a text that is no date in the current culture is tried month first.
                If Date.TryParse(s, CultureInfo.GetCultureInfo("en-US"), DateTimeStyles.None, d) Then Return Iso(d)
                Return v
            End If
            Dim n As Double
            If Double.TryParse(s, NumberStyles.Float Or NumberStyles.AllowThousands, CultureInfo.CurrentCulture, n) Then
                If n = Math.Floor(n) AndAlso Math.Abs(n) < Long.MaxValue Then Return CLng(n)
                Return n
            End If
            Return v
        End Function
    End Class

    Friend Module JetSql

        ' One Jet statement as one or more SQLite statements.
        Function Translate(ByVal sql As String) As List(Of String)
            Dim s = ReplaceOutsideQuotes(sql.Trim().TrimEnd(";"c))
            Dim result As New List(Of String)
            If IsDdl(s) Then
                s = Regex.Replace(s, "\b(long|byte|short|integer)\b", "INT", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\bcounter\b(\s+primary\s+key)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\b(text|memo|varchar|char)\b(\s*\(\s*\d+\s*\))?", "TEXT COLLATE NOCASE", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\b(date|datetime)\b", "DATETIME", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\b(double|single|currency|float)\b", "REAL", RegexOptions.IgnoreCase)
                s = Regex.Replace(s, "\bdefault\s+(NO|SI|YES)\b", "DEFAULT '$1'", RegexOptions.IgnoreCase)
                Dim m = Regex.Match(s, "^(ALTER\s+TABLE\s+\[?\w+\]?\s+ADD)(\s+COLUMN)?\s*\((.*)\)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If m.Success Then
                    For Each column In m.Groups(3).Value.Split(","c)
                        result.Add(m.Groups(1).Value & " COLUMN " & column.Trim())
                    Next
                    Return result
                End If
            End If
            result.Add(s)
            Return result
        End Function

        ' #m/d/yyyy# (or a date in the current culture) becomes ISO text, as dates are stored.
        Private Function ReplaceOutsideQuotes(ByVal sql As String) As String
            Dim sb As New Text.StringBuilder
            Dim i = 0
            While i < sql.Length
                Dim c = sql(i)
                If c = "'"c Then
                    Dim j = i + 1
                    While j < sql.Length
                        If sql(j) = "'"c Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = "'"c Then j += 1 Else Exit While
                        End If
                        j += 1
                    End While
                    sb.Append(sql, i, Math.Min(j + 1, sql.Length) - i)
                    i = j + 1
                ElseIf c = "#"c AndAlso sql.IndexOf("#"c, i + 1) > i Then
                    Dim j = sql.IndexOf("#"c, i + 1)
                    sb.Append("'" & Iso(sql.Substring(i + 1, j - i - 1)) & "'")
                    i = j + 1
                Else
                    sb.Append(c)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Function Iso(ByVal literal As String) As String
            Dim d As Date
            Dim us = CultureInfo.GetCultureInfo("en-US")
            If Not Date.TryParse(literal.Trim(), us, DateTimeStyles.None, d) Then d = Date.Parse(literal.Trim(), CultureInfo.CurrentCulture)
            Return JetValue.Iso(d)
        End Function

        Function IsDdl(ByVal s As String) As Boolean
            Return Regex.IsMatch(s, "^\s*(CREATE|ALTER|DROP)\s", RegexOptions.IgnoreCase)
        End Function

        Function IsQuery(ByVal s As String) As Boolean
            Return Regex.IsMatch(s, "^\s*(SELECT|PRAGMA)\s", RegexOptions.IgnoreCase)
        End Function

        Function WrittenTable(ByVal s As String) As String
            Dim m = Regex.Match(s, "^\s*(INSERT\s+INTO|UPDATE|ALTER\s+TABLE|DROP\s+TABLE)\s+\[?(\w+)", RegexOptions.IgnoreCase)
            Return If(m.Success, m.Groups(2).Value, "")
        End Function

        Sub DropTriggers(ByVal conn As OleDbConnection, ByVal table As String)
            If table = "" OrElse Not conn.Triggers.Remove(table) Then Exit Sub
            Using c As New SqliteCommand("DROP TRIGGER IF EXISTS temp.jet_" & table & "_i; DROP TRIGGER IF EXISTS temp.jet_" & table & "_u;", conn.Sqlite)
                c.ExecuteNonQuery()
            End Using
        End Sub

        ' Temporary triggers (this connection only, nothing stored in the file) that
        ' normalise the date and number columns of the rows a write touches.
        Sub EnsureTriggers(ByVal conn As OleDbConnection, ByVal table As String)
            If conn.Triggers.Contains(table) Then Exit Sub
            Dim sets As New List(Of String)
            Using c As New SqliteCommand("PRAGMA table_info([" & table & "])", conn.Sqlite)
                Using r = c.ExecuteReader()
                    While r.Read()
                        Dim name = r.GetString(1), type = r.GetString(2).ToUpperInvariant()
                        Dim kind = If(type.Contains("DATE") OrElse type.Contains("TIME"), "D", If(Regex.IsMatch(type, "INT|REAL|DOUB|NUM|FLOA|DEC"), "N", ""))
                        If kind <> "" Then sets.Add("[" & name & "]=jetvalue([" & name & "],'" & kind & "')")
                    End While
                End Using
            End Using
            conn.Triggers.Add(table)
            If sets.Count = 0 Then Exit Sub
            Dim body = " ON main.[" & table & "] BEGIN UPDATE [" & table & "] SET " & String.Join(",", sets) & " WHERE rowid=NEW.rowid; END;"
            Using c As New SqliteCommand("CREATE TEMP TRIGGER IF NOT EXISTS jet_" & table & "_i AFTER INSERT" & body &
                                         "CREATE TEMP TRIGGER IF NOT EXISTS jet_" & table & "_u AFTER UPDATE" & body, conn.Sqlite)
                c.ExecuteNonQuery()
            End Using
        End Sub
    End Module

End Namespace
