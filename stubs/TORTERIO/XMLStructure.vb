' Stand-in for the host library's data part (TORTERIO.XMLStructure): the host's project with its named data
' sources, the data source that runs the plug-in's SQL (SQL Server's dialect) on PostgreSQL through Npgsql, and
' the signed-in user. The SQL in stubs/db supplies the functions and operators PostgreSQL lacks; Translate
' rewrites the syntax no function can take.
Imports System.Data.Common
Imports System.Text.RegularExpressions
Imports Npgsql

Namespace TORTERIO.XMLStructure

    Public Class XMLProject
        Public Shared Property ActiveProject As XMLProject

        Public ReadOnly Property DataSources As New Dictionary(Of String, TORTERIODataSource)(StringComparer.OrdinalIgnoreCase)

        Public Function GetDataSource(name As String) As TORTERIODataSource
            Return DataSources(name)
        End Function
    End Class

    Public Class User
        Public Property ID As Integer
    End Class

    ' Sign-in stand-in: the host sets the current user.
    Public Class DRARALIOSecurityProvider
        Public Shared Property CurrentUser As User
    End Class

    Public Class DRARALIOSecurityPolicy
    End Class

    Public Class TORTERIODataSource
        Private ReadOnly m_ConnectionString As String
        Private m_Connection As NpgsqlConnection
        Private m_Transaction As NpgsqlTransaction

        Public Sub New(connectionString As String)
            m_ConnectionString = connectionString
        End Sub

        ' The one connection, opened on first use.
        Private Function Connection() As NpgsqlConnection
            If m_Connection Is Nothing Then
                m_Connection = New NpgsqlConnection(m_ConnectionString)
                m_Connection.Open()
            End If
            Return m_Connection
        End Function

        Private Function NewCommand(sql As String, Optional parameters As DbParameter() = Nothing, Optional timeoutSeconds As Integer = 30) As NpgsqlCommand
            Dim cmd As New NpgsqlCommand(Translate(sql), Connection(), m_Transaction)
            cmd.CommandTimeout = timeoutSeconds
            If parameters IsNot Nothing Then cmd.Parameters.AddRange(parameters)
            Return cmd
        End Function

        Public Function RunQuery(sql As String, ParamArray parameters As DbParameter()) As DataTable
            Return RunQueryTimeOut(sql, 30, parameters)
        End Function

        Public Function RunQueryTimeOut(sql As String, timeoutSeconds As Integer, ParamArray parameters As DbParameter()) As DataTable
            Dim result As New DataTable
            Using cmd = NewCommand(sql, parameters, timeoutSeconds), adapter As New NpgsqlDataAdapter(cmd)
                adapter.Fill(result)
            End Using
            Return result
        End Function

        Public Function ExcecuteNonQuery(sql As String, Optional parameters As DbParameter() = Nothing) As Integer
            Using cmd = NewCommand(sql, parameters)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        Public Function GetFirstRow(sql As String) As DataRow
            Dim table = RunQuery(sql)
            Return If(table.Rows.Count > 0, table.Rows(0), Nothing)
        End Function

        Public Function GetValue(sql As String, ParamArray parameters As DbParameter()) As Object
            Using cmd = NewCommand(sql, parameters)
                Return cmd.ExecuteScalar()
            End Using
        End Function

        ' SQL Server converts a string to the column's type; PostgreSQL does so for a value of unknown type.
        ' A bit is a smallint here.
        Public Function GetNewParameter(name As String, value As Object) As DbParameter
            Dim p As New NpgsqlParameter("@" & name.TrimStart("@"c), If(value, DBNull.Value))
            If TypeOf value Is String OrElse TypeOf value Is Char Then
                p.NpgsqlDbType = NpgsqlTypes.NpgsqlDbType.Unknown
                p.Value = value.ToString()
            ElseIf TypeOf value Is Boolean Then
                p.Value = CShort(If(CBool(value), 1, 0))
            End If
            Return p
        End Function

        Public Sub BeginTransaction()
            m_Transaction = Connection().BeginTransaction()
        End Sub

        Public Sub CommitTransaction()
            m_Transaction.Commit()
            m_Transaction = Nothing
        End Sub

        Public Sub RollbackTransaction()
            m_Transaction?.Rollback()
            m_Transaction = Nothing
        End Sub

        ' Rewrites SQL Server syntax that no PostgreSQL function can take; string literals stay as they are.
        Public Shared Function Translate(sql As String) As String
            Dim literals As New List(Of String)
            Dim text = Regex.Replace(sql, "'(?:[^']|'')*'", Function(m)
                                                                literals.Add(m.Value)
                                                                Return ChrW(1) & (literals.Count - 1) & ChrW(2)
                                                            End Function)
            text = Regex.Replace(text, "\[([^\]]+)\]", Function(m) If(Regex.IsMatch(m.Groups(1).Value, "^\w+$"), m.Groups(1).Value, """" & m.Groups(1).Value.ToLower().Replace("""", """""") & """"))
            ' A table variable (declare @t table (...)) is a temporary table, its statements parted by semicolons.
            Dim tableVariable = Regex.Match(text, "^\s*declare\s+@(\w+)\s+table\s*\(([^)]*)\)", RegexOptions.IgnoreCase)
            If tableVariable.Success Then
                text = "create temp table " & tableVariable.Groups(1).Value & " (" & tableVariable.Groups(2).Value & ")" & text.Substring(tableVariable.Length)
                text = Regex.Replace(text, "@" & tableVariable.Groups(1).Value & "\b", tableVariable.Groups(1).Value)
                text = Regex.Replace(text, "\n(\s*)(insert|delete|update)\b", ";" & vbLf & "$1$2", RegexOptions.IgnoreCase) & ";" & vbLf & "drop table " & tableVariable.Groups(1).Value
            End If
            ' A table of another database (db.dbo.table) is a table in a schema of that name; a number runs into no word.
            text = Regex.Replace(text, "\b(\w+)\.dbo\.(\w+)", "$1.$2", RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "(?<![\w.])(\d+)(?=[A-Za-z_])(?![eE]\d)", "$1 ")
            text = Regex.Replace(text, "\binformation_schema\.tables\b", "sys.information_schema_tables", RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "\b(n?varchar)\s*\(\s*max\s*\)", "text", RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "\bnvarchar\b", "varchar", RegexOptions.IgnoreCase)
            text = Regex.Replace(text, "\bidentity\s*\(\s*1\s*,\s*1\s*\)", "generated by default as identity", RegexOptions.IgnoreCase)
            ' TOP n becomes LIMIT n at the end of its own select (the whole statement or its parentheses).
            Dim topPattern As New Regex("\bselect\s+(distinct\s+)?top\s*\(?\s*(\d+)\s*\)?", RegexOptions.IgnoreCase)
            Dim top = topPattern.Match(text)
            While top.Success
                Dim depth = 0, stopAt = text.Length
                For i = top.Index + top.Length To text.Length - 1
                    If text(i) = "("c Then depth += 1
                    If text(i) = ")"c Then depth -= 1
                    If depth < 0 Then stopAt = i : Exit For
                Next
                text = text.Substring(0, top.Index) & "select " & top.Groups(1).Value & text.Substring(top.Index + top.Length, stopAt - top.Index - top.Length) &
                       " limit " & top.Groups(2).Value & text.Substring(stopAt)
                top = topPattern.Match(text)
            End While
            ' column.value('path', 'type') reads an XML column: the text of the path's node.
            text = Regex.Replace(text, "\b([\w.]+)\.value\s*\(\s*\x01(\d+)\x02\s*,\s*\x01\d+\x02\s*\)", Function(m)
                                                                                                            Dim i = CInt(m.Groups(2).Value)
                                                                                                            literals(i) = literals(i).TrimEnd("'"c) & "/text()'"
                                                                                                            Return "(xpath(" & m.Groups(0).Value.Substring(m.Groups(1).Length + 7).Split(","c)(0).Trim() & ", " & m.Groups(1).Value & "))[1]::text"
                                                                                                        End Function)
            text = RewriteCall(text, "dateadd", Function(a) "(" & a(2) & " + (" & a(1) & ") * interval '1 " & a(0).Trim() & "')")
            text = RewriteCall(text, "convert", Function(a) "cast(" & a(1) & " as " & a(0) & ")")
            Return Regex.Replace(text, ChrW(1) & "(\d+)" & ChrW(2), Function(m) literals(CInt(m.Groups(1).Value)))
        End Function

        ' Replaces every call name(a, b, ...) by what build makes of its top-level arguments.
        Private Shared Function RewriteCall(text As String, name As String, build As Func(Of String(), String)) As String
            Dim m = Regex.Match(text, "\b" & name & "\s*\(", RegexOptions.IgnoreCase)
            While m.Success
                Dim args As New List(Of String)
                Dim depth = 0, start = m.Index + m.Length, i = start
                Do
                    Dim c = text(i)
                    If c = "("c Then depth += 1
                    If c = ")"c AndAlso depth = 0 OrElse c = ","c AndAlso depth = 0 Then
                        args.Add(text.Substring(start, i - start))
                        start = i + 1
                        If c = ")"c Then Exit Do
                    ElseIf c = ")"c Then
                        depth -= 1
                    End If
                    i += 1
                Loop
                Dim replacement = build(args.ToArray())
                text = text.Substring(0, m.Index) & replacement & text.Substring(i + 1)
                m = Regex.Match(text, "\b" & name & "\s*\(", RegexOptions.IgnoreCase)
            End While
            Return text
        End Function
    End Class

End Namespace
