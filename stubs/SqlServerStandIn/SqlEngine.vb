' Stand-in for SQL Server and the school's web API, for tests and the example; it hands the SQL work
' to SQLite. This file is the database: it loads the Database folder into an in-memory SQLite
' database, translating only what SQLite writes differently from T-SQL, keeps the stored procedures
' by name and runs them.
Imports Mono.Data.Sqlite

''' <summary>An error that reaches the caller with SQL Server's number and message.</summary>
Public Class StandInSqlException
    Inherits Exception

    Public ReadOnly Number As Integer

    Public Sub New(number As Integer, message As String)
        MyBase.New(message)
        Me.Number = number
    End Sub
End Class

''' <summary>A result column: its name and its type, one of int, bigint, bit, float, datetime, varbinary, nvarchar.</summary>
Public Class ResultColumn
    Public Name As String
    Public SqlType As String
End Class

''' <summary>
''' What one statement gave. A SELECT gives Columns and Rows (values typed as their column: Integer,
''' Long, Boolean, Double, DateTime, Byte() or String, DBNull for NULL); any other statement leaves
''' Columns Nothing. RowCount is the number of rows selected or changed.
''' </summary>
Public Class StatementResult
    Public Columns As List(Of ResultColumn)
    Public Rows As New List(Of Object())
    Public RowCount As Integer
End Class

Friend Class ProcedureParameter
    Public Name As String
    Public SqlType As String
    Public HasDefault As Boolean
    Public DefaultValue As Object
End Class

Friend Class StoredProcedure
    Public Name As String
    Public Parameters As New List(Of ProcedureParameter)
    Public Statements As List(Of String)
End Class

Public Class SqlEngine
    Implements IDisposable

    ''' <summary>The value of a parameter sent as DEFAULT: the procedure uses the declared default.</summary>
    Public Shared ReadOnly UseDefault As New Object()

    ''' <summary>
    ''' Datetime values are written and read back to the whole second here, while SQL Server's
    ''' datetime keeps fractions of a second, to 1/300 s.
    ''' </summary>
    Private Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
    Private Shared ReadOnly DateParts As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {{"YEAR", "%Y"}, {"MONTH", "%m"}, {"DAY", "%d"}}

    Private ReadOnly connection As SqliteConnection
    Private ReadOnly procedures As New Dictionary(Of String, StoredProcedure)(StringComparer.OrdinalIgnoreCase)

    ''' <summary>Opens an empty in-memory database and runs every *.sql file of the folder in name order.</summary>
    Public Sub New(databaseFolder As String)
        connection = New SqliteConnection("Data Source=:memory:")
        connection.Open()
        For Each file In Directory.GetFiles(databaseFolder, "*.sql").OrderBy(Function(f) Path.GetFileName(f), StringComparer.Ordinal)
            For Each batch In Regex.Split(IO.File.ReadAllText(file), "^[ \t]*GO[ \t]*\r?$", RegexOptions.Multiline Or RegexOptions.IgnoreCase)
                Dim text = StripComments(batch).Trim()
                Try
                    If Regex.IsMatch(text, "^CREATE\s+PROC", RegexOptions.IgnoreCase) Then
                        AddProcedure(text)
                    ElseIf text <> "" Then
                        Run(SplitStatements(TranslateTable(text)), New Dictionary(Of String, Object))
                    End If
                Catch ex As Exception
                    Throw New InvalidDataException(Path.GetFileName(file) & ": " & ex.Message, ex)
                End Try
            Next
        Next
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        connection.Dispose()
    End Sub

    ''' <summary>Runs SQL text as it is sent (translated), with no parameters.</summary>
    Public Function RunBatch(sql As String) As List(Of StatementResult)
        Return Run(SplitStatements(Translate(StripComments(sql))), New Dictionary(Of String, Object))
    End Function

    Public Function DeclaresParameter(procedureName As String, parameterName As String) As Boolean
        Dim procedure As StoredProcedure = Nothing
        Return procedures.TryGetValue(procedureName, procedure) AndAlso
            procedure.Parameters.Exists(Function(p) p.Name.Equals(parameterName, StringComparison.OrdinalIgnoreCase))
    End Function

    ''' <summary>
    ''' Runs a stored procedure with the values sent by name (@name, any case); a value that is
    ''' UseDefault, or a declared parameter not sent, takes the declared default.
    ''' </summary>
    Public Function RunProcedure(name As String, sent As IDictionary(Of String, Object)) As List(Of StatementResult)
        Dim procedure As StoredProcedure = Nothing
        If Not procedures.TryGetValue(name, procedure) Then Throw New StandInSqlException(2812, "Could not find stored procedure '" & name & "'.")
        Dim values As New Dictionary(Of String, Object)(sent, StringComparer.OrdinalIgnoreCase)
        For Each key In values.Keys
            If Not DeclaresParameter(name, key) Then Throw New StandInSqlException(8145, key & " is not a parameter for procedure " & procedure.Name & ".")
        Next
        Dim bound As New Dictionary(Of String, Object)
        For Each parameter In procedure.Parameters
            Dim value As Object = Nothing
            If Not values.TryGetValue(parameter.Name, value) OrElse value Is UseDefault Then
                If Not parameter.HasDefault Then Throw New StandInSqlException(201, "Procedure or function '" & procedure.Name & "' expects parameter '" & parameter.Name & "', which was not supplied.")
                value = parameter.DefaultValue
            End If
            bound(parameter.Name.ToLowerInvariant()) = ToParameterValue(value, parameter.SqlType)
        Next
        Return Run(procedure.Statements, bound)
    End Function

    ''' <summary>
    ''' Runs the statements in order in one transaction and gives each one's result. SCOPE_IDENTITY()
    ''' reads @scope_identity: NULL until an INSERT of this call adds a row, then that row's id.
    ''' </summary>
    Private Function Run(statements As List(Of String), parameters As Dictionary(Of String, Object)) As List(Of StatementResult)
        Dim results As New List(Of StatementResult)
        Dim scopeIdentity As Object = DBNull.Value
        ' Calls from all sessions run one at a time on the single SQLite connection, whereas SQL
        ' Server runs sessions side by side.
        SyncLock connection
            Using transaction = connection.BeginTransaction()
                Try
                    For Each statement In statements
                        Using command = connection.CreateCommand()
                            command.Transaction = transaction
                            command.CommandText = statement
                            For Each parameter In parameters
                                command.Parameters.Add(New SqliteParameter(parameter.Key, parameter.Value))
                            Next
                            command.Parameters.Add(New SqliteParameter("@scope_identity", scopeIdentity))
                            Using reader = command.ExecuteReader()
                                results.Add(ReadResult(reader))
                            End Using
                            If statement.TrimStart().StartsWith("INSERT", StringComparison.OrdinalIgnoreCase) AndAlso results.Last().RowCount > 0 Then
                                command.CommandText = "SELECT last_insert_rowid()"
                                scopeIdentity = command.ExecuteScalar()
                            End If
                        End Using
                    Next
                    transaction.Commit()
                Catch ex As SqliteException
                    ' A failing statement rolls back every statement of this call, whereas SQL
                    ' Server without XACT_ABORT keeps the statements that ran before it and, for
                    ' most errors, goes on with the batch.
                    transaction.Rollback()
                    ' Every SQLite failure reaches the client as number 50000, the number SQL
                    ' Server keeps for user-raised messages, whereas SQL Server gives each kind of
                    ' error its own number, such as 515 for NULL in a NOT NULL column.
                    Throw New StandInSqlException(50000, ex.Message.Replace(Environment.NewLine, ": ").Replace(vbLf, ": "))
                Catch
                    transaction.Rollback()
                    Throw
                End Try
            End Using
        End SyncLock
        Return results
    End Function

    Private Shared Function ReadResult(reader As SqliteDataReader) As StatementResult
        Dim result As New StatementResult
        If reader.FieldCount = 0 Then
            result.RowCount = reader.RecordsAffected
            Return result
        End If
        Dim declared = Enumerable.Range(0, reader.FieldCount).Select(Function(i) reader.GetDataTypeName(i)).ToList()
        Dim raw As New List(Of Object())
        While reader.Read()
            Dim values(reader.FieldCount - 1) As Object
            reader.GetValues(values)
            raw.Add(values)
        End While
        result.Columns = New List(Of ResultColumn)
        For i = 0 To reader.FieldCount - 1
            Dim index = i
            ' SQLite names an expression with no alias by its text, SQL Server leaves it unnamed.
            Dim name = If(Regex.IsMatch(reader.GetName(i), "^[\p{L}_][\p{L}\p{N}_]*$"), reader.GetName(i), "")
            result.Columns.Add(New ResultColumn With {.Name = name, .SqlType = ColumnType(declared(i), raw.Select(Function(values) values(index)))})
        Next
        For Each values In raw
            result.Rows.Add(values.Select(Function(value, i) ToColumnValue(value, result.Columns(i).SqlType)).ToArray())
        Next
        result.RowCount = result.Rows.Count
        Return result
    End Function

    ''' <summary>The kind of a declared SQL Server type: int, bigint, bit, float, datetime, varbinary or nvarchar.</summary>
    Private Shared Function TypeKind(declared As String) As String
        Dim name = declared.ToLowerInvariant()
        If name.StartsWith("bigint") Then Return "bigint"
        If Regex.IsMatch(name, "^(int|smallint|tinyint)") Then Return "int"
        If name.StartsWith("bit") Then Return "bit"
        ' Decimal, numeric and money columns come back as float (Double) here, whereas SQL Server
        ' sends them as exact decimal values.
        If Regex.IsMatch(name, "^(float|real|decimal|numeric|money|smallmoney)") Then Return "float"
        If Regex.IsMatch(name, "^(date|smalldatetime)") Then Return "datetime"
        If name.Contains("binary") Then Return "varbinary"
        Return "nvarchar"
    End Function

    ''' <summary>A column's type from its declaration; an expression with none takes it from its values.</summary>
    Private Shared Function ColumnType(declared As String, values As IEnumerable(Of Object)) As String
        If declared <> "" Then Return TypeKind(declared)
        Dim present = values.Where(Function(v) Not IsDBNull(v)).ToList()
        If present.Count = 0 Then Return "nvarchar"
        If present.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer) Then
            ' An expression's type is guessed from the values of this one result, so the same
            ' query can give int in one call and bigint, float or nvarchar in another; SQL Server
            ' fixes the type from the expression itself.
            Return If(present.All(Function(v) CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue), "int", "bigint")
        End If
        If present.All(Function(v) TypeOf v Is Long OrElse TypeOf v Is Integer OrElse TypeOf v Is Double) Then Return "float"
        If present.All(Function(v) TypeOf v Is Byte()) Then Return "varbinary"
        Return "nvarchar"
    End Function

    Private Shared Function ToColumnValue(value As Object, sqlType As String) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
        Select Case sqlType
            Case "int" : Return Convert.ToInt32(value, CultureInfo.InvariantCulture)
            Case "bigint" : Return Convert.ToInt64(value, CultureInfo.InvariantCulture)
            Case "bit" : Return Convert.ToInt64(value, CultureInfo.InvariantCulture) <> 0
            Case "float" : Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
            Case "datetime" : Return If(TypeOf value Is DateTime, value, DateTime.Parse(CStr(value), CultureInfo.InvariantCulture))
            Case "varbinary" : Return If(TypeOf value Is Byte(), value, Encoding.UTF8.GetBytes(CStr(value)))
            Case Else : Return If(TypeOf value Is DateTime, CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture), Convert.ToString(value, CultureInfo.InvariantCulture))
        End Select
    End Function

    ''' <summary>A sent value as SQLite stores the declared type: Long, 0/1, Double, date text, Byte() or String.</summary>
    Private Shared Function ToParameterValue(value As Object, sqlType As String) As Object
        If value Is Nothing OrElse IsDBNull(value) Then Return DBNull.Value
        ' As on SQL Server, empty text is 0 for a number and 1900-01-01 for a date.
        Dim kind = TypeKind(sqlType)
        If TypeOf value Is String AndAlso CStr(value).Trim() = "" AndAlso kind <> "nvarchar" AndAlso kind <> "varbinary" Then
            value = If(kind = "datetime", "1900-01-01", "0")
        End If
        Try
            Select Case kind
                Case "int", "bigint" : Return Convert.ToInt64(value, CultureInfo.InvariantCulture)
                Case "bit"
                    Dim flag As Boolean
                    If TypeOf value Is String AndAlso Boolean.TryParse(CStr(value), flag) Then value = flag
                    Return If(Convert.ToDouble(value, CultureInfo.InvariantCulture) <> 0, 1L, 0L)
                Case "float" : Return Convert.ToDouble(value, CultureInfo.InvariantCulture)
                Case "datetime"
                    Dim time = If(TypeOf value Is DateTime, CDate(value), DateTime.Parse(CStr(value), CultureInfo.InvariantCulture))
                    Return time.ToString(DateFormat, CultureInfo.InvariantCulture)
                Case "varbinary" : Return If(TypeOf value Is Byte(), value, Convert.FromBase64String(CStr(value)))
                Case Else : Return If(TypeOf value Is DateTime, CDate(value).ToString(DateFormat, CultureInfo.InvariantCulture), Convert.ToString(value, CultureInfo.InvariantCulture))
            End Select
        Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException
            Throw New StandInSqlException(8114, "Error converting data type " & If(TypeOf value Is String, "nvarchar", value.GetType().Name) & " to " & sqlType & ".")
        End Try
    End Function

    ''' <summary>Keeps a CREATE PROCEDURE batch: its name, its parameters (name, type, default) and its translated statements.</summary>
    Private Sub AddProcedure(text As String)
        Dim header = Regex.Match(text, "^CREATE\s+PROC(?:EDURE)?\s+(?:\[?dbo\]?\.)?\[?(\w+)\]?(.*?)\bAS\s+BEGIN\b(.*)\bEND\s*;?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If Not header.Success Then Throw New InvalidDataException("expected CREATE PROCEDURE name @p type, ... AS BEGIN ... END")
        ' A procedure body is kept as a flat list split at ';', so statements need that separator
        ' here, and T-SQL control flow such as IF or DECLARE goes to SQLite, which has no such
        ' statements, whereas SQL Server runs them.
        Dim procedure As New StoredProcedure With {.Name = header.Groups(1).Value, .Statements = SplitStatements(Translate(header.Groups(3).Value))}
        Dim list = header.Groups(2).Value.Trim()
        If list.StartsWith("(") AndAlso list.EndsWith(")") Then list = list.Substring(1, list.Length - 2)
        For Each declaration In SplitTopLevel(list, ","c).Where(Function(d) d.Trim() <> "")
            Dim part = Regex.Match(declaration.Trim(), "^(@\w+)\s+(\w+)\s*(?:\([^)]*\))?\s*(?:=\s*(.*?))?\s*(?:\bOUT(?:PUT)?)?$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not part.Success Then Throw New InvalidDataException("cannot read the parameter '" & declaration.Trim() & "' of " & procedure.Name)
            procedure.Parameters.Add(New ProcedureParameter With {.Name = part.Groups(1).Value, .SqlType = part.Groups(2).Value.ToLowerInvariant(),
                                                                  .HasDefault = part.Groups(3).Success, .DefaultValue = ReadLiteral(part.Groups(3).Value)})
        Next
        procedures(procedure.Name) = procedure
    End Sub

    Private Shared Function ReadLiteral(text As String) As Object
        text = text.Trim()
        If text = "" OrElse text.Equals("NULL", StringComparison.OrdinalIgnoreCase) Then Return DBNull.Value
        Dim quoted = Regex.Match(text, "^N?'(.*)'$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        If quoted.Success Then Return quoted.Groups(1).Value.Replace("''", "'")
        Return Double.Parse(text, CultureInfo.InvariantCulture)
    End Function

    ''' <summary>A CREATE TABLE batch for SQLite: the numbered key, no (max), text columns compared without case.</summary>
    Private Shared Function TranslateTable(text As String) As String
        Dim sql = Translate(text)
        sql = Regex.Replace(sql, "\bint\s+IDENTITY\s*\(\s*1\s*,\s*1\s*\)\s+PRIMARY\s+KEY\b", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "\(\s*max\s*\)", "", RegexOptions.IgnoreCase)
        ' NOCASE ignores case only for ASCII letters, so text with other letters, such as
        ' Vietnamese ones with diacritics, compares case-sensitively here, unlike SQL Server's
        ' case-insensitive collations.
        Return Regex.Replace(sql, "\b(n?(?:var)?char)\b(\s*\(\s*\d+\s*\))?", "$1$2 COLLATE NOCASE", RegexOptions.IgnoreCase)
    End Function

    ''' <summary>
    ''' Rewrites the T-SQL functions that SQLite names or writes differently, @@ROWCOUNT, N'..' literals,
    ''' and @names (to lower case, since SQLite matches parameter names exactly). String literals stay as they are.
    ''' </summary>
    Private Shared Function Translate(sql As String) As String
        Dim output As New StringBuilder()
        Dim i = 0
        While i < sql.Length
            Dim c = sql(i)
            Dim startsWord = (Char.IsLetter(c) OrElse c = "_"c) AndAlso (i = 0 OrElse Not IsWordChar(sql(i - 1)))
            If c = "'"c OrElse (startsWord AndAlso Char.ToUpperInvariant(c) = "N"c AndAlso i + 1 < sql.Length AndAlso sql(i + 1) = "'"c) Then
                Dim start = If(c = "'"c, i, i + 1)
                Dim finish = EndOfLiteral(sql, start)
                output.Append(sql, start, finish - start)
                i = finish
            ElseIf c = "@"c Then
                Dim finish = i + 1
                While finish < sql.Length AndAlso (IsWordChar(sql(finish)) OrElse sql(finish) = "@"c)
                    finish += 1
                End While
                Dim name = sql.Substring(i, finish - i).ToLowerInvariant()
                output.Append(If(name = "@@rowcount", "changes()", name))
                i = finish
            ElseIf startsWord Then
                Dim finish = i
                While finish < sql.Length AndAlso IsWordChar(sql(finish))
                    finish += 1
                End While
                Dim word = sql.Substring(i, finish - i)
                Dim open = finish
                While open < sql.Length AndAlso Char.IsWhiteSpace(sql(open))
                    open += 1
                End While
                Dim replacement As String = Nothing
                If open < sql.Length AndAlso sql(open) = "("c Then
                    Dim close = MatchingParenthesis(sql, open)
                    replacement = TranslateFunction(word, sql.Substring(open + 1, close - open - 1))
                    If replacement IsNot Nothing Then finish = close + 1
                End If
                output.Append(If(replacement, word))
                i = finish
            Else
                output.Append(c)
                i += 1
            End If
        End While
        Return output.ToString()
    End Function

    ''' <summary>The SQLite form of a T-SQL function call, or Nothing when SQLite writes it the same.</summary>
    Private Shared Function TranslateFunction(name As String, arguments As String) As String
        Select Case name.ToUpperInvariant()
            Case "GETDATE" : Return "(datetime('now','localtime'))"
            Case "ISNULL" : Return "IFNULL(" & Translate(arguments) & ")"
            Case "SCOPE_IDENTITY" : Return "@scope_identity"
            ' SQLite's length counts trailing spaces, whereas SQL Server's LEN leaves them out.
            Case "LEN" : Return "length(" & Translate(arguments) & ")"
            Case "YEAR", "MONTH", "DAY" : Return "CAST(strftime('" & DateParts(name) & "', " & Translate(arguments) & ") AS INTEGER)"
            Case "CONCAT" : Return "(" & String.Join(" || ", SplitTopLevel(arguments, ","c).Select(Function(a) "IFNULL(" & Translate(a) & ",'')")) & ")"
            Case "CAST"
                Dim cast = Regex.Match(arguments, "^(.*)\bAS\s+(\w+)\s*(\([^)]*\))?\s*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
                If Not cast.Success Then Return Nothing
                Dim value = Translate(cast.Groups(1).Value.Trim())
                Select Case cast.Groups(2).Value.ToLowerInvariant()
                    Case "date" : Return "datetime(date(" & value & "))"
                    Case "datetime", "datetime2", "smalldatetime" : Return "datetime(" & value & ")"
                    Case "nvarchar", "varchar", "nchar", "char" : Return "CAST(" & value & " AS TEXT)"
                    Case "varbinary", "binary" : Return "CAST(" & value & " AS BLOB)"
                    Case Else : Return "CAST(" & value & " AS " & cast.Groups(2).Value & cast.Groups(3).Value & ")"
                End Select
        End Select
        Return Nothing
    End Function

    Private Shared Function IsWordChar(c As Char) As Boolean
        Return Char.IsLetterOrDigit(c) OrElse c = "_"c
    End Function

    ''' <summary>The index just after the string literal that starts with the quote at start.</summary>
    Private Shared Function EndOfLiteral(sql As String, start As Integer) As Integer
        Dim i = start + 1
        While i < sql.Length
            If sql(i) = "'"c Then
                If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then i += 2 : Continue While
                Return i + 1
            End If
            i += 1
        End While
        Return sql.Length
    End Function

    Private Shared Function MatchingParenthesis(sql As String, open As Integer) As Integer
        Dim depth = 0
        Dim i = open
        While i < sql.Length
            If sql(i) = "'"c Then i = EndOfLiteral(sql, i) : Continue While
            If sql(i) = "("c Then depth += 1
            If sql(i) = ")"c Then depth -= 1
            If depth = 0 Then Return i
            i += 1
        End While
        Throw New InvalidDataException("unbalanced parentheses in: " & sql)
    End Function

    ''' <summary>Splits at the separator where it stands outside parentheses and string literals.</summary>
    Private Shared Function SplitTopLevel(text As String, separator As Char) As List(Of String)
        Dim parts As New List(Of String)
        Dim depth = 0, start = 0, i = 0
        While i < text.Length
            Dim c = text(i)
            If c = "'"c Then i = EndOfLiteral(text, i) : Continue While
            If c = "("c Then depth += 1
            If c = ")"c Then depth -= 1
            If c = separator AndAlso depth = 0 Then
                parts.Add(text.Substring(start, i - start))
                start = i + 1
            End If
            i += 1
        End While
        parts.Add(text.Substring(start))
        Return parts
    End Function

    Private Shared Function SplitStatements(sql As String) As List(Of String)
        Return SplitTopLevel(sql, ";"c).Select(Function(s) s.Trim()).Where(Function(s) s <> "").ToList()
    End Function

    ''' <summary>Removes -- and /* */ comments outside string literals.</summary>
    Private Shared Function StripComments(sql As String) As String
        Dim output As New StringBuilder()
        Dim i = 0
        While i < sql.Length
            If sql(i) = "'"c Then
                Dim finish = EndOfLiteral(sql, i)
                output.Append(sql, i, finish - i)
                i = finish
            ElseIf String.CompareOrdinal(sql, i, "--", 0, 2) = 0 Then
                While i < sql.Length AndAlso sql(i) <> vbLf
                    i += 1
                End While
            ElseIf String.CompareOrdinal(sql, i, "/*", 0, 2) = 0 Then
                Dim finish = sql.IndexOf("*/", i + 2, StringComparison.Ordinal)
                i = If(finish < 0, sql.Length, finish + 2)
                output.Append(" "c)
            Else
                output.Append(sql(i))
                i += 1
            End If
        End While
        Return output.ToString()
    End Function
End Class
