' Stands in for the Jet 4.0 SQL dialect: turns the Jet SQL the program writes into SQLite SQL.
' TOP n becomes LIMIT n; in CREATE and ALTER TABLE, AUTOINCREMENT PRIMARY KEY becomes SQLite's
' auto-number key, MEMO and TEXT(n) become text compared without regard to case (as Jet compares),
' BIT and YESNO become Yes/No columns that read back as Boolean and hold False where they are
' not set or set to Null, and
' OLEOBJECT becomes BLOB; every ? and @Name placeholder becomes a positional ?.
Imports System.Text.RegularExpressions

Namespace Global.System.Data.OleDb

    Friend Module JetSql

        ' Quoted text and bracketed names are set aside first, so nothing inside them is rewritten.
        Private ReadOnly QuotedPattern As New Regex("'(?:[^']|'')*'|""(?:[^""]|"""")*""|\[[^\]]*\]")
        Private ReadOnly QuotedMarkerPattern As New Regex(ChrW(1) & "(\d+)" & ChrW(1))
        Private ReadOnly PlaceholderPattern As New Regex("\?|@\w+")
        Private ReadOnly TopPattern As New Regex("^(\s*SELECT\s+(?:DISTINCT\s+)?)TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
        Private ReadOnly TableDefinitionPattern As New Regex("^\s*(CREATE|ALTER)\s+TABLE\b", RegexOptions.IgnoreCase)
        Private ReadOnly JetTypePattern As New Regex("\bAUTOINCREMENT\s+PRIMARY\s+KEY\b|\b(MEMO|TEXT|BIT|YESNO|OLEOBJECT)\b(\s*\(\s*\d+\s*\))?", RegexOptions.IgnoreCase)

        Friend Function Translate(ByVal jetSql As String, ByRef placeholderCount As Integer) As String
            Dim quoted As New List(Of String)
            Dim sql As String
            Dim top As Match
            Dim count As Integer = 0

            sql = QuotedPattern.Replace(jetSql, Function(literal As Match)
                                                    quoted.Add(literal.Value)
                                                    Return ChrW(1) & (quoted.Count - 1) & ChrW(1)
                                                End Function)

            sql = PlaceholderPattern.Replace(sql, Function(placeholder As Match)
                                                      count += 1
                                                      Return "?"
                                                  End Function)
            placeholderCount = count

            top = TopPattern.Match(sql)
            If top.Success Then
                sql = top.Groups(1).Value & sql.Substring(top.Length).TrimEnd().TrimEnd(";"c) & " LIMIT " & top.Groups(2).Value
            End If

            If TableDefinitionPattern.IsMatch(sql) Then
                sql = JetTypePattern.Replace(sql, AddressOf ToSqliteType)
            End If

            Return QuotedMarkerPattern.Replace(sql, Function(marker As Match) quoted(CInt(marker.Groups(1).Value)))
        End Function

        Private Function ToSqliteType(ByVal jetType As Match) As String
            Select Case jetType.Groups(1).Value.ToUpperInvariant()
                Case ""
                    Return "INTEGER PRIMARY KEY AUTOINCREMENT"
                Case "MEMO"
                    Return "TEXT COLLATE NOCASE"
                Case "TEXT"
                    Return "TEXT" & jetType.Groups(2).Value & " COLLATE NOCASE"
                Case "BIT", "YESNO"
                    Return "BIT NOT NULL ON CONFLICT REPLACE DEFAULT 0"
                Case Else
                    Return "BLOB"
            End Select
        End Function

    End Module

End Namespace
