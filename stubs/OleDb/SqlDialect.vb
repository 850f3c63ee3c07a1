' Stand-in helper shared by the OleDb and WWS SQL Server stand-ins: the program's T-SQL/JET as SQLite.
Namespace Global
    Friend Module SqlDialect
        ' T-SQL's ISNULL(a, b) is SQLite's IFNULL(a, b).
        Function ToSqlite(sql As String) As String
            Return Text.RegularExpressions.Regex.Replace(sql, "\bISNULL\s*\(", "IFNULL(", Text.RegularExpressions.RegexOptions.IgnoreCase)
        End Function
    End Module
End Namespace
