' Stand-in for System.Data.OleDb with the Microsoft Jet OLE DB provider, which cannot be had here
' (no Jet, no OLE DB under Mono on Linux). It is compiled into the program as
' Global.System.Data.OleDb, so it shadows System.Data's classes of the same names, and it hands the
' program's Jet SQL to SQLite through Mono.Data.Sqlite. The ledger file named by "Data Source" in the
' Jet connection string is a SQLite database; the password and Mode are accepted and not used.
'
' Only the members the program calls are here. What the callers rely on from OleDb and Jet is kept:
'  - parameters bind by position to the markers (? or @name) in their order; parameters beyond the
'    markers' count are ignored; Parameters(name) is the FIRST parameter of that name.
'  - a Char parameter's text is cut to its Size; Nothing and DBNull pass as NULL.
'  - Jet statement forms SQLite lacks are rewritten (see TranslateSql):
'      DELETE T.* FROM T / DELETE * FROM T / DELETE T.a, T.b FROM T  ->  DELETE FROM T
'      UPDATE T SET T.col = ...                                     ->  UPDATE T SET col = ...
'  - a result with two columns of the same name names them "table.column", as Jet does.
'  - Fill types INTEGER columns as Int32, REAL as Double, text as String, NULL as DBNull.
'  - ExecuteScalar gives COUNT(*) as Int32.
'  - text compares case-insensitively (the ledger schema, SBase.sql, declares COLLATE NOCASE).
Option Strict On
Option Explicit On

