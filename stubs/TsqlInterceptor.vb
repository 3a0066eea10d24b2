' Stand-in for SQL Server: a MySql.Data command interceptor, named in the connection string's
' commandinterceptors option, that maps the two SQL Server forms the program sends, ISNULL(a,b)
' and CONVERT(varchar(n),x,112), onto MariaDB's and runs the result on the same connection.
Imports System.Data
Imports System.Text.RegularExpressions
Imports MySql.Data.MySqlClient

Public Class TsqlInterceptor
    Inherits BaseCommandInterceptor

    Public Overrides Function ExecuteReader(ByVal sql As String, ByVal behavior As CommandBehavior, ByRef returnValue As MySqlDataReader) As Boolean
        Dim mapped As String = Regex.Replace(sql, "\bisnull\s*\(", "ifnull(", RegexOptions.IgnoreCase)
        mapped = Regex.Replace(mapped, "\bconvert\s*\(\s*varchar\s*\(\s*\d+\s*\)\s*,\s*([^,()]+?)\s*,\s*112\s*\)", "date_format($1,'%Y%m%d')", RegexOptions.IgnoreCase)
        If mapped = sql Then Return False
        returnValue = New MySqlCommand(mapped, ActiveConnection).ExecuteReader(behavior)
        Return True
    End Function
End Class
