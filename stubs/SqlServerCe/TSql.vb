' Part of the SQL Server stand-ins (stubs/SqlServerCe, shared with stubs/SqlServer): turns the T-SQL
' that LorneVio sends into SQLite's dialect where the two differ. Bracketed names, CASE, LIKE and
' joins are the same in both; what differs is handled here.
Imports System.Text.RegularExpressions

Public Module TSql

    ' INFORMATION_SCHEMA views, made from SQLite's own table list and column info.
    Private Const ColumnsView As String =
        "(SELECT m.name || '' AS TABLE_NAME, p.name || '' AS COLUMN_NAME, p.cid + 1 AS ORDINAL_POSITION, " &
        "lower(trim(CASE WHEN instr(p.type, '(') > 0 THEN substr(p.type, 1, instr(p.type, '(') - 1) ELSE p.type END)) AS DATA_TYPE, " &
        "CASE WHEN p.type LIKE '%char(%' THEN CAST(substr(p.type, instr(p.type, '(') + 1) AS INTEGER) END AS CHARACTER_MAXIMUM_LENGTH, " &
        "CASE WHEN p.""notnull"" OR p.pk THEN 'NO' ELSE 'YES' END AS IS_NULLABLE " &
        "FROM sqlite_master m JOIN pragma_table_info(m.name) p WHERE m.type = 'table')"
    Private Const KeysView As String =
        "(SELECT m.name || '' AS TABLE_NAME, p.name || '' AS COLUMN_NAME FROM sqlite_master m JOIN pragma_table_info(m.name) p " &
        "WHERE m.type = 'table' AND p.pk > 0)"
    Private Const TablesView As String =
        "(SELECT name || '' AS TABLE_NAME, 'BASE TABLE' AS TABLE_TYPE FROM sqlite_master WHERE type = 'table')"

    Public Function Translate(ByVal sql As String) As String
        ' SELECT TOP n ... becomes SELECT ... LIMIT n.
        Dim top As Match = Regex.Match(sql, "^\s*SELECT\s+TOP\s*\(?\s*(\d+)\s*\)?\s", RegexOptions.IgnoreCase)
        If top.Success Then sql = "SELECT " & sql.Substring(top.Length) & " LIMIT " & top.Groups(1).Value
        ' Date literals as '2026-03-01  11:59:59 PM' become '2026-03-01 23:59:59', the form DTS is
        ' stored in, so they compare as dates do.
        sql = Regex.Replace(sql, "'(\d{4}-\d{2}-\d{2})\s+(\d{1,2}):(\d{2}):(\d{2})\s*([AP]M)'",
            Function(m) String.Format("'{0} {1:00}:{2}:{3}'", m.Groups(1).Value,
                CInt(m.Groups(2).Value) Mod 12 + If(m.Groups(5).Value.ToUpper = "PM", 12, 0), m.Groups(3).Value, m.Groups(4).Value),
            RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "INFORMATION_SCHEMA\.COLUMNS", ColumnsView, RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "INFORMATION_SCHEMA\.KEY_COLUMN_USAGE", KeysView, RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "INFORMATION_SCHEMA\.TABLES", TablesView, RegexOptions.IgnoreCase)
        sql = Regex.Replace(sql, "GETDATE\(\)", "datetime('now', 'localtime')", RegexOptions.IgnoreCase)
        ' Text compares without regard to case, as SQL Server's default collation does.
        If Regex.IsMatch(sql, "^\s*(CREATE|ALTER)\s+TABLE", RegexOptions.IgnoreCase) Then
            sql = Regex.Replace(sql, "(N?VARCHAR\s*\(\s*\d+\s*\))", "$1 COLLATE NOCASE", RegexOptions.IgnoreCase)
        End If
        Return sql
    End Function

    ' (Each column is an expression, so that no reader asks SQLite for a source column's metadata.)

    ' Values are stored as SQLite keeps them; a date as text in the form the literals above take.
    Public Function Value(ByVal v As Object) As Object
        If TypeOf v Is Date Then Return CDate(v).ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        If TypeOf v Is Decimal Then Return CDbl(v)
        Return v
    End Function

End Module
