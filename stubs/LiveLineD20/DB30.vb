' Stand-in for the outside LiveLineD20 framework: class DB30, the framework's database object (DLLObjects.DB
' and the second MIS database in frmPublish). It reaches MariaDB through MySqlConnector, and every command
' text passes through DB30.ToMariaDB, which turns the Access/SQL Server text the callers write into MariaDB text.

Namespace LiveLineD20

    Public Class DB30

        Private _ConnectionString As String
        Private _Connection As MySqlConnection

        Public Sub New(Optional ByVal connectionString As String = Nothing)
            Me.ConnectionString = connectionString
        End Sub

        ''' <summary>The connection string. "Allow Zero Datetime" is always switched off, because with it MySqlConnector
        ''' returns MySqlDateTime instead of DateTime and every date column the callers read would break.</summary>
        Public Property ConnectionString As String
            Get
                Return _ConnectionString
            End Get
            Set(ByVal value As String)
                If String.IsNullOrEmpty(value) Then _ConnectionString = value : Exit Property
                Dim b As New MySqlConnectionStringBuilder(value)
                b.AllowZeroDateTime = False
                _ConnectionString = b.ConnectionString
            End Set
        End Property

        ''' <summary>Opens the connection; False (and the error shown) when it cannot. Sets DLLObjects._DBConnection.</summary>
        Public Function Connect() As Boolean
            Try
                If _Connection IsNot Nothing Then _Connection.Dispose()
                _Connection = New MySqlConnection(_ConnectionString)
                DLLObjects._DBConnection = _Connection
                _Connection.Open()
                Return True
            Catch
                ShowError(Err)
                Return False
            End Try
        End Function

        Public Sub Close()
            If _Connection IsNot Nothing Then _Connection.Close()
        End Sub

        ''' <summary>The open connection, reopened when it was closed or broken.</summary>
        Private Function OpenConnection() As MySqlConnection
            If _Connection Is Nothing Then
                _Connection = New MySqlConnection(_ConnectionString)
                If DLLObjects._DBConnection Is Nothing Then DLLObjects._DBConnection = _Connection
            End If
            If _Connection.State <> ConnectionState.Open Then
                If _Connection.State <> ConnectionState.Closed Then _Connection.Close()
                _Connection.Open()
            End If
            Return _Connection
        End Function

        Private Function NewCommand(ByVal sql As String, ByVal conn As MySqlConnection, ByVal values As Object()) As MySqlCommand
            Dim cmd As New MySqlCommand(ToMariaDB(sql), conn)
            cmd.CommandTimeout = 300
            If values IsNot Nothing Then
                For i As Integer = 0 To values.Length - 1
                    cmd.Parameters.AddWithValue("@p" & i, If(values(i), DBNull.Value))
                Next
            End If
            Return cmd
        End Function

        Private Function Fill(ByVal sql As String, ByVal values As Object()) As DataTable
            Dim dt As New DataTable
            Using cmd As MySqlCommand = NewCommand(sql, OpenConnection(), values)
                Using da As New MySqlDataAdapter(cmd)
                    da.Fill(dt)
                End Using
            End Using
            Return dt
        End Function

        ''' <summary>Runs any statement; the rows of the first result set (an empty table for INSERT/UPDATE).
        ''' The Boolean is accepted and ignored.</summary>
        Public Function ExecuteQuery(ByVal sql As String, Optional ByVal flag As Boolean = False) As DataTable
            Return Fill(sql, Nothing)
        End Function

        Public Function LoadDataTable(ByVal sql As String) As DataTable
            Return Fill(sql, Nothing)
        End Function

        ''' <summary>Runs INSERT/UPDATE/DELETE (or a batch); the rows affected.</summary>
        Public Function Execute(ByVal sql As String) As Integer
            Using cmd As MySqlCommand = NewCommand(sql, OpenConnection(), Nothing)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>A forward-only reader on a connection of its own, closed when the caller closes the reader.</summary>
        Public Function LoadDataReader(ByVal sql As String) As DbDataReader
            Dim conn As New MySqlConnection(_ConnectionString)
            Try
                conn.Open()
                Return NewCommand(sql, conn, Nothing).ExecuteReader(CommandBehavior.CloseConnection)
            Catch
                conn.Dispose()
                Throw
            End Try
        End Function

        ''' <summary>Parameterised query: values bind to @p0, @p1, … in order.</summary>
        Public Function Query(ByVal sql As String, ByVal ParamArray values As Object()) As DataTable
            Return Fill(sql, values)
        End Function

        ''' <summary>Parameterised statement: values bind to @p0, @p1, … in order; the rows affected.</summary>
        Public Function Run(ByVal sql As String, ByVal ParamArray values As Object()) As Integer
            Using cmd As MySqlCommand = NewCommand(sql, OpenConnection(), values)
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ''' <summary>Parameterised single value (Nothing when no row).</summary>
        Public Function Scalar(ByVal sql As String, ByVal ParamArray values As Object()) As Object
            Using cmd As MySqlCommand = NewCommand(sql, OpenConnection(), values)
                Dim o As Object = cmd.ExecuteScalar()
                If IsDBNull(o) Then Return Nothing
                Return o
            End Using
        End Function

        ''' <summary>Filters and sorts in memory (DataView); a new table.</summary>
        Public Function FilterDataTable(ByVal table As DataTable, Optional ByVal filter As String = "", Optional ByVal sort As String = "") As DataTable
            If table Is Nothing Then Return Nothing
            Dim dv As New DataView(table)
            dv.RowFilter = If(filter, "")
            dv.Sort = If(sort, "")
            Return dv.ToTable()
        End Function

        ''' <summary>The database server's current date and time (NOW()). The argument is ignored.</summary>
        Public Function GetDateTime(Optional ByVal unused As Integer = 0) As DateTime
            Return CDate(Scalar("SELECT NOW()"))
        End Function

        Public ReadOnly Property System_Date As DateTime
            Get
                Return GetDateTime()
            End Get
        End Property

        Public Function GetRowCount(ByVal table As String, Optional ByVal whereClause As String = "") As Long
            Dim sql As String = "SELECT COUNT(*) FROM " & table
            If Not String.IsNullOrWhiteSpace(whereClause) Then sql &= " WHERE " & whereClause
            Return CLng(Scalar(sql))
        End Function

        ''' <summary>True when another row (key different from keyValue) already has value in field. An empty value
        ''' (an optional field left blank) is never a duplicate.</summary>
        Public Function CheckUnique(ByVal table As String, ByVal keyField As String, ByVal keyValue As Object, ByVal field As String, ByVal value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) OrElse value.ToString().Trim() = "" Then Return False
            Dim sql As String = "SELECT COUNT(*) FROM `" & table & "` WHERE `" & field & "`=@p0"
            Dim key As String = If(keyValue Is Nothing OrElse IsDBNull(keyValue), "", keyValue.ToString())
            If key = "" Then Return CLng(Scalar(sql, value)) > 0
            Return CLng(Scalar(sql & " AND `" & keyField & "`<>@p1", value, key)) > 0
        End Function

        ''' <summary>Fills the combo from sql when given, else from table; whereOrSort is a WHERE condition when it
        ''' holds a comparison, else an ORDER BY list.</summary>
        Public Sub PopulateCombo(ByVal combo As ComboBox, ByVal table As String, ByVal displayField As String, ByVal valueField As String,
                                 Optional ByVal whereOrSort As String = "", Optional ByVal sql As String = Nothing)
            If String.IsNullOrWhiteSpace(sql) Then
                sql = "SELECT DISTINCT " & displayField & If(String.Equals(displayField, valueField, StringComparison.OrdinalIgnoreCase), "", "," & valueField) & " FROM " & table
                If Not String.IsNullOrWhiteSpace(whereOrSort) Then
                    If Regex.IsMatch(whereOrSort, "[=<>]|\s(LIKE|IN|IS)\s", RegexOptions.IgnoreCase) Then sql &= " WHERE " & whereOrSort Else sql &= " ORDER BY " & whereOrSort
                End If
            End If
            Dim dt As DataTable = ExecuteQuery(sql)
            combo.DataSource = Nothing
            combo.DisplayMember = displayField
            combo.ValueMember = valueField
            combo.DataSource = dt
        End Sub

        ''' <summary>Writes title lines, the sub-heading, a header row and the rows as CSV. A bare file name goes
        ''' under the program folder's "Exported" folder. The flags are accepted and ignored. Returns the path.</summary>
        Public Function ExportCSV(ByVal table As DataTable, ByVal fileName As String, Optional ByVal title As String = "", Optional ByVal subHeading As String = "",
                                  Optional ByVal flag1 As Boolean = False, Optional ByVal flag2 As Boolean = False, Optional ByVal flag3 As Boolean = False) As String
            Dim path As String = fileName
            If Not IO.Path.IsPathRooted(path) Then
                For Each c As Char In IO.Path.GetInvalidFileNameChars()
                    path = path.Replace(c, "_"c)
                Next
                path = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Exported", path)
            End If
            Directory.CreateDirectory(IO.Path.GetDirectoryName(path))
            Dim sb As New StringBuilder
            For Each line As String In {title, subHeading}
                If Not String.IsNullOrEmpty(line) Then
                    For Each l As String In line.Replace(vbCrLf, vbLf).Split(ChrW(10))
                        sb.AppendLine(CsvCell(l))
                    Next
                End If
            Next
            Dim cells As New List(Of String)
            For Each col As DataColumn In table.Columns
                cells.Add(CsvCell(col.ColumnName))
            Next
            sb.AppendLine(String.Join(",", cells))
            For Each row As DataRow In table.Rows
                cells.Clear()
                For Each v As Object In row.ItemArray
                    If TypeOf v Is DateTime Then
                        cells.Add(CDate(v).ToString("dd MMM yyyy HH:mm:ss", CultureInfo.InvariantCulture))
                    Else
                        cells.Add(CsvCell(If(TypeOf v Is IFormattable, DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture), If(v Is Nothing, "", v.ToString()))))
                    End If
                Next
                sb.AppendLine(String.Join(",", cells))
            Next
            File.WriteAllText(path, sb.ToString())
            Return path
        End Function

        Private Shared Function CsvCell(ByVal s As String) As String
            If s Is Nothing Then Return ""
            If s.IndexOfAny(New Char() {","c, """"c, ChrW(10), ChrW(13)}) >= 0 Then Return """" & s.Replace("""", """""") & """"
            Return s
        End Function

#Region " Access / SQL Server text to MariaDB "

        Private Const M1 As Char = ChrW(1)
        Private Const M2 As Char = ChrW(2)
        Private Shared ReadOnly PlaceRx As New Regex(M1 & "(\d+)" & M2)
        Private Shared ReadOnly Months As String() = {"jan", "feb", "mar", "apr", "may", "jun", "jul", "aug", "sep", "oct", "nov", "dec"}

        ''' <summary>Rewrites Access / SQL Server SQL text into MariaDB text. Quoted literals and `identifiers`
        ''' are never rewritten except: dates written 'dd MMM yyyy[ HH:mm[:ss]]' / 'dd-MMM-yyyy HH:mm:ss'
        ''' (English or current-culture month names) and 'M/d/yyyy[ time]' (current culture) become
        ''' 'yyyy-MM-dd[ HH:mm:ss]', and literals after LIKE get * turned into %.</summary>
        Public Shared Function ToMariaDB(ByVal sql As String) As String
            If String.IsNullOrEmpty(sql) Then Return sql
            Dim lits As New List(Of String)   ' literal texts with their quotes; "final" ones are kept as they are
            Dim final As New HashSet(Of Integer)
            Dim code As New StringBuilder
            Dim n As Integer = sql.Length
            Dim i As Integer = 0
            ' 1. Split the text into code and placeholders for literals, `names`, [names] and #dates#.
            While i < n
                Dim c As Char = sql(i)
                Dim j As Integer
                If c = "'"c OrElse c = """"c Then
                    j = i + 1
                    While j < n
                        If sql(j) = c Then
                            If j + 1 < n AndAlso sql(j + 1) = c Then j += 2 : Continue While
                            Exit While
                        End If
                        j += 1
                    End While
                    If j >= n Then j = n - 1
                    code.Append(Place(lits, sql.Substring(i, j - i + 1)))
                    i = j + 1
                ElseIf c = "`"c Then
                    j = sql.IndexOf("`"c, i + 1)
                    If j < 0 Then j = n - 1
                    final.Add(lits.Count) : code.Append(Place(lits, sql.Substring(i, j - i + 1)))
                    i = j + 1
                ElseIf c = "["c AndAlso sql.IndexOf("]"c, i + 1) > i Then
                    j = sql.IndexOf("]"c, i + 1)
                    Dim name As String = sql.Substring(i + 1, j - i - 1).Replace("`", "")
                    If name.Equals("dbo", StringComparison.OrdinalIgnoreCase) AndAlso j + 1 < n AndAlso sql(j + 1) = "."c Then
                        i = j + 2
                    Else
                        final.Add(lits.Count) : code.Append(Place(lits, "`" & name & "`"))
                        i = j + 1
                    End If
                ElseIf c = "#"c Then
                    j = sql.IndexOf("#"c, i + 1)
                    Dim iso As String = Nothing
                    If j > i + 1 AndAlso j - i <= 40 Then iso = IsoDate(sql.Substring(i + 1, j - i - 1), True)
                    If iso IsNot Nothing Then
                        final.Add(lits.Count) : code.Append(Place(lits, "'" & iso & "'"))
                        i = j + 1
                    Else
                        code.Append(c) : i += 1
                    End If
                Else
                    code.Append(c) : i += 1
                End If
            End While

            ' 2. Rewrite the code around the placeholders.
            Dim s As String = code.ToString()
            Dim ic As RegexOptions = RegexOptions.IgnoreCase
            s = Regex.Replace(s, "(?<![\w.])dbo\.", "", ic)
            s = Regex.Replace(s, "\b(COUNT|SUM|MAX|MIN|AVG)\s+\(", "$1(", ic)
            s = Regex.Replace(s, "\bIIF\s*\(", "IF(", ic)
            s = Regex.Replace(s, "\bNEWID\s*\(\s*\)", "UUID()", ic)
            s = RewriteCalls(s, "ISNULL", Function(a, t, st, en) If(a.Count = 2, "IFNULL(" & a(0) & "," & a(1) & ")", Nothing))
            s = RewriteCalls(s, "DATEADD",
                Function(a, t, st, en)
                    If a.Count <> 3 Then Return Nothing
                    Dim unit As String = DateUnit(Unquote(a(0).Trim(), lits))
                    If unit Is Nothing Then Return Nothing
                    Return "DATE_ADD(" & a(2).Trim() & ", INTERVAL " & a(1).Trim() & " " & unit & ")"
                End Function)
            s = RewriteCalls(s, "CONVERT",
                Function(a, t, st, en)
                    If a.Count < 2 OrElse Not Regex.IsMatch(a(0).Trim(), "^N?(VAR)?CHAR\b", ic) Then Return Nothing
                    If a.Count = 3 Then
                        Dim pattern As String = Nothing
                        Select Case a(2).Trim()
                            Case "106" : pattern = "%d %b %Y"
                            Case "103" : pattern = "%d/%m/%Y"
                            Case "101" : pattern = "%m/%d/%Y"
                            Case "120" : pattern = "%Y-%m-%d %H:%i:%s"
                            Case "23" : pattern = "%Y-%m-%d"
                        End Select
                        If pattern IsNot Nothing Then
                            final.Add(lits.Count)
                            Return "DATE_FORMAT(" & a(1).Trim() & "," & Place(lits, "'" & pattern & "'") & ")"
                        End If
                    End If
                    Return "CAST(" & a(1).Trim() & " AS CHAR)"
                End Function)
            s = RewriteCalls(s, "FORMAT",
                Function(a, t, st, en)
                    If a.Count <> 2 Then Return Nothing
                    Dim fmt As String = Unquote(a(1).Trim(), lits)
                    If fmt Is Nothing OrElse Not Regex.IsMatch(fmt, "^[dMyHhmst :/.,\-]+$") OrElse Not Regex.IsMatch(fmt, "[dMy]") Then Return Nothing
                    ' Compared with something: compare dates, so the other side may be a converted date literal.
                    Dim before As String = t.Substring(0, st).TrimEnd()
                    Dim after As String = t.Substring(en).TrimStart()
                    If Not Regex.IsMatch(fmt, "[Hhms]") AndAlso (Regex.IsMatch(before, "[=<>]$") OrElse Regex.IsMatch(after, "^[=<>]")) Then
                        Return "DATE(" & a(0).Trim() & ")"
                    End If
                    final.Add(lits.Count)
                    Return "DATE_FORMAT(" & a(0).Trim() & "," & Place(lits, "'" & MySqlDatePattern(fmt) & "'") & ")"
                End Function)
            s = RewriteTop(s)
            ' Literals after LIKE use % for Access's *.
            Dim likes As New HashSet(Of Integer)
            For Each m As Match In Regex.Matches(s, "\bLIKE\s*" & M1 & "(\d+)" & M2, ic)
                likes.Add(CInt(m.Groups(1).Value))
            Next
            ' Stray semicolons: leading, trailing and doubled.
            Do
                Dim before As String = s
                s = Regex.Replace(s, ";\s*;", ";").Trim()
                s = s.Trim(";"c, " "c, ControlChars.Tab, ControlChars.Cr, ControlChars.Lf)
                If s = before Then Exit Do
            Loop

            ' 3. Put the literals back.
            Return PlaceRx.Replace(s,
                Function(m)
                    Dim k As Integer = CInt(m.Groups(1).Value)
                    Dim lit As String = lits(k)
                    If final.Contains(k) Then Return lit
                    Dim q As Char = lit(0)
                    Dim body As String = If(lit.Length >= 2 AndAlso lit(lit.Length - 1) = q, lit.Substring(1, lit.Length - 2), lit.Substring(1))
                    body = body.Replace(New String(q, 2), q)
                    If likes.Contains(k) Then
                        body = body.Replace("*", "%")
                    Else
                        Dim iso As String = IsoDate(body, False)
                        If iso IsNot Nothing Then body = iso
                    End If
                    Return "'" & body.Replace("\", "\\").Replace("'", "''") & "'"
                End Function)
        End Function

        Private Shared Function Place(ByVal lits As List(Of String), ByVal text As String) As String
            lits.Add(text)
            Return M1 & (lits.Count - 1).ToString() & M2
        End Function

        ''' <summary>The text of a placeholder literal without its quotes, or the bare word; Nothing otherwise.</summary>
        Private Shared Function Unquote(ByVal arg As String, ByVal lits As List(Of String)) As String
            Dim m As Match = PlaceRx.Match(arg)
            If m.Success AndAlso m.Length = arg.Length Then
                Dim lit As String = lits(CInt(m.Groups(1).Value))
                If lit.Length >= 2 AndAlso (lit(0) = "'"c OrElse lit(0) = """"c) Then Return lit.Substring(1, lit.Length - 2)
                Return Nothing
            End If
            If Regex.IsMatch(arg, "^\w+$") Then Return arg
            Return Nothing
        End Function

        Private Shared Function DateUnit(ByVal u As String) As String
            If u Is Nothing Then Return Nothing
            Select Case u.Trim().ToLowerInvariant()
                Case "yyyy", "yy", "year" : Return "YEAR"
                Case "q", "qq", "quarter" : Return "QUARTER"
                Case "m", "mm", "month" : Return "MONTH"
                Case "d", "dd", "day", "y", "dy", "dayofyear", "w", "dw", "weekday" : Return "DAY"
                Case "ww", "wk", "week" : Return "WEEK"
                Case "h", "hh", "hour" : Return "HOUR"
                Case "n", "mi", "minute" : Return "MINUTE"
                Case "s", "ss", "second" : Return "SECOND"
            End Select
            Return Nothing
        End Function

        ''' <summary>A .NET date pattern as a MariaDB DATE_FORMAT pattern.</summary>
        Private Shared Function MySqlDatePattern(ByVal fmt As String) As String
            Return Regex.Replace(fmt, "yyyy|yy|MMMM|MMM|MM|M|dd|d|HH|H|hh|h|mm|m|ss|s|tt",
                Function(m)
                    Select Case m.Value
                        Case "yyyy" : Return "%Y"
                        Case "yy" : Return "%y"
                        Case "MMMM" : Return "%M"
                        Case "MMM" : Return "%b"
                        Case "MM" : Return "%m"
                        Case "M" : Return "%c"
                        Case "dd" : Return "%d"
                        Case "d" : Return "%e"
                        Case "HH" : Return "%H"
                        Case "H" : Return "%k"
                        Case "hh" : Return "%h"
                        Case "h" : Return "%l"
                        Case "mm", "m" : Return "%i"
                        Case "ss", "s" : Return "%s"
                        Case Else : Return "%p"
                    End Select
                End Function)
        End Function

        ''' <summary>Finds NAME( … ) calls (not inside literals) and replaces each one for which rewrite gives text.
        ''' rewrite gets the arguments, the whole text and the start/end of the call.</summary>
        Private Shared Function RewriteCalls(ByVal s As String, ByVal name As String, ByVal rewrite As Func(Of List(Of String), String, Integer, Integer, String)) As String
            Dim rx As New Regex("(?<![\w.])" & name & "\s*\(", RegexOptions.IgnoreCase)
            Dim pos As Integer = 0
            Do
                Dim m As Match = rx.Match(s, pos)
                If Not m.Success Then Exit Do
                Dim args As New List(Of String)
                Dim depth As Integer = 1
                Dim k As Integer = m.Index + m.Length
                Dim argStart As Integer = k
                While k < s.Length AndAlso depth > 0
                    Select Case s(k)
                        Case "("c : depth += 1
                        Case ")"c
                            depth -= 1
                            If depth = 0 Then args.Add(s.Substring(argStart, k - argStart))
                        Case ","c
                            If depth = 1 Then args.Add(s.Substring(argStart, k - argStart)) : argStart = k + 1
                    End Select
                    k += 1
                End While
                If depth <> 0 Then Exit Do
                Dim repl As String = rewrite(args, s, m.Index, k)
                If repl Is Nothing Then
                    pos = m.Index + m.Length
                Else
                    s = s.Substring(0, m.Index) & repl & s.Substring(k)
                    pos = m.Index + 1
                End If
            Loop
            Return s
        End Function

        ''' <summary>SELECT [DISTINCT] TOP n … becomes SELECT [DISTINCT] … LIMIT n at the end of that (sub)query.</summary>
        Private Shared Function RewriteTop(ByVal s As String) As String
            Dim rx As New Regex("\bSELECT(\s+DISTINCT)?\s+TOP\s+(\d+)\s+", RegexOptions.IgnoreCase)
            Do
                Dim m As Match = rx.Match(s)
                If Not m.Success Then Exit Do
                Dim k As Integer = m.Index + m.Length
                Dim depth As Integer = 0
                While k < s.Length
                    Dim c As Char = s(k)
                    If c = "("c Then
                        depth += 1
                    ElseIf c = ")"c Then
                        If depth = 0 Then Exit While
                        depth -= 1
                    ElseIf c = ";"c AndAlso depth = 0 Then
                        Exit While
                    End If
                    k += 1
                End While
                Dim head As String = s.Substring(0, k).TrimEnd()
                s = head & " LIMIT " & m.Groups(2).Value & If(k < s.Length, If(s(k) = ")"c, "", " "), "") & s.Substring(k)
                s = s.Substring(0, m.Index) & "SELECT" & m.Groups(1).Value & " " & s.Substring(m.Index + m.Length)
            Loop
            Return s
        End Function

        ''' <summary>'yyyy-MM-dd HH:mm:ss' ('yyyy-MM-dd' when no time was given) for a date written with a month
        ''' name (dd MMM yyyy[ HH:mm[:ss]], dd-MMM-yyyy …) or as M/d/yyyy[ time] in the current culture.
        ''' loose: any text the invariant or current culture parses as a date (for #…# literals).</summary>
        Friend Shared Function IsoDate(ByVal text As String, ByVal loose As Boolean) As String
            If text Is Nothing OrElse text.Length < 8 OrElse text.Length > 40 Then Return Nothing
            Dim t As String = text.Trim()
            Dim d As DateTime
            Dim hasTime As Boolean
            Dim m As Match = Regex.Match(t, "^(\d{1,2})[- ]([^\W\d_]{3,12})\.?[- ](\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2}))?)?$")
            If m.Success Then
                Dim month As Integer = MonthNumber(m.Groups(2).Value)
                If month = 0 Then Return Nothing
                Try
                    d = New DateTime(CInt(m.Groups(3).Value), month, CInt(m.Groups(1).Value))
                    If m.Groups(4).Success Then
                        hasTime = True
                        d = d.Add(New TimeSpan(CInt(m.Groups(4).Value), CInt(m.Groups(5).Value), If(m.Groups(6).Success, CInt(m.Groups(6).Value), 0)))
                    End If
                Catch
                    Return Nothing
                End Try
            ElseIf Regex.IsMatch(t, "^\d{1,2}/\d{1,2}/\d{4}(\s+\d{1,2}:\d{2}(:\d{2})?(\s*[AaPp][Mm])?)?$") OrElse loose Then
                If Not (DateTime.TryParse(t, CultureInfo.CurrentCulture, DateTimeStyles.None, d) OrElse
                        DateTime.TryParse(t, CultureInfo.InvariantCulture, DateTimeStyles.None, d)) Then Return Nothing
                hasTime = t.Contains(":")
            Else
                Return Nothing
            End If
            Return d.ToString(If(hasTime, "yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd"), CultureInfo.InvariantCulture)
        End Function

        Private Shared Function MonthNumber(ByVal name As String) As Integer
            Dim low As String = name.ToLowerInvariant()
            Dim full As String() = CultureInfo.InvariantCulture.DateTimeFormat.MonthNames
            For k As Integer = 0 To 11
                If low = Months(k) OrElse low = full(k).ToLowerInvariant() OrElse (k = 8 AndAlso low = "sept") Then Return k + 1
            Next
            Dim cur As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
            For k As Integer = 0 To 11
                If String.Equals(name, cur.AbbreviatedMonthNames(k).TrimEnd("."c), StringComparison.CurrentCultureIgnoreCase) OrElse
                   String.Equals(name, cur.MonthNames(k), StringComparison.CurrentCultureIgnoreCase) Then Return k + 1
            Next
            Return 0
        End Function

#End Region

    End Class

End Namespace
