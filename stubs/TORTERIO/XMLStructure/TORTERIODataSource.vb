' Stand-in for the host's data source TORTERIO.XMLStructure.TORTERIODataSource, which ran the plug-in's T-SQL on
' SQL Server. This one runs the same SQL on PostgreSQL through Npgsql: stubs/db/tsql.sql teaches PostgreSQL the
' T-SQL functions and operators, and TranslateSql rewrites the few forms that cannot be functions.
Imports System.Data.Common
Imports System.Globalization
Imports System.Text.RegularExpressions
Imports Npgsql
Imports NpgsqlTypes

Namespace TORTERIO.XMLStructure

    Public Class TORTERIODataSource

        Private ReadOnly m_conn As NpgsqlConnection
        Private m_tx As NpgsqlTransaction

        Public Sub New(ByVal name As String, ByVal connectionString As String)
            Me.Name = name
            m_conn = New NpgsqlConnection(connectionString)
        End Sub

        Public ReadOnly Property Name As String

        ''' <summary>The live connection, opened on first use. Its commands run in the open transaction.</summary>
        Public ReadOnly Property Connection As DbConnection
            Get
                OpenConnection()
                Return m_conn
            End Get
        End Property

        Public Sub OpenConnection()
            If m_conn.State <> ConnectionState.Open Then m_conn.Open()
        End Sub

        ''' <summary>Closes the connection unless a transaction of this data source is open.</summary>
        Public Sub CloseConnection()
            If m_tx Is Nothing Then m_conn.Close()
        End Sub

        Public Sub BeginTransaction()
            OpenConnection()
            m_tx = m_conn.BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            If m_tx Is Nothing Then Return
            Try
                m_tx.Commit()
            Finally
                m_tx = Nothing
            End Try
        End Sub

        Public Sub RollbackTransaction()
            If m_tx Is Nothing Then Return
            Try
                m_tx.Rollback()
            Finally
                m_tx = Nothing
            End Try
        End Sub

        ''' <summary>
        ''' A parameter whose value goes to the server as untyped text, so that the server converts it to the type
        ''' of the column it meets, as SQL Server does ('12' into an int column). An empty string goes as text: an
        ''' int column takes it as 0 (assignment cast in tsql.sql).
        ''' </summary>
        Public Function GetNewParameter(ByVal name As String, ByVal value As Object) As DbParameter
            Dim p As New NpgsqlParameter With {.ParameterName = name, .NpgsqlDbType = NpgsqlDbType.Unknown}
            If value Is Nothing OrElse IsDBNull(value) Then
                p.Value = DBNull.Value
            ElseIf TypeOf value Is DateTime Then
                p.Value = CDate(value).ToString("yyyy-MM-dd HH:mm:ss.fff", CultureInfo.InvariantCulture)
            ElseIf TypeOf value Is Boolean Then
                p.Value = If(CBool(value), "1", "0")
            ElseIf TypeOf value Is [Enum] Then
                p.Value = Convert.ToInt32(value).ToString   ' as SqlClient sends an enum: its number (CheckState into a bit)
            Else
                p.Value = Convert.ToString(value, CultureInfo.InvariantCulture)
                If CStr(p.Value) = "" Then p.NpgsqlDbType = NpgsqlDbType.Text
            End If
            Return p
        End Function

        Public Function RunQuery(ByVal sql As String, ByVal ParamArray parameters As DbParameter()) As DataTable
            Return RunQueryTimeOut(sql, 30, parameters)
        End Function

        Public Function RunQueryTimeOut(ByVal sql As String, ByVal timeOut As Integer, ByVal ParamArray parameters As DbParameter()) As DataTable
            Using cmd = NewCommand(sql, parameters)
                cmd.CommandTimeout = timeOut
                Try
                    Using r = cmd.ExecuteReader()
                        ' Statements before the query (the temp tables of a batch) return no columns.
                        Do While r.FieldCount = 0 AndAlso r.NextResult()
                        Loop
                        Dim dt As New DataTable
                        For i = 0 To r.FieldCount - 1
                            ' count() and sum() of int are int in SQL Server.
                            Dim t = r.GetFieldType(i)
                            If t Is GetType(Long) Then t = GetType(Integer)
                            Dim colName = r.GetName(i), k = 1
                            While dt.Columns.Contains(colName)
                                colName = r.GetName(i) & k
                                k += 1
                            End While
                            dt.Columns.Add(colName, t)
                        Next
                        Dim values(r.FieldCount - 1) As Object
                        While r.Read()
                            r.GetValues(values)
                            dt.Rows.Add(values)
                        End While
                        dt.AcceptChanges()
                        Return dt
                    End Using
                Finally
                    cmd.Parameters.Clear()
                End Try
            End Using
        End Function

        Public Function ExcecuteNonQuery(ByVal sql As String, ByVal ParamArray parameters As DbParameter()) As Integer
            Using cmd = NewCommand(sql, parameters)
                Try
                    Return cmd.ExecuteNonQuery()
                Finally
                    cmd.Parameters.Clear()
                End Try
            End Using
        End Function

        ''' <summary>The first column of the first row; Nothing when there is no row, DBNull for NULL.</summary>
        Public Function GetValue(ByVal sql As String, ByVal ParamArray parameters As DbParameter()) As Object
            Using cmd = NewCommand(sql, parameters)
                Try
                    Dim v = cmd.ExecuteScalar()
                    If TypeOf v Is Long Then Return CInt(v)
                    Return v
                Finally
                    cmd.Parameters.Clear()
                End Try
            End Using
        End Function

        ''' <summary>The first row, or Nothing when there is none.</summary>
        Public Function GetFirstRow(ByVal sql As String, ByVal ParamArray parameters As DbParameter()) As DataRow
            Dim dt = RunQuery(sql, parameters)
            Return If(dt.Rows.Count = 0, Nothing, dt.Rows(0))
        End Function

        Private Function NewCommand(ByVal sql As String, ByVal parameters As DbParameter()) As NpgsqlCommand
            OpenConnection()
            Dim cmd As New NpgsqlCommand(TranslateSql(sql), m_conn, m_tx)
            If parameters IsNot Nothing Then
                For Each p In parameters
                    cmd.Parameters.Add(p)
                Next
            End If
            Return cmd
        End Function

        ' ---- Rewrite of the T-SQL forms that PostgreSQL cannot be taught as functions ----

        ' A string literal, matched first so that the rules below leave literals alone.
        Private Const Lit As String = "'(?:[^']|'')*'"
        Private Shared ReadOnly ConvertStart As New Regex("\bconvert\s*\(", RegexOptions.IgnoreCase)

        ''' <summary>Rewrites the T-SQL forms that PostgreSQL lacks; everything else passes unchanged.</summary>
        Public Shared Function TranslateSql(ByVal sql As String) As String
            If sql Is Nothing Then Return sql
            ' declare @t as table (...) batch -> temp tables, statements separated.
            If Regex.IsMatch(sql, "\bdeclare\s+@\w+\s+as\s+table\b", RegexOptions.IgnoreCase) Then sql = TableVariables(sql)
            ' (select x as [text()] from ... for xml path('')) -> (select string_agg(x, '') from ...)
            sql = Regex.Replace(sql,
                "\bselect\s+(distinct\s+)?((?:(?!\bselect\b).)*?)\s+as\s+\[text\(\)\]((?:(?!\bselect\b).)*?)\s*\bfor\s+xml\s+path\s*\(\s*''\s*\)",
                "select string_agg($1($2)::text, '')$3", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            sql = RewriteConvert(sql)
            ' like '..[_]..' -> like '..\_..': T-SQL escapes a wildcard by a bracket class, PostgreSQL by a backslash.
            sql = Regex.Replace(sql, Lit & "|\blike\s+(" & Lit & ")",
                Function(m) If(m.Groups(1).Success, m.Value.Substring(0, m.Groups(1).Index - m.Index) &
                    m.Groups(1).Value.Replace("\", "\\").Replace("[_]", "\_").Replace("[%]", "\%").Replace("[[]", "["), m.Value), RegexOptions.IgnoreCase)
            ' as 'Alias' -> as "Alias"
            sql = Regex.Replace(sql, Lit & "|\bas\s+'([^']*)'",
                Function(m) If(m.Groups(1).Success, "as """ & m.Groups(1).Value & """", m.Value), RegexOptions.IgnoreCase)
            ' [name] -> "name" (unquoted names fold to lower case)
            sql = Regex.Replace(sql, Lit & "|\[([^\[\]']+)\]",
                Function(m) If(m.Groups(1).Success, """" & m.Groups(1).Value.ToLowerInvariant() & """", m.Value))
            ' ORDER BY after a UNION names output columns: T-SQL accepts qualified names there, PostgreSQL does not.
            Dim ob = Regex.Match(sql, "\border\s+by\s+((?:(?!\border\s+by\b)[^()'])*)$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If ob.Success AndAlso Depth(sql, ob.Index) = 0 AndAlso
                Regex.Matches(sql, "\bunion\b", RegexOptions.IgnoreCase).Cast(Of Match).Any(Function(u) Depth(sql, u.Index) = 0) Then
                sql = sql.Substring(0, ob.Groups(1).Index) & Regex.Replace(ob.Groups(1).Value, "\b\w+\.(?=\w)", "")
            End If
            Return sql
        End Function

        ''' <summary>Parenthesis depth at a position; -1 inside a string literal.</summary>
        Private Shared Function Depth(ByVal sql As String, ByVal pos As Integer) As Integer
            Dim d = 0, inLit = False
            For i = 0 To pos - 1
                If sql(i) = "'"c Then inLit = Not inLit
                If Not inLit AndAlso sql(i) = "("c Then d += 1
                If Not inLit AndAlso sql(i) = ")"c Then d -= 1
            Next
            Return If(inLit, -1, d)
        End Function

        ''' <summary>convert(type, x[, style]) -> cast(x as type) or to_char(x, format) for a date style.</summary>
        Private Shared Function RewriteConvert(ByVal sql As String) As String
            Dim m = ConvertStart.Match(sql)
            While m.Success
                If Depth(sql, m.Index) < 0 Then     ' inside a string literal
                    m = m.NextMatch()
                    Continue While
                End If
                ' The arguments, split at top-level commas, up to the closing parenthesis.
                Dim args As New List(Of String)
                Dim start = m.Index + m.Length, i = start, d = 0, inLit = False
                Do
                    Dim c = sql(i)
                    If c = "'"c Then inLit = Not inLit
                    If Not inLit Then
                        If c = "("c Then d += 1
                        If c = ")"c Then
                            If d = 0 Then Exit Do
                            d -= 1
                        End If
                        If c = ","c AndAlso d = 0 Then
                            args.Add(sql.Substring(start, i - start))
                            start = i + 1
                        End If
                    End If
                    i += 1
                Loop
                args.Add(sql.Substring(start, i - start))
                Dim type = args(0).Trim().ToLowerInvariant(), x = args(1).Trim(), repl As String
                If type.StartsWith("datetime") OrElse type = "smalldatetime" Then
                    repl = "cast(" & x & " as timestamp)"    ' the session reads dates day-first
                ElseIf Regex.IsMatch(type, "^n?(var)?char\b") Then
                    Select Case If(args.Count > 2, args(2).Trim(), "")
                        Case "104" : repl = "to_char(" & x & ", 'DD.MM.YYYY')"
                        Case "103" : repl = "to_char(" & x & ", 'DD/MM/YYYY')"
                        Case Else : repl = "cast(" & x & " as citext)"
                    End Select
                Else
                    repl = "cast(" & x & " as " & type & ")"
                End If
                sql = sql.Substring(0, m.Index) & repl & sql.Substring(i + 1)
                m = ConvertStart.Match(sql, m.Index + 1)
            End While
            Return sql
        End Function

        ''' <summary>
        ''' The batch of SMKeyAnzeige: "declare @t as table (...)" becomes a temp table, @t its name, and the
        ''' statements, which T-SQL runs without separators, are separated at each top-level line that starts one.
        ''' </summary>
        Private Shared Function TableVariables(ByVal sql As String) As String
            Dim lines = sql.Split({vbCrLf, vbLf}, StringSplitOptions.None)
            Dim d = 0, prev = ""
            For i = 0 To lines.Length - 1
                Dim t = lines(i).Trim().ToLowerInvariant()
                If d = 0 AndAlso prev <> "" AndAlso Regex.IsMatch(t, "^(declare|insert|select)\b") AndAlso Not prev.StartsWith("insert") Then
                    lines(i) = ";" & lines(i)
                End If
                Dim code = Regex.Replace(t, Lit, "")
                d += code.Count(Function(c) c = "("c) - code.Count(Function(c) c = ")"c)
                If t <> "" Then prev = t
            Next
            sql = String.Join(vbLf, lines)
            For Each m As Match In Regex.Matches(sql, "\bdeclare\s+@(\w+)\s+as\s+table\s*\((.*)\)[ \t]*$", RegexOptions.IgnoreCase Or RegexOptions.Multiline)
                Dim cols = Regex.Replace(m.Groups(2).Value, "\bn?(var)?char\s*\(\s*(\d+|max)\s*\)", "citext", RegexOptions.IgnoreCase)
                sql = sql.Replace(m.Value, "drop table if exists pg_temp." & m.Groups(1).Value & "; create temp table " & m.Groups(1).Value & " (" & cols & ")")
                sql = Regex.Replace(sql, "@" & m.Groups(1).Value & "\b", m.Groups(1).Value, RegexOptions.IgnoreCase)
            Next
            Return sql
        End Function

    End Class

End Namespace