Imports System.Collections.Generic
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    ''' <summary>The OleDbType values the program uses (same numbers as System.Data.OleDb).</summary>
    Public Enum OleDbType
        [Integer] = 3
        [Double] = 5
        [Char] = 129
        VarWChar = 202
    End Enum

    Public NotInheritable Class OleDbParameter
        Private _typed As Boolean

        Public Sub New()
        End Sub

        Public Sub New(name As String, dataType As OleDbType)
            ParameterName = name
            Me.OleDbType = dataType
        End Sub

        Public Sub New(name As String, dataType As OleDbType, size As Integer)
            ParameterName = name
            Me.OleDbType = dataType
            Me.Size = size
        End Sub

        Public Sub New(name As String, value As Object)
            ParameterName = name
            Me.Value = value
        End Sub

        Public Property ParameterName As String

        Private _type As OleDbType = OleDbType.VarWChar
        Public Property OleDbType As OleDbType
            Get
                Return _type
            End Get
            Set(v As OleDbType)
                _type = v
                _typed = True
            End Set
        End Property

        Public Property Size As Integer
        Public Property Value As Object

        ''' <summary>The value as it goes to SQLite: converted to the parameter's type as OleDb
        ''' would, Char text cut to Size, Nothing/DBNull as NULL.</summary>
        Friend Function BoundValue() As Object
            Dim v As Object = Value
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If Not _typed Then
                ' AddWithValue / New(name, value): the type follows the value.
                Return v
            End If
            Select Case _type
                Case OleDbType.Integer
                    Return Convert.ToInt32(v, CultureInfo.CurrentCulture)
                Case OleDbType.Double
                    Return Convert.ToDouble(v, CultureInfo.CurrentCulture)
                Case Else
                    Dim s As String = Convert.ToString(v, CultureInfo.CurrentCulture)
                    If Size > 0 AndAlso s.Length > Size Then s = s.Substring(0, Size)
                    Return s
            End Select
        End Function
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Private ReadOnly _items As New List(Of OleDbParameter)

        Public Function Add(value As OleDbParameter) As OleDbParameter
            If value Is Nothing Then Throw New ArgumentNullException(NameOf(value))
            _items.Add(value)
            Return value
        End Function

        Public Function Add(parameterName As String, oleDbType As OleDbType) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType))
        End Function

        Public Function Add(parameterName As String, oleDbType As OleDbType, size As Integer) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, oleDbType, size))
        End Function

        Public Function AddWithValue(parameterName As String, value As Object) As OleDbParameter
            Return Add(New OleDbParameter(parameterName, value))
        End Function

        ''' <summary>The first parameter of that name, as OleDb's IndexOf finds it.</summary>
        Default Public ReadOnly Property Item(parameterName As String) As OleDbParameter
            Get
                For Each p As OleDbParameter In _items
                    If String.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase) Then Return p
                Next
                Throw New IndexOutOfRangeException("An OleDbParameter with ParameterName '" & parameterName &
                                                   "' is not contained by this OleDbParameterCollection.")
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer) As OleDbParameter
            Get
                Return _items(index)
            End Get
        End Property

        Public ReadOnly Property Count As Integer
            Get
                Return _items.Count
            End Get
        End Property

        Public Sub Clear()
            _items.Clear()
        End Sub
    End Class

    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Private _sqlite As SqliteConnection

        Public Sub New()
        End Sub

        Public Property ConnectionString As String = ""

        Public ReadOnly Property State As ConnectionState
            Get
                Return If(_sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>Opens the SQLite file named by Data Source. Throws on a missing file or a file
        ''' that is not a SQLite database; never creates one.</summary>
        Public Sub Open()
            If _sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection is already open.")
            _sqlite = OpenLedger(ConnectionString)
        End Sub

        Public Sub Close()
            If _sqlite Is Nothing Then Return
            Dim c As SqliteConnection = _sqlite
            _sqlite = Nothing
            c.Close()
            c.Dispose()
        End Sub

        Public Function CreateCommand() As OleDbCommand
            Dim c As New OleDbCommand()
            c.Connection = Me
            Return c
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub

        Friend ReadOnly Property Sqlite As SqliteConnection
            Get
                If _sqlite Is Nothing Then
                    Throw New InvalidOperationException("The command requires an open and available Connection. The connection's current state is closed.")
                End If
                Return _sqlite
            End Get
        End Property

        ' ---- shared with JRO.JetEngine ----

        ''' <summary>The Data Source of a Jet connection string, as a path usable here.</summary>
        Friend Shared Function DataSourceOf(connectionString As String) As String
            Dim source As String = Nothing
            For Each part As String In If(connectionString, "").Split(";"c)
                Dim eq As Integer = part.IndexOf("="c)
                If eq <= 0 Then Continue For
                Dim key As String = part.Substring(0, eq).Trim()
                If String.Equals(key, "Data Source", StringComparison.OrdinalIgnoreCase) Then
                    source = part.Substring(eq + 1).Trim()
                    If source.Length >= 2 AndAlso (source.StartsWith("""") AndAlso source.EndsWith("""") OrElse
                                                   source.StartsWith("'") AndAlso source.EndsWith("'")) Then
                        source = source.Substring(1, source.Length - 2)
                    End If
                End If
            Next
            If String.IsNullOrEmpty(source) Then
                Throw New ArgumentException("The connection string has no Data Source.")
            End If
            ' The code builds some paths with "\"; SQLite opens files natively, where MONO_IOMAP
            ' does not help.
            If Path.DirectorySeparatorChar = "/"c AndAlso source.Contains("\") Then
                source = source.Replace("\"c, "/"c)
            End If
            Return source
        End Function

        ''' <summary>Opens an existing SQLite file and checks it is a database.</summary>
        Friend Shared Function OpenLedger(connectionString As String) As SqliteConnection
            Dim file As String = DataSourceOf(connectionString)
            If Not IO.File.Exists(file) Then
                Throw New FileNotFoundException("Could not find file '" & file & "'.", file)
            End If
            Dim b As New SqliteConnectionStringBuilder()
            b.DataSource = file
            b.FailIfMissing = True
            Dim c As New SqliteConnection(b.ConnectionString)
            Try
                c.Open()
                Using probe As SqliteCommand = c.CreateCommand()
                    probe.CommandText = "SELECT count(*) FROM sqlite_master"
                    probe.ExecuteScalar()
                End Using
            Catch
                c.Dispose()
                Throw
            End Try
            Return c
        End Function
    End Class

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Property CommandText As String = ""
        Public Property Connection As OleDbConnection
        Public ReadOnly Property Parameters As New OleDbParameterCollection()

        Public Function ExecuteNonQuery() As Integer
            Using c As SqliteCommand = MakeSqliteCommand()
                Return c.ExecuteNonQuery()
            End Using
        End Function

        Public Function ExecuteScalar() As Object
            Dim v As Object
            Using c As SqliteCommand = MakeSqliteCommand()
                v = c.ExecuteScalar()
            End Using
            ' Jet's COUNT(*) is a Long (Int32).
            If TypeOf v Is Long Then
                Dim l As Long = CLng(v)
                If l >= Integer.MinValue AndAlso l <= Integer.MaxValue Then Return CInt(l)
            End If
            Return v
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub

        ''' <summary>A SQLite command for the current text and parameters, bound by position.</summary>
        Friend Function MakeSqliteCommand() As SqliteCommand
            If Connection Is Nothing Then Throw New InvalidOperationException("ExecuteNonQuery: Connection property has not been initialized.")
            If String.IsNullOrEmpty(CommandText) Then Throw New InvalidOperationException("Command text was not set for the command object.")
            Dim markers As Integer
            Dim sql As String = JetSql.Translate(CommandText, markers)
            If Parameters.Count < markers Then
                Throw New InvalidOperationException("No value given for one or more required parameters.")
            End If
            Dim c As SqliteCommand = Connection.Sqlite.CreateCommand()
            c.CommandText = sql
            For i As Integer = 0 To markers - 1
                c.Parameters.Add(New SqliteParameter(JetSql.MarkerName(i), Parameters(i).BoundValue()))
            Next
            Return c
        End Function
    End Class

    Public NotInheritable Class OleDbDataAdapter
        Implements IDisposable

        Public Sub New()
        End Sub

        Public Property SelectCommand As OleDbCommand

        ''' <summary>Appends the result rows to the table, adding the columns it lacks, as
        ''' DbDataAdapter.Fill does; a closed connection is opened for the fill and closed again.</summary>
        Public Function Fill(dataTable As DataTable) As Integer
            If dataTable Is Nothing Then Throw New ArgumentNullException(NameOf(dataTable))
            If SelectCommand Is Nothing Then Throw New InvalidOperationException("The SelectCommand property has not been initialized before calling 'Fill'.")
            Dim conn As OleDbConnection = SelectCommand.Connection
            Dim opened As Boolean = False
            If conn IsNot Nothing AndAlso conn.State = ConnectionState.Closed Then
                conn.Open()
                opened = True
            End If
            Try
                Return FillFrom(dataTable)
            Finally
                If opened Then conn.Close()
            End Try
        End Function

        Private Function FillFrom(table As DataTable) As Integer
            Dim names As String()
            Dim declared As String()
            Dim rows As New List(Of Object())
            Using c As SqliteCommand = SelectCommand.MakeSqliteCommand()
                Using r As SqliteDataReader = c.ExecuteReader()
                    Dim n As Integer = r.FieldCount
                    names = New String(n - 1) {}
                    declared = New String(n - 1) {}
                    For i As Integer = 0 To n - 1
                        names(i) = r.GetName(i)
                        declared(i) = DeclaredType(r, i)
                    Next
                    QualifyRepeatedNames(r, names)
                    While r.Read()
                        Dim values(n - 1) As Object
                        r.GetValues(values)
                        rows.Add(values)
                    End While
                End Using
            End Using

            Dim cols(names.Length - 1) As DataColumn
            For i As Integer = 0 To names.Length - 1
                If table.Columns.Contains(names(i)) Then
                    cols(i) = table.Columns(names(i))
                Else
                    cols(i) = table.Columns.Add(names(i), ColumnType(declared(i), rows, i))
                End If
            Next

            table.BeginLoadData()
            Try
                For Each values As Object() In rows
                    Dim row As DataRow = table.NewRow()
                    For i As Integer = 0 To cols.Length - 1
                        row(cols(i)) = ToColumnValue(values(i), cols(i).DataType)
                    Next
                    table.Rows.Add(row)
                Next
            Finally
                table.EndLoadData()
            End Try
            table.AcceptChanges()
            Return rows.Count
        End Function

        Private Shared Function DeclaredType(r As SqliteDataReader, i As Integer) As String
            Try
                Return If(r.GetDataTypeName(i), "").ToUpperInvariant()
            Catch
                Return ""
            End Try
        End Function

        ''' <summary>Jet names columns whose names repeat in a result "table.column".</summary>
        Private Shared Sub QualifyRepeatedNames(r As SqliteDataReader, names As String())
            Dim counts As New Dictionary(Of String, Integer)(StringComparer.OrdinalIgnoreCase)
            For Each nm As String In names
                Dim k As Integer = 0
                counts.TryGetValue(nm, k)
                counts(nm) = k + 1
            Next
            Dim anyRepeat As Boolean = False
            For Each k As Integer In counts.Values
                If k > 1 Then anyRepeat = True
            Next
            If Not anyRepeat Then Return

            Dim tables(names.Length - 1) As String
            Dim schema As DataTable = r.GetSchemaTable()
            For Each sr As DataRow In schema.Rows
                Dim ordinal As Integer = Convert.ToInt32(sr("ColumnOrdinal"), CultureInfo.InvariantCulture)
                If ordinal >= 0 AndAlso ordinal < tables.Length AndAlso schema.Columns.Contains("BaseTableName") AndAlso
                   Not TypeOf sr("BaseTableName") Is DBNull Then
                    tables(ordinal) = CStr(sr("BaseTableName"))
                End If
            Next
            Dim used As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For i As Integer = 0 To names.Length - 1
                If counts(names(i)) > 1 AndAlso Not String.IsNullOrEmpty(tables(i)) Then
                    names(i) = tables(i) & "." & names(i)
                End If
            Next
            ' Anything still repeated (expressions without a table) gets a number, as a DataTable needs.
            For i As Integer = 0 To names.Length - 1
                Dim nm As String = names(i)
                Dim k As Integer = 1
                While used.Contains(nm)
                    nm = names(i) & k.ToString(CultureInfo.InvariantCulture)
                    k += 1
                End While
                names(i) = nm
                used.Add(nm)
            Next
        End Sub

        ''' <summary>The column's .NET type: INTEGER as Int32 (Int64 when a value needs it), REAL as
        ''' Double, text as String; without a declared type, from the values.</summary>
        Private Shared Function ColumnType(declared As String, rows As List(Of Object()), i As Integer) As Type
            Dim anyLong, anyDouble, anyText, anyBytes, bigLong As Boolean
            For Each values As Object() In rows
                Dim v As Object = values(i)
                If v Is Nothing OrElse TypeOf v Is DBNull Then Continue For
                If TypeOf v Is Long OrElse TypeOf v Is Integer Then
                    anyLong = True
                    Dim l As Long = Convert.ToInt64(v, CultureInfo.InvariantCulture)
                    If l < Integer.MinValue OrElse l > Integer.MaxValue Then bigLong = True
                ElseIf TypeOf v Is Double OrElse TypeOf v Is Single OrElse TypeOf v Is Decimal Then
                    anyDouble = True
                ElseIf TypeOf v Is Byte() Then
                    anyBytes = True
                Else
                    anyText = True
                End If
            Next
            Dim intType As Type = If(bigLong, GetType(Long), GetType(Integer))
            If declared.Contains("INT") Then
                If anyText OrElse anyBytes Then Return GetType(Object)
                If anyDouble Then Return GetType(Double)
                Return intType
            End If
            If declared.Contains("REAL") OrElse declared.Contains("FLOA") OrElse declared.Contains("DOUB") Then
                If anyText OrElse anyBytes Then Return GetType(Object)
                Return GetType(Double)
            End If
            If declared.Contains("CHAR") OrElse declared.Contains("CLOB") OrElse declared.Contains("TEXT") Then
                If anyBytes Then Return GetType(Object)
                Return GetType(String)
            End If
            ' No declared type (an expression): from the values.
            If anyBytes Then Return If(anyLong OrElse anyDouble OrElse anyText, GetType(Object), GetType(Byte()))
            If anyText Then Return If(anyLong OrElse anyDouble, GetType(Object), GetType(String))
            If anyDouble Then Return GetType(Double)
            If anyLong Then Return intType
            Return GetType(String)
        End Function

        Private Shared Function ToColumnValue(v As Object, t As Type) As Object
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return DBNull.Value
            If t Is GetType(Object) OrElse t Is v.GetType() Then Return v
            If t Is GetType(String) Then Return Convert.ToString(v, CultureInfo.InvariantCulture)
            Return Convert.ChangeType(v, t, CultureInfo.InvariantCulture)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ''' <summary>Turns the program's Jet SQL into SQLite SQL.</summary>
    Friend NotInheritable Class JetSql
        Private Sub New()
        End Sub

        Private Const LitOpen As Char = ChrW(&HE000)
        Private Const LitClose As Char = ChrW(&HE001)

        Private Shared ReadOnly JetDelete As New Regex(
            "^(\s*DELETE)\s+(?!FROM\b)\S.*?\s*\bFROM\b", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly JetUpdate As New Regex(
            "^(?<head>\s*UPDATE\s+(?<table>[^\s(]+)\s+SET\s+)(?<set>.*?)(?<tail>\s+WHERE\s.*)?$",
            RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private Shared ReadOnly Marker As New Regex("\?|@\w+")

        ''' <summary>The SQLite name of the i-th (0-based) positional marker.</summary>
        Friend Shared Function MarkerName(i As Integer) As String
            Return "@p" & (i + 1).ToString(CultureInfo.InvariantCulture)
        End Function

        ''' <summary>Rewrites Jet's DELETE and UPDATE forms and numbers the parameter markers (? and
        ''' @name, each occurrence its own position). String literals are left as they are.</summary>
        Friend Shared Function Translate(jet As String, ByRef markers As Integer) As String
            Dim literals As New List(Of String)
            Dim sql As String = MaskLiterals(jet, literals)

            sql = JetDelete.Replace(sql, "$1 FROM", 1)

            Dim u As Match = JetUpdate.Match(sql)
            If u.Success Then
                Dim qualifier As New Regex("(?<![\w.])" & Regex.Escape(u.Groups("table").Value) & "\.(?=\w)",
                                           RegexOptions.IgnoreCase)
                sql = u.Groups("head").Value & qualifier.Replace(u.Groups("set").Value, "") & u.Groups("tail").Value
            End If

            Dim count As Integer = 0
            sql = Marker.Replace(sql, Function(m As Match)
                                          Dim name As String = MarkerName(count)
                                          count += 1
                                          Return name
                                      End Function)
            markers = count

            Return UnmaskLiterals(sql, literals)
        End Function

        ''' <summary>Replaces '...' and "..." literals with numbered placeholders.</summary>
        Private Shared Function MaskLiterals(sql As String, literals As List(Of String)) As String
            Dim sb As New StringBuilder(sql.Length)
            Dim i As Integer = 0
            While i < sql.Length
                Dim ch As Char = sql(i)
                If ch = "'"c OrElse ch = """"c Then
                    Dim j As Integer = i + 1
                    While j < sql.Length
                        If sql(j) = ch Then
                            If j + 1 < sql.Length AndAlso sql(j + 1) = ch Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    Dim endAt As Integer = Math.Min(j, sql.Length - 1)
                    literals.Add(sql.Substring(i, endAt - i + 1))
                    sb.Append(LitOpen).Append((literals.Count - 1).ToString(CultureInfo.InvariantCulture)).Append(LitClose)
                    i = endAt + 1
                Else
                    sb.Append(ch)
                    i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Private Shared Function UnmaskLiterals(sql As String, literals As List(Of String)) As String
            If literals.Count = 0 Then Return sql
            Return Regex.Replace(sql, LitOpen & "(\d+)" & LitClose,
                                 Function(m As Match) literals(Integer.Parse(m.Groups(1).Value, CultureInfo.InvariantCulture)))
        End Function
    End Class

End Namespace
