' Stands in for SQL Server's T-SQL dialect: rewrites the module's statements, written for SQL
' Server, into what MariaDB parses with the same meaning. Only the forms the module uses.
' Text inside string literals is never changed.
' The catalog needs no rewrite: sys.objects, sys.columns, sys.databases, sys.syscolumns,
' sysobjects and syscomments are views (stubs/db/catalog.sql).
Imports System.Text.RegularExpressions

Public Module SqlTranslate

    Private ReadOnly rxLiteral As New Regex("('(?:[^']|'')*')")
    Private ReadOnly rxDdl As New Regex("^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase)

    Public Function ToMariaDb(ByVal strSQL As String) As String
        If strSQL Is Nothing Then Return strSQL
        Dim bDdl As Boolean = rxDdl.IsMatch(strSQL)
        ' Split keeps the literals (the captured group) at the odd positions.
        Dim parts As String() = rxLiteral.Split(strSQL)
        For i As Integer = 0 To parts.Length - 1 Step 2
            If bDdl Then parts(i) = Ddl(parts(i))
            parts(i) = Code(parts(i))
        Next
        Return String.Join("", parts)
    End Function

    ' CREATE TABLE [dbo].[t] ([c] [type] NOT NULL CONSTRAINT [DF_x] DEFAULT ((0)), ...,
    ' CONSTRAINT [PK_t] PRIMARY KEY CLUSTERED ([c] ASC) ON [PRIMARY]) ON [PRIMARY]
    ' TEXTIMAGE_ON [PRIMARY], and ALTER TABLE t ADD c type ...
    Private Function Ddl(ByVal s As String) As String
        s = Regex.Replace(s, "\[dbo\]\.", "", RegexOptions.IgnoreCase)
        ' A named default constraint becomes a plain column default.
        s = Regex.Replace(s, "CONSTRAINT\s+\[[^\]]*\]\s+DEFAULT", "DEFAULT", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\b(NON)?CLUSTERED\b", "", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\b(TEXTIMAGE_)?ON\s+\[PRIMARY\]", "", RegexOptions.IgnoreCase)
        ' [column] [type]: the type loses its brackets.
        s = Regex.Replace(s, "\[(\w+)\]\s+\[(\w+)\]", "`$1` $2")
        s = Regex.Replace(s, "\bn?varchar\s*\(\s*max\s*\)", "longtext", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "\bnvarchar\b", "varchar", RegexOptions.IgnoreCase)
        s = Regex.Replace(s, "(?<![`\w])money\b", "decimal(19,4)", RegexOptions.IgnoreCase)
        ' [timestamp] (rowversion) stays timestamp: with the NULL that follows it in the module's
        ' script it is a nullable column defaulting to NULL, so inserts may leave it out or set
        ' it to NULL.
        Return s
    End Function

    Private Function Code(ByVal s As String) As String
        s = Regex.Replace(s, "\[([^\[\]]+)\]", "`$1`")
        ' SQL Server reads "3ORDER BY" as 3 ORDER BY; MariaDB would read 3ORDER as a name.
        s = Regex.Replace(s, "(?<=\d)(?=ORDER\s+BY\b)", " ", RegexOptions.IgnoreCase)
        ' MariaDB's INFORMATION_SCHEMA lists every database; SQL Server's only the current one.
        s = Regex.Replace(s, "\bINFORMATION_SCHEMA\.(TABLES|COLUMNS)\b",
                          "(SELECT * FROM INFORMATION_SCHEMA.$1 WHERE TABLE_SCHEMA = DATABASE()) AS $1",
                          RegexOptions.IgnoreCase)
        Return s
    End Function

End Module
