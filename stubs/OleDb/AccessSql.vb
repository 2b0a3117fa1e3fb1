' Part of the stand-in for the Access engine (System.Data.OleDb): turns the Access SQL that the
' program sends into SQLite's. Quoted text is left as it is; in the rest, "#date#" becomes a
' quoted ISO date (the form Now() stores), "&" and a "+" next to quoted text join strings
' ("||"), Now() is the local time, Left(s,n) is substr(s,1,n), "select top n" ends in
' "limit n", Access's "int identity(1,1) primary key" is SQLite's autoincrement key, and
' @@IDENTITY is the key that the connection's last insert gave.
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Friend Module AccessSql

        Function ToSqlite(ByVal sql As String) As String
            ' Even parts are SQL, odd parts the '...' literals between them.
            Dim Parts As String() = Regex.Split(sql, "('(?:[^']|'')*')")
            For I As Integer = 0 To Parts.Length - 1 Step 2
                Dim Part As String = Parts(I)
                Part = Regex.Replace(Part, "#([^#]*)#", Function(M) "'" & Date.Parse(M.Groups(1).Value, Globalization.CultureInfo.InvariantCulture).ToString("yyyy-MM-dd HH:mm:ss") & "'")
                Part = Part.Replace("&", "||")
                Part = Regex.Replace(Part, "\bnow\s*\(\s*\)", "(datetime('now','localtime'))", RegexOptions.IgnoreCase)
                Part = Regex.Replace(Part, "@@identity\b", "last_insert_rowid()", RegexOptions.IgnoreCase)
                Part = Regex.Replace(Part, "\bint\s+identity\s*\(\s*1\s*,\s*1\s*\)\s*primary\s+key", "integer primary key autoincrement", RegexOptions.IgnoreCase)
                If I > 0 Then Part = Regex.Replace(Part, "^(\s*)\+", "$1||")
                If I < Parts.Length - 1 Then Part = Regex.Replace(Part, "\+(\s*)$", "||$1")
                Parts(I) = Part
            Next
            sql = String.Concat(Parts)

            Dim LeftName As New Regex("\bleft\s*\(", RegexOptions.IgnoreCase)
            Dim LeftCall As Match = LeftName.Match(sql)
            Do While LeftCall.Success
                If sql.Substring(0, LeftCall.Index).Split("'"c).Length Mod 2 = 1 Then
                    ' The last comma at the call's own depth comes before n.
                    Dim Depth As Integer = 0, Quoted As Boolean = False, Comma As Integer = -1
                    For At As Integer = LeftCall.Index + LeftCall.Length To sql.Length - 1
                        Dim C As Char = sql(At)
                        If C = "'"c Then Quoted = Not Quoted
                        If Quoted OrElse C = "'"c Then Continue For
                        If C = "(" Then Depth += 1
                        If C = ")" Then Depth -= 1
                        If C = "," AndAlso Depth = 0 Then Comma = At
                        If Depth < 0 Then Exit For
                    Next
                    If Comma > 0 Then sql = sql.Substring(0, LeftCall.Index) & "substr(" & sql.Substring(LeftCall.Index + LeftCall.Length, Comma - LeftCall.Index - LeftCall.Length) & ",1," & sql.Substring(Comma + 1)
                End If
                LeftCall = LeftName.Match(sql, LeftCall.Index + 1)
            Loop

            Dim Top As Match = Regex.Match(sql, "^(\s*select\s+(?:distinct\s+)?)top\s+(\d+)\s", RegexOptions.IgnoreCase)
            If Top.Success Then sql = Top.Groups(1).Value & sql.Substring(Top.Length).TrimEnd(" "c, ";"c) & " limit " & Top.Groups(2).Value
            Return sql
        End Function

    End Module

End Namespace
