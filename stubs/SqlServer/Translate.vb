' Stand-in for SQL Server, for running BeautyParlor here: turns the few T-SQL forms that the
' program sends into what MariaDB takes; everything else is handed on to MariaDB as it is.
Imports System.Text.RegularExpressions

Public Class Statement
    Public Kind As String        ' "sql", "use" (database in Db) or "noop"
    Public Sql As String
    Public Db As String
End Class

Module Translate
    Private ReadOnly Literal As New Regex("'(?:[^']|'')*'")
    Private ReadOnly Placeholder As New Regex("\x01(\d+)\x02")
    Private Const Opt As RegexOptions = RegexOptions.IgnoreCase Or RegexOptions.Singleline

    Function ToMaria(tsql As String) As Statement
        ' String literals are set aside so that nothing below touches their text.
        Dim lits As New List(Of String)
        Dim s = Literal.Replace(tsql, Function(m)
                                          lits.Add(m.Value)
                                          Return ChrW(1) & (lits.Count - 1) & ChrW(2)
                                      End Function)

        ' USE db: run on MariaDB, and the client is told of the new database.
        Dim m1 = Regex.Match(s, "^\s*USE\s+\[?(\w+)\]?\s*;?\s*$", Opt)
        If m1.Success Then Return New Statement With {.Kind = "use", .Db = m1.Groups(1).Value}

        ' Logins, users and roles: MariaDB runs everything as one user, nothing to do.
        If Regex.IsMatch(s, "^\s*(CREATE\s+LOGIN\b|CREATE\s+USER\b|(EXEC(UTE)?\s+)?sp_addrolemember\b)", Opt) Then
            Return New Statement With {.Kind = "noop"}
        End If

        ' A schema is a database in MariaDB: Schema.Table resolves as database.table.
        s = Regex.Replace(s, "^\s*CREATE\s+SCHEMA\s+\[?(\w+)\]?(\s+AUTHORIZATION\s+\[?\w+\]?)?", "CREATE DATABASE $1", Opt)
        ' IDENTITY and IDENTITY(seed, step) columns
        s = Regex.Replace(s, "\bIDENTITY\b(\s*\(\s*\d+\s*,\s*\d+\s*\))?", "AUTO_INCREMENT", Opt)
        s = Regex.Replace(s, "\bgetdate\s*\(\s*\)", "now()", Opt)
        ' sysdatabases (name = database name) from information_schema
        s = Regex.Replace(s, "\b(master\.(dbo)?\.)?sysdatabases\b",
                          "(select schema_name as name from information_schema.schemata) as sysdatabases", Opt)
        ' String concatenation with + ('%' + @p + '%'): CONCAT, when a string literal takes part.
        s = Regex.Replace(s, "(?:\x01\d+\x02|@\w+)(?:\s*\+\s*(?:\x01\d+\x02|@\w+))+",
                          Function(m)
                              If Not m.Value.Contains(ChrW(1)) Then Return m.Value
                              Return "CONCAT(" & String.Join(", ", m.Value.Split("+"c).Select(Function(p) p.Trim())) & ")"
                          End Function)

        s = Placeholder.Replace(s, Function(m) lits(CInt(m.Groups(1).Value)))
        Return New Statement With {.Kind = "sql", .Sql = s}
    End Function
End Module
