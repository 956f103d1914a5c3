' Stand-in for the Jet database engine itself: Jet connection strings and paths, the Jet SQL
' dialect translated for SQLite, and the statements run on SQLite through Mono.Data.Sqlite.
' Shared by the OleDb, dao and ADOX stand-ins. The .mdb file is an SQLite database file.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Sq = Mono.Data.Sqlite

Namespace JetStandIn

    Friend Module Jet

        Private ReadOnly DateForms As String() = {
            "yyyy/M/d", "yyyy/M/d H:m", "yyyy/M/d H:m:s", "yyyy-M-d", "yyyy-M-d H:m", "yyyy-M-d H:m:s",
            "M/d/yyyy", "M/d/yyyy H:m", "M/d/yyyy H:m:s", "M/d/yyyy h:m:s tt", "M/d/yyyy h:m tt"}
        Private ReadOnly Canon As New Regex("^\d{4}-\d{2}-\d{2}( \d{2}:\d{2}:\d{2})?$")
        Friend Const Mismatch As String = "抽出条件でデータ型が一致しません。"

        ' ---- connection strings and paths ----

        ' Key=value pairs separated by ";"; a value may be quoted and then hold ";".
        Function ParseConnStr(s As String) As Dictionary(Of String, String)
            Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Dim i = 0
            s = If(s, "")
            While i < s.Length
                Dim eq = s.IndexOf("="c, i)
                If eq < 0 Then Exit While
                Dim key = s.Substring(i, eq - i).Trim(" "c, ";"c)
                Dim j = eq + 1
                While j < s.Length AndAlso s(j) = " "c : j += 1 : End While
                Dim val As String
                If j < s.Length AndAlso (s(j) = """"c OrElse s(j) = "'"c) Then
                    Dim q = s.IndexOf(s(j), j + 1)
                    If q < 0 Then q = s.Length
                    val = s.Substring(j + 1, q - j - 1)
                    i = s.IndexOf(";"c, Math.Min(q, s.Length))
                    If i < 0 Then i = s.Length
                Else
                    Dim sc = s.IndexOf(";"c, j)
                    If sc < 0 Then sc = s.Length
                    val = s.Substring(j, sc - j).Trim()
                    i = sc
                End If
                i += 1
                If key <> "" Then d(key) = val
            End While
            Return d
        End Function

        Function DataSource(connStr As String) As String
            Dim d = ParseConnStr(connStr)
            If d.ContainsKey("Data Source") Then Return d("Data Source")
            Return If(connStr, "").Trim()   ' dao passes the bare path
        End Function

        Function IsExcel(connStr As String) As Boolean
            Dim d = ParseConnStr(connStr)
            Return d.ContainsKey("Extended Properties") AndAlso
                d("Extended Properties").IndexOf("Excel", StringComparison.OrdinalIgnoreCase) >= 0
        End Function

        ' "\" becomes "/"; each part that does not exist as spelt is matched case-insensitively.
        Function ResolvePath(p As String) As String
            p = If(p, "").Trim().Replace("\"c, "/"c)
            If p = "" OrElse File.Exists(p) OrElse Directory.Exists(p) Then Return p
            Dim parts = p.Split("/"c)
            Dim cur = If(p.StartsWith("/"), "/", "")
            Dim found = True
            For Each part In parts
                If part = "" Then Continue For
                Dim nxt = If(cur = "", part, Path.Combine(cur, part))
                If found AndAlso Not File.Exists(nxt) AndAlso Not Directory.Exists(nxt) Then
                    found = False
                    Try
                        For Each e In Directory.GetFileSystemEntries(If(cur = "", ".", cur))
                            If String.Equals(Path.GetFileName(e), part, StringComparison.OrdinalIgnoreCase) Then
                                nxt = If(cur = "", Path.GetFileName(e), Path.Combine(cur, Path.GetFileName(e)))
                                found = True
                                Exit For
                            End If
                        Next
                    Catch
                    End Try
                End If
                cur = nxt
            Next
            Return cur
        End Function

        Function MissingFile(given As String) As Exception
            Return New FileNotFoundException("Could not find file '" & given & "'.", given)
        End Function

        ' Opens the SQLite file for one operation; the caller closes it at once (no idle locks).
        Function OpenDb(given As String) As Sq.SqliteConnection
            Dim p = ResolvePath(given)
            If Not File.Exists(p) Then Throw MissingFile(given)
            Return OpenFile(p)
        End Function

        Function OpenFile(p As String) As Sq.SqliteConnection
            Dim c As New Sq.SqliteConnection("Data Source=" & p & ";Version=3")
            c.Open()
            Return c
        End Function

        ' ---- errors ----

        Function Wrap(ex As Exception) As Exception
            If TypeOf ex Is FileNotFoundException OrElse ex.Message = Mismatch Then Return ex
            Dim m = Regex.Match(ex.Message, "no such table: (?:main\.)?(\S+)")
            If m.Success Then Return New Exception("入力テーブルまたはクエリ '" & m.Groups(1).Value & "' が見つかりません。", ex)
            Dim msg = ex.Message.Replace("見つかりません", "ありません").Replace("Could not find file", "Cannot open file")
            Return New Exception(msg.Replace("SQLite error" & vbCrLf, "").Replace("SQLite error" & vbLf, ""), ex)
        End Function

        ' ---- dates ----

        Function ParseDate(s As String, ByRef d As DateTime) As Boolean
            ' Only the listed forms are accepted, so a date written with a month name, such as
            ' #April 1, 2024#, is a type mismatch here, while Jet reads it as a date.
            Return DateTime.TryParseExact(s.Trim(), DateForms, CultureInfo.InvariantCulture, DateTimeStyles.None, d)
        End Function

        ''' <summary>
        ''' Dates are stored as fixed-width text here, not as Jet's numeric date values. Comparisons
        ''' on DateTime columns are therefore text comparisons, which keep date order only because
        ''' every value has this exact width.
        ''' </summary>
        Function CanonText(d As DateTime) As String
            Return d.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        Function Quote(s As String) As String
            Return "'" & s.Replace("'", "''") & "'"
        End Function

        ' ---- SQL translation ----

        ' The statement with every '...' literal replaced by \u0001n\u0002; lits holds the bodies.
        Function Skeleton(sql As String, lits As List(Of String)) As String
            Dim sb As New StringBuilder
            Dim i = 0
            While i < sql.Length
                Dim ch = sql(i)
                If ch = "'"c Then
                    Dim body As New StringBuilder
                    i += 1
                    While i < sql.Length
                        If sql(i) = "'"c Then
                            If i + 1 < sql.Length AndAlso sql(i + 1) = "'"c Then
                                body.Append("'"c) : i += 2 : Continue While
                            End If
                            Exit While
                        End If
                        body.Append(sql(i)) : i += 1
                    End While
                    i += 1
                    sb.Append(ChrW(1)).Append(lits.Count).Append(ChrW(2))
                    lits.Add(body.ToString())
                ElseIf ch = "["c Then
                    Dim e = sql.IndexOf("]"c, i)
                    If e < 0 Then e = sql.Length - 1
                    sb.Append(sql, i, e - i + 1) : i = e + 1
                Else
                    sb.Append(ch) : i += 1
                End If
            End While
            Return sb.ToString()
        End Function

        Function Unskeleton(sk As String, lits As List(Of String)) As String
            Return Regex.Replace(sk, ChrW(1) & "(\d+)" & ChrW(2), Function(m) Quote(lits(CInt(m.Groups(1).Value))))
        End Function

        ' Splits a list at top-level commas (outside parentheses; literals are already opaque).
        Function SplitList(s As String) As List(Of String)
            Dim r As New List(Of String)
            Dim depth = 0, start = 0
            For i = 0 To s.Length - 1
                If s(i) = "("c Then depth += 1
                If s(i) = ")"c Then depth -= 1
                If s(i) = ","c AndAlso depth = 0 Then r.Add(s.Substring(start, i - start).Trim()) : start = i + 1
            Next
            r.Add(s.Substring(start).Trim())
            Return r
        End Function

        ' MEI.[起票日] -> 起票日
        Function BareName(s As String) As String
            s = s.Replace("[", "").Replace("]", "").Trim()
            Return s.Substring(s.LastIndexOf("."c) + 1).Trim()
        End Function

        Private ReadOnly InsertRx As New Regex("^\s*INSERT\s+INTO\s+(\[[^\]]+\]|[^\s(]+)\s*\((.*?)\)\s*VALUES\s*\((.*)\)\s*;?\s*$",
                                               RegexOptions.IgnoreCase Or RegexOptions.Singleline)
        Private ReadOnly IndexRx As New Regex("^\s*CREATE\s+(UNIQUE\s+)?INDEX\s+(\[[^\]]+\]|[^\s\[]+)\s+ON\s+(\[[^\]]+\]|[^\s(]+)\s*(\(.*\))\s*(WITH\s+PRIMARY\s*)?;?\s*$",
                                              RegexOptions.IgnoreCase Or RegexOptions.Singleline)

        ' Jet SQL -> SQLite SQL. conn (may be Nothing) is used to learn the DateTime columns.
        Function Translate(sql As String, conn As Sq.SqliteConnection, ByRef nParams As Integer) As String
            Dim lits As New List(Of String)
            Dim sk = Skeleton(sql, lits)
            ' #date# literals
            sk = Regex.Replace(sk, "#([^#]*)#",
                Function(m)
                    Dim d As DateTime
                    If Not ParseDate(m.Groups(1).Value, d) Then Throw New Exception(Mismatch)
                    lits.Add(CanonText(d))
                    Return ChrW(1) & (lits.Count - 1).ToString() & ChrW(2)
                End Function)
            ' ? positional parameters
            Dim n = 0
            sk = Regex.Replace(sk, "\?", Function(m)
                                             n += 1
                                             Return "@p" & n.ToString()
                                         End Function)
            nParams = n
            sk = Regex.Replace(sk, "^\s*DELETE\s+\*\s+FROM\b", "DELETE FROM", RegexOptions.IgnoreCase)
            ' Jet index names are per table, SQLite's per database; WITH PRIMARY has no SQLite form.
            Dim im = IndexRx.Match(sk)
            If im.Success Then
                Dim tbl = BareName(im.Groups(3).Value)
                sk = "CREATE " & im.Groups(1).Value & "INDEX [" & tbl & "_" & BareName(im.Groups(2).Value) & "] ON " &
                     im.Groups(3).Value & " " & im.Groups(4).Value
            End If
            ' quoted dates bound for DateTime columns
            If conn IsNot Nothing AndAlso lits.Exists(Function(l) Regex.IsMatch(l, "^\s*\d{1,4}[/-]\d{1,2}[/-]\d{1,4}")) Then
                NormaliseQuotedDates(sk, lits, conn)
            End If
            Return Unskeleton(sk, lits)
        End Function

        Private Sub NormaliseQuotedDates(sk As String, lits As List(Of String), conn As Sq.SqliteConnection)
            Dim dtCols As New HashSet(Of String)(StringComparer.OrdinalIgnoreCase)
            For Each m As Match In Regex.Matches(sk, "\b(?:FROM|JOIN|UPDATE|INTO)\s+(\[[^\]]+\]|[^\s,();\[]+)", RegexOptions.IgnoreCase)
                For Each c In DateTimeColumns(conn, BareName(m.Groups(1).Value))
                    dtCols.Add(c)
                Next
            Next
            If dtCols.Count = 0 Then Return
            Dim fix = Sub(idx As Integer)
                          Dim d As DateTime
                          If ParseDate(lits(idx), d) Then lits(idx) = CanonText(d) Else Throw New Exception(Mismatch)
                      End Sub
            Dim lit As New Regex("^" & ChrW(1) & "(\d+)" & ChrW(2) & "$")
            Dim ins = InsertRx.Match(sk)
            If ins.Success Then
                Dim cols = SplitList(ins.Groups(2).Value), vals = SplitList(ins.Groups(3).Value)
                For k = 0 To Math.Min(cols.Count, vals.Count) - 1
                    Dim lm = lit.Match(vals(k))
                    If lm.Success AndAlso dtCols.Contains(BareName(cols(k))) Then fix(CInt(lm.Groups(1).Value))
                Next
            End If
            ' A quoted date is turned into a date only as an INSERT value for a DateTime column or
            ' directly after a comparison operator that follows such a column. Elsewhere, such as
            ' in BETWEEN, IN or with the literal on the left, it stays text here, whereas Jet
            ' converts it in any comparison with a date field.
            For Each m As Match In Regex.Matches(sk, "(\[[^\]]+\]|[\w.]+)\s*(?:=|<>|<=|>=|<|>)\s*" & ChrW(1) & "(\d+)" & ChrW(2))
                If dtCols.Contains(BareName(m.Groups(1).Value)) Then fix(CInt(m.Groups(2).Value))
            Next
        End Sub

        Function DateTimeColumns(conn As Sq.SqliteConnection, table As String) As List(Of String)
            Dim r As New List(Of String)
            Using cmd As New Sq.SqliteCommand("PRAGMA table_info(" & Quote(table) & ")", conn)
                Using rd = cmd.ExecuteReader()
                    While rd.Read()
                        If String.Equals(CStr(rd("type")).Trim(), "DateTime", StringComparison.OrdinalIgnoreCase) Then r.Add(CStr(rd("name")))
                    End While
                End Using
            End Using
            Return r
        End Function

        ' ---- running statements ----

        Private Function Prepare(c As Sq.SqliteConnection, sql As String, params As IList(Of Object)) As Sq.SqliteCommand
            Dim n As Integer
            Dim cmd As New Sq.SqliteCommand(Translate(sql, c, n), c)
            For k = 1 To n
                ' Missing parameter values are bound as null here, while OleDb with Jet throws "No
                ' value given for one or more required parameters."
                Dim v As Object = If(params IsNot Nothing AndAlso k <= params.Count, params(k - 1), Nothing)
                If v Is Nothing Then v = DBNull.Value
                If TypeOf v Is DateTime Then v = CanonText(CDate(v))
                cmd.Parameters.Add(New Sq.SqliteParameter("@p" & k.ToString(), v))
            Next
            Return cmd
        End Function

        Function RunNonQuery(dbPath As String, sql As String, params As IList(Of Object)) As Integer
            Dim c As Sq.SqliteConnection = Nothing
            Try
                c = OpenDb(dbPath)
                Using cmd = Prepare(c, sql, params)
                    Return cmd.ExecuteNonQuery()
                End Using
            Catch ex As Exception
                Throw Wrap(ex)
            Finally
                If c IsNot Nothing Then c.Close() : c.Dispose()
            End Try
        End Function

        ' Reads the whole result and closes the file at once, so writes while a reader is open work.
        Function RunQuery(dbPath As String, sql As String, params As IList(Of Object), ByRef names As String()) As List(Of Object())
            Dim c As Sq.SqliteConnection = Nothing
            Dim rows As New List(Of Object())
            Try
                c = OpenDb(dbPath)
                Using cmd = Prepare(c, sql, params)
                    Using rd = cmd.ExecuteReader()
                        Dim n = rd.FieldCount
                        names = New String(n - 1) {}
                        Dim types(n - 1) As String
                        For k = 0 To n - 1
                            names(k) = rd.GetName(k)
                            types(k) = If(rd.GetDataTypeName(k), "").ToLowerInvariant()
                        Next
                        While rd.Read()
                            Dim row(n - 1) As Object
                            For k = 0 To n - 1
                                row(k) = Cell(rd, k, types(k))
                            Next
                            rows.Add(row)
                        End While
                    End Using
                End Using
            Catch ex As Exception
                Throw Wrap(ex)
            Finally
                If c IsNot Nothing Then c.Close() : c.Dispose()
            End Try
            Return rows
        End Function

        Private Function Cell(rd As Sq.SqliteDataReader, k As Integer, declared As String) As Object
            If rd.IsDBNull(k) Then Return DBNull.Value
            Dim v As Object
            Try
                v = rd.GetValue(k)
            Catch ex As FormatException
                v = rd.GetString(k)   ' non-ISO text in a DateTime column
            End Try
            ' In a column with no declared type, such as an expression, text in the stored date
            ' form comes back as a Date here, whereas Jet gives the expression's own type.
            If TypeOf v Is String AndAlso (declared = "" OrElse declared.StartsWith("date")) Then
                Dim d As DateTime
                If (declared <> "" OrElse Canon.IsMatch(CStr(v))) AndAlso ParseDate(CStr(v), d) Then Return d
            ElseIf TypeOf v Is Short OrElse TypeOf v Is Byte Then
                ' Integer results are widened or narrowed to Integer here. OleDb with Jet gives
                ' Int16 for an Integer column and Byte for a Byte column, and it fixes the type
                ' per column, while here a value outside the Integer range stays Long, so the type
                ' can differ from row to row.
                Return CInt(v)
            ElseIf TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then
                Return CInt(v)
            End If
            Return v
        End Function

    End Module

End Namespace
