' A stand-in for the OLE DB / ACE provider (System.Data.OleDb with Microsoft.ACE.OLEDB.12.0).
' Under Mono every System.Data.OleDb member throws NotImplementedException and the ACE engine
' is Windows-only, so this file supplies the few OleDb members the program calls and hands the
' work on to Mono.Data.Sqlite: the "Data Source" of the connection string names an SQLite file.
' It keeps the Jet behaviour the program relies on, translating only the Jet SQL the program
' itself writes: DELETE * FROM, SELECT TOP n, #m/d/yyyy h:mm:ss# date literals, the bare words
' True and False, Len(), Now(), Date(), and positional ? parameters. Text outside quoted literals
' is translated; quoted literals pass through untouched. Compiled in only off Windows.
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>A connection to one database file, opened as SQLite.</summary>
    Public NotInheritable Class OleDbConnection

        Private mConnectionString As String = ""
        Private mInner As SqliteConnection

        Public Sub New()
        End Sub

        ''' <summary>"Provider=...;Data Source=path". Cannot be changed while open, as with OleDb.</summary>
        Public Property ConnectionString As String
            Get
                Return mConnectionString
            End Get
            Set(value As String)
                If mInner IsNot Nothing Then
                    Throw New InvalidOperationException("Not allowed to change the 'ConnectionString' property. The connection's current state is open.")
                End If
                mConnectionString = If(value, "")
            End Set
        End Property

        Public ReadOnly Property State As ConnectionState
            Get
                If mInner Is Nothing Then Return ConnectionState.Closed
                Return ConnectionState.Open
            End Get
        End Property

        ''' <summary>Opens the file named by Data Source. A missing file fails, as with Jet; so does
        ''' opening a connection that is already open.</summary>
        Public Sub Open()
            If mInner IsNot Nothing Then
                Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            End If
            If mConnectionString.Trim().Length = 0 Then
                Throw New InvalidOperationException("The ConnectionString property has not been initialized.")
            End If

            Dim keys As Dictionary(Of String, String) = ParseConnectionString(mConnectionString)
            If Not keys.ContainsKey("provider") OrElse keys("provider").Length = 0 Then
                Throw New ArgumentException("An OLE DB Provider was not specified in the ConnectionString.  An example would be, 'Provider=SQLOLEDB;'.")
            End If
            Dim sPath As String = Nothing
            If Not keys.TryGetValue("data source", sPath) OrElse sPath.Length = 0 Then
                Throw New SqliteException("Could not find installable ISAM.")
            End If
            ' A path written with backslashes names the same file.
            sPath = sPath.Replace("\"c, "/"c)
            If IO.Directory.Exists(sPath) OrElse Not IO.File.Exists(sPath) Then
                Throw New SqliteException("Could not find file '" & sPath & "'.")
            End If
            If New IO.FileInfo(sPath).Length = 0 Then
                Throw New SqliteException("Unrecognized database format '" & sPath & "'.")
            End If

            Dim builder As New SqliteConnectionStringBuilder()
            builder.DataSource = sPath
            builder.Version = 3
            builder.FailIfMissing = True
            Dim cn As New SqliteConnection(builder.ConnectionString)
            Try
                cn.Open()
                ' Jet rejects a file that is not a database at Open; SQLite only on first use.
                Using cm As SqliteCommand = cn.CreateCommand()
                    cm.CommandText = "SELECT count(*) FROM sqlite_master"
                    cm.ExecuteScalar()
                End Using
            Catch
                cn.Dispose()
                Throw
            End Try
            mInner = cn
        End Sub

        ''' <summary>Closes the file; closing a closed connection does nothing.</summary>
        Public Sub Close()
            If mInner IsNot Nothing Then
                mInner.Dispose()
                mInner = Nothing
            End If
        End Sub

        Friend ReadOnly Property Inner As SqliteConnection
            Get
                Return mInner
            End Get
        End Property

        Private Shared Function ParseConnectionString(ByVal s As String) As Dictionary(Of String, String)
            Dim result As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each part As String In s.Split(";"c)
                Dim i As Integer = part.IndexOf("="c)
                If i <= 0 Then Continue For
                Dim key As String = Regex.Replace(part.Substring(0, i).Trim(), "\s+", " ").ToLowerInvariant()
                Dim value As String = part.Substring(i + 1).Trim()
                If value.Length >= 2 AndAlso (value(0) = """"c OrElse value(0) = "'"c) AndAlso value(value.Length - 1) = value(0) Then
                    value = value.Substring(1, value.Length - 2)
                End If
                result(key) = value
            Next
            Return result
        End Function

    End Class

    ''' <summary>One positional parameter; its name is ignored, as OLE DB ignores it.</summary>
    Public NotInheritable Class OleDbParameter

        Friend Sub New(ByVal parameterName As String, ByVal value As Object)
            Me.ParameterName = parameterName
            Me.Value = value
        End Sub

        Public Property ParameterName As String
        Public Property Value As Object

    End Class

    ''' <summary>The parameters of a command, bound to its ? marks in the order they were added.</summary>
    Public NotInheritable Class OleDbParameterCollection

        Private ReadOnly mItems As New List(Of OleDbParameter)

        Public Function AddWithValue(ByVal parameterName As String, ByVal value As Object) As OleDbParameter
            Dim p As New OleDbParameter(parameterName, value)
            mItems.Add(p)
            Return p
        End Function

        Public Sub Clear()
            mItems.Clear()
        End Sub

        Friend ReadOnly Property Items As List(Of OleDbParameter)
            Get
                Return mItems
            End Get
        End Property

    End Class

    ''' <summary>A Jet SQL statement run on an open connection.</summary>
    Public NotInheritable Class OleDbCommand

        Private ReadOnly mParameters As New OleDbParameterCollection()

        Public Sub New()
        End Sub

        Public Property Connection As OleDbConnection
        Public Property CommandText As String = ""

        Public ReadOnly Property Parameters As OleDbParameterCollection
            Get
                Return mParameters
            End Get
        End Property

        ''' <summary>Runs the statement. Returns the rows changed, or -1 for a statement that
        ''' returns rows (a SELECT), as OLE DB does.</summary>
        Public Function ExecuteNonQuery() As Integer
            Using cm As SqliteCommand = CreateSqliteCommand("ExecuteNonQuery")
                Using reader As SqliteDataReader = cm.ExecuteReader()
                    If reader.FieldCount > 0 Then
                        While reader.Read()
                        End While
                        Return -1
                    End If
                    Return reader.RecordsAffected
                End Using
            End Using
        End Function

        ''' <summary>A ready SqliteCommand with the translated text and bound parameters. The
        ''' connection must be open.</summary>
        Friend Function CreateSqliteCommand(ByVal sMethod As String) As SqliteCommand
            If Connection Is Nothing Then
                Throw New InvalidOperationException(sMethod & ": Connection property has not been initialized.")
            End If
            If Connection.State <> ConnectionState.Open Then
                Throw New InvalidOperationException(sMethod & " requires an open and available Connection. The connection's current state is closed.")
            End If
            If String.IsNullOrEmpty(CommandText) Then
                Throw New InvalidOperationException(sMethod & ": CommandText property has not been initialized")
            End If

            Dim iMarks As Integer
            Dim sSql As String = JetSql.Translate(CommandText, iMarks)
            If iMarks > mParameters.Items.Count Then
                Throw New SqliteException("No value given for one or more required parameters.")
            End If

            Dim cm As SqliteCommand = Connection.Inner.CreateCommand()
            cm.CommandText = sSql
            For i As Integer = 0 To iMarks - 1
                Dim p As New SqliteParameter()
                p.Value = JetSql.ParameterValue(mParameters.Items(i).Value)
                cm.Parameters.Add(p)
            Next
            Return cm
        End Function

    End Class

    ''' <summary>Fills DataTables from its SelectCommand. The Insert, Update and Delete commands are
    ''' only held; the program runs them itself.</summary>
    Public NotInheritable Class OleDbDataAdapter

        Public Sub New()
        End Sub

        Public Property SelectCommand As OleDbCommand
        Public Property InsertCommand As OleDbCommand
        Public Property UpdateCommand As OleDbCommand
        Public Property DeleteCommand As OleDbCommand

        ''' <summary>Runs SelectCommand and appends its rows to dataTable, adding any column the
        ''' table lacks (by name, as a data adapter does). Types follow the declared column types:
        ''' INTEGER is Long, TEXT String, BOOLEAN Boolean, DATETIME Date. A statement that returns no
        ''' columns adds nothing. Opens and closes a closed connection around the fill.</summary>
        Public Function Fill(ByVal dataTable As DataTable) As Integer
            If dataTable Is Nothing Then Throw New ArgumentNullException("dataTable")
            If SelectCommand Is Nothing Then
                Throw New InvalidOperationException("The SelectCommand property has not been initialized before calling 'Fill'.")
            End If
            If SelectCommand.Connection Is Nothing Then
                Throw New InvalidOperationException("Fill: SelectCommand.Connection property has not been initialized.")
            End If

            Dim cn As OleDbConnection = SelectCommand.Connection
            Dim bOpened As Boolean = False
            If cn.State = ConnectionState.Closed Then
                cn.Open()
                bOpened = True
            End If
            Try
                Using cm As SqliteCommand = SelectCommand.CreateSqliteCommand("Fill")
                    Using reader As SqliteDataReader = cm.ExecuteReader()
                        Return Load(reader, dataTable)
                    End Using
                End Using
            Finally
                If bOpened Then cn.Close()
            End Try
        End Function

        Private Shared Function Load(ByVal reader As SqliteDataReader, ByVal table As DataTable) As Integer
            Dim n As Integer = reader.FieldCount
            If n = 0 Then Return 0

            ' Read everything first, so a column with no declared type takes the type of its
            ' first value.
            Dim rows As New List(Of Object())
            While reader.Read()
                Dim values(n - 1) As Object
                For i As Integer = 0 To n - 1
                    values(i) = ReadValue(reader, i)
                Next
                rows.Add(values)
            End While

            ' Result names; a repeated name gets 1, 2, ... appended, as a data adapter does.
            Dim names(n - 1) As String
            Dim seen As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To n - 1
                Dim sName As String = reader.GetName(i)
                If String.IsNullOrEmpty(sName) Then sName = "Column"
                Dim sUnique As String = sName
                Dim k As Integer = 1
                While seen.Contains(sUnique)
                    sUnique = sName & k.ToString(CultureInfo.InvariantCulture)
                    k += 1
                End While
                seen.Add(sUnique)
                names(i) = sUnique
            Next

            Dim ordinals(n - 1) As Integer
            For i As Integer = 0 To n - 1
                Dim col As DataColumn = Nothing
                If table.Columns.Contains(names(i)) Then
                    col = table.Columns(names(i))
                Else
                    col = table.Columns.Add(names(i), ColumnType(reader, i, rows))
                End If
                ordinals(i) = col.Ordinal
            Next

            ' Mono's DataGridView, bound to this table with its new row shown, answers the reset
            ' that ends the load by moving to its old first row (the new row) and adding a row to
            ' the view, and so shows none of the rows filled. The view lends no new row while the
            ' reset is raised, and one more reset (the default sort set and unset) has the grid
            ' rebuild its rows with its new row last.
            Dim oView As DataView = table.DefaultView
            Dim bAllowNew As Boolean = oView.AllowNew
            table.BeginLoadData()
            Try
                For Each values As Object() In rows
                    Dim items(table.Columns.Count - 1) As Object
                    For i As Integer = 0 To n - 1
                        items(ordinals(i)) = values(i)
                    Next
                    table.LoadDataRow(items, True)
                Next
                oView.AllowNew = False
            Finally
                table.EndLoadData()
                oView.AllowNew = bAllowNew
            End Try
            oView.ApplyDefaultSort = True
            oView.ApplyDefaultSort = False
            Return rows.Count
        End Function

        Private Shared Function ColumnType(ByVal reader As SqliteDataReader, ByVal i As Integer, ByVal rows As List(Of Object())) As Type
            Dim sDeclared As String = reader.GetDataTypeName(i)
            If Not String.IsNullOrEmpty(sDeclared) Then
                Dim t As Type = JetSql.DeclaredType(sDeclared)
                If t IsNot Nothing Then Return t
            End If
            For Each values As Object() In rows
                If values(i) IsNot DBNull.Value Then Return values(i).GetType()
            Next
            Return GetType(Object)
        End Function

        Private Shared Function ReadValue(ByVal reader As SqliteDataReader, ByVal i As Integer) As Object
            If reader.IsDBNull(i) Then Return DBNull.Value
            Dim t As Type = JetSql.DeclaredType(reader.GetDataTypeName(i))
            Try
                Dim v As Object = reader.GetValue(i)
                If t Is Nothing OrElse v Is Nothing OrElse v Is DBNull.Value OrElse v.GetType() Is t Then Return v
                Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
            Catch ex As FormatException
                ' A date stored as text in another layout than SQLite's ISO one.
                If t IsNot GetType(DateTime) Then Throw
                Dim s As String = reader.GetString(i)
                Dim d As DateTime
                If JetSql.TryParseJetDate(s, d) Then Return d
                Throw
            End Try
        End Function

    End Class

    ''' <summary>Translation of the program's Jet SQL into SQLite's.</summary>
    Friend NotInheritable Class JetSql

        Private Sub New()
        End Sub

        ''' <summary>The layout Mono.Data.Sqlite stores a DateTime in (ISO 8601, local time).</summary>
        Friend Const StoredDateFormat As String = "yyyy-MM-dd HH:mm:ss"

        ''' <summary>The .NET type for a declared column type, as Jet gave it: INTEGER (and other
        ''' whole-number types) Long, TEXT String, BOOLEAN Boolean, DATETIME Date. Nothing when no
        ''' type is declared.</summary>
        Friend Shared Function DeclaredType(ByVal sDeclared As String) As Type
            If String.IsNullOrEmpty(sDeclared) Then Return Nothing
            Dim s As String = sDeclared.Trim().ToUpperInvariant()
            Dim i As Integer = s.IndexOf("("c)
            If i >= 0 Then s = s.Substring(0, i).Trim()
            Select Case s
                Case "INTEGER", "INT", "LONG", "BIGINT", "SMALLINT", "TINYINT", "COUNTER", "AUTOINCREMENT"
                    Return GetType(Long)
                Case "BOOLEAN", "BIT", "YESNO", "LOGICAL"
                    Return GetType(Boolean)
                Case "DATETIME", "DATE", "TIME", "TIMESTAMP"
                    Return GetType(DateTime)
                Case "TEXT", "VARCHAR", "CHAR", "NVARCHAR", "NCHAR", "MEMO", "LONGTEXT", "STRING", "NTEXT", "CLOB"
                    Return GetType(String)
                Case "DOUBLE", "REAL", "FLOAT", "SINGLE", "NUMERIC", "DECIMAL", "CURRENCY", "MONEY"
                    Return GetType(Double)
            End Select
            Return Nothing
        End Function

        ''' <summary>A parameter value as Jet would store it: True is -1, False 0.</summary>
        Friend Shared Function ParameterValue(ByVal value As Object) As Object
            If value Is Nothing Then Return DBNull.Value
            If TypeOf value Is Boolean Then
                Return If(DirectCast(value, Boolean), -1L, 0L)
            End If
            Return value
        End Function

        ''' <summary>Translates one Jet statement. iMarks returns how many ? parameter marks it has
        ''' outside quoted literals.</summary>
        Friend Shared Function Translate(ByVal sJet As String, ByRef iMarks As Integer) As String
            Dim sb As New StringBuilder(sJet.Length + 16)
            Dim plain As New StringBuilder()
            Dim dNow As DateTime = DateTime.Now
            iMarks = 0
            Dim i As Integer = 0
            Dim n As Integer = sJet.Length
            While i < n
                Dim c As Char = sJet(i)
                If c = "'"c OrElse c = """"c Then
                    ' A quoted literal, with the quote doubled inside it. Jet takes "..." as a
                    ' string too; SQLite wants '...'.
                    sb.Append(TranslatePlain(plain.ToString(), dNow))
                    plain.Clear()
                    Dim body As New StringBuilder()
                    Dim j As Integer = i + 1
                    Dim bClosed As Boolean = False
                    While j < n
                        If sJet(j) = c Then
                            If j + 1 < n AndAlso sJet(j + 1) = c Then
                                body.Append(c)
                                j += 2
                                Continue While
                            End If
                            bClosed = True
                            Exit While
                        End If
                        body.Append(sJet(j))
                        j += 1
                    End While
                    If Not bClosed Then
                        ' Left for SQLite to report, as Jet reports it.
                        sb.Append(sJet.Substring(i))
                        i = n
                        Exit While
                    End If
                    sb.Append("'"c).Append(body.ToString().Replace("'", "''")).Append("'"c)
                    i = j + 1
                ElseIf c = "["c Then
                    ' A bracketed name passes as it is.
                    sb.Append(TranslatePlain(plain.ToString(), dNow))
                    plain.Clear()
                    Dim j As Integer = sJet.IndexOf("]"c, i + 1)
                    If j < 0 Then j = n - 1
                    sb.Append(sJet, i, j - i + 1)
                    i = j + 1
                ElseIf c = "#"c Then
                    ' A date literal: #m/d/yyyy h:mm:ss#.
                    Dim j As Integer = sJet.IndexOf("#"c, i + 1)
                    If j < 0 Then
                        plain.Append(c)
                        i += 1
                        Continue While
                    End If
                    Dim sDate As String = sJet.Substring(i + 1, j - i - 1)
                    Dim d As DateTime
                    If Not TryParseJetDate(sDate, d) Then
                        Throw New SqliteException("Syntax error in date in query expression '#" & sDate & "#'.")
                    End If
                    sb.Append(TranslatePlain(plain.ToString(), dNow))
                    plain.Clear()
                    sb.Append("'"c).Append(d.ToString(StoredDateFormat, CultureInfo.InvariantCulture)).Append("'"c)
                    i = j + 1
                Else
                    If c = "?"c Then iMarks += 1
                    plain.Append(c)
                    i += 1
                End If
            End While
            sb.Append(TranslatePlain(plain.ToString(), dNow))

            Dim sResult As String = sb.ToString()

            ' SELECT [DISTINCT] TOP n ... becomes SELECT [DISTINCT] ... LIMIT n (statement start only).
            Dim top As Match = Regex.Match(sResult, "^(\s*SELECT\s+(?:DISTINCT\s+|ALL\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            If top.Success Then
                sResult = top.Groups(1).Value & sResult.Substring(top.Length)
                sResult = sResult.TrimEnd()
                Dim bSemicolon As Boolean = sResult.EndsWith(";")
                If bSemicolon Then sResult = sResult.Substring(0, sResult.Length - 1).TrimEnd()
                sResult &= " LIMIT " & top.Groups(2).Value
                If bSemicolon Then sResult &= ";"
            End If
            Return sResult
        End Function

        ''' <summary>Translates SQL text that holds no quoted literal.</summary>
        Private Shared Function TranslatePlain(ByVal s As String, ByVal dNow As DateTime) As String
            If s.Length = 0 Then Return s
            s = Regex.Replace(s, "\bDELETE\s+\*\s*FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bTrue\b", "-1", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bFalse\b", "0", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bLen\s*\(", "length(", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bNow\s*\(\s*\)", "'" & dNow.ToString(StoredDateFormat, CultureInfo.InvariantCulture) & "'", RegexOptions.IgnoreCase)
            s = Regex.Replace(s, "\bDate\s*\(\s*\)", "'" & dNow.Date.ToString(StoredDateFormat, CultureInfo.InvariantCulture) & "'", RegexOptions.IgnoreCase)
            Return s
        End Function

        Private Shared ReadOnly sUsDateFormats As String() = {
            "M/d/yyyy", "M/d/yyyy H:mm", "M/d/yyyy H:mm:ss", "M/d/yyyy h:mm tt", "M/d/yyyy h:mm:ss tt",
            "M/d/yy", "M/d/yy H:mm", "M/d/yy H:mm:ss", "M/d/yy h:mm tt", "M/d/yy h:mm:ss tt",
            "M-d-yyyy", "M-d-yyyy H:mm:ss", "M-d-yyyy h:mm:ss tt",
            "yyyy-M-d", "yyyy-M-d H:mm", "yyyy-M-d H:mm:ss", "yyyy-M-d h:mm:ss tt", "yyyy-M-dTH:mm:ss",
            "yyyy/M/d", "yyyy/M/d H:mm:ss", "yyyy/M/d h:mm:ss tt",
            "yyyy-MM-dd HH:mm:ss.FFFFFFF"}
        Private Shared ReadOnly sDayFirstFormats As String() = {
            "d/M/yyyy", "d/M/yyyy H:mm", "d/M/yyyy H:mm:ss", "d/M/yyyy h:mm tt", "d/M/yyyy h:mm:ss tt",
            "d/M/yy", "d/M/yy H:mm:ss", "d.M.yyyy", "d.M.yyyy H:mm:ss", "d.M.yyyy H:mm", "d-M-yyyy", "d-M-yyyy H:mm:ss"}
        Private Shared ReadOnly sTimeFormats As String() = {"H:mm", "H:mm:ss", "h:mm tt", "h:mm:ss tt"}

        ''' <summary>Reads a Jet date literal: month first (m/d/yyyy, with an optional time), or
        ''' year first; like Jet, day first when the first number cannot be a month. A time alone
        ''' falls on 12/30/1899.</summary>
        Friend Shared Function TryParseJetDate(ByVal s As String, ByRef d As DateTime) As Boolean
            s = Regex.Replace(s.Trim(), "\s+", " ")
            If s.Length = 0 Then Return False
            Dim inv As CultureInfo = CultureInfo.InvariantCulture
            Dim styles As DateTimeStyles = DateTimeStyles.AllowWhiteSpaces
            If DateTime.TryParseExact(s, sUsDateFormats, inv, styles, d) Then Return True
            If DateTime.TryParseExact(s, sDayFirstFormats, inv, styles, d) Then Return True
            If DateTime.TryParseExact(s, sTimeFormats, inv, styles, d) Then
                d = New DateTime(1899, 12, 30).Add(d.TimeOfDay)
                Return True
            End If
            If DateTime.TryParse(s, inv, styles, d) Then Return True
            Return DateTime.TryParse(s, CultureInfo.CurrentCulture, styles, d)
        End Function

    End Class

End Namespace
