' Part of the stand-in for Microsoft's ADODB library: translates the Jet (MS Access) SQL that the
' program writes into SQL that SQLite (through Mono.Data.Sqlite) runs with the same meaning.
'
' Storage conventions shared with the Connection/Recordset stand-in:
'   - Dates are stored as text 'yyyy-MM-dd HH:mm:ss' (invariant digits, always with the time).
'     #date# literals become that text, and Translate(sql, connection) rewrites the quoted values
'     an INSERT or UPDATE gives to DATETIME columns into it. Jet's empty date (00:00:00, day 0) is
'     '1899-12-30 00:00:00'.
'   - Yes/No columns are declared BIT and hold -1 (True) or 0 (False), as Jet keeps them; the
'     words True and False become -1 and 0.
'   - Text columns compare without regard to case (COLLATE NOCASE), as Jet text does.
'   - Quoted numbers and 'True'/'False' given to numeric columns are stored as numbers, read in
'     the current culture as the program wrote them.
' The stand-in calls Translate(sql, connection) with its open SqliteConnection; Translate(sql)
' alone cannot see column types and leaves quoted values as written.
' RegisterFunctions must run before a connection opens: the functions are bound at Open. It
' overrides like(), so every LIKE on such a connection takes Jet patterns (* ? # [..] [!..])
' and ignores case.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace ADODB
    Public Module JetSql

        Public Const DateFormat As String = "yyyy-MM-dd HH:mm:ss"
        ' Day 0 of Jet's calendar, which the program writes as the time 00:00:00 alone.
        Public ReadOnly ZeroDate As New DateTime(1899, 12, 30)

        Private ReadOnly registerLock As New Object
        Private registered As Boolean

        Private Enum TK
            Ws
            Str
            DateLit
            Ident
            Word
            Num
            Sym
        End Enum

        Private Class Tok
            Public Kind As TK
            Public Text As String
            ' Text written before and after this token.
            Public Pre As String = ""
            Public Post As String = ""
            Sub New(ByVal k As TK, ByVal t As String)
                Kind = k
                Text = t
            End Sub
            Function IsWord(ByVal w As String) As Boolean
                Return Kind = TK.Word AndAlso String.Equals(Text, w, StringComparison.OrdinalIgnoreCase)
            End Function
            Function IsSym(ByVal s As String) As Boolean
                Return Kind = TK.Sym AndAlso Text = s
            End Function
        End Class

        ''' <summary>Binds the Jet functions the program's SQL calls. Safe to call many times.</summary>
        Public Sub RegisterFunctions()
            SyncLock registerLock
                If registered Then Return
                SqliteFunction.RegisterFunction(GetType(JetIIfFunction))
                SqliteFunction.RegisterFunction(GetType(JetYearFunction))
                SqliteFunction.RegisterFunction(GetType(JetMonthFunction))
                SqliteFunction.RegisterFunction(GetType(JetLCaseFunction))
                SqliteFunction.RegisterFunction(GetType(JetLikeFunction))
                registered = True
            End SyncLock
        End Sub

        ''' <summary>Translates without looking at the schema: quoted values are left as written.</summary>
        Public Function Translate(ByVal sql As String) As String
            Return Translate(sql, Nothing)
        End Function

        ''' <summary>
        ''' Translates, and with an open connection also converts the quoted values of INSERT and
        ''' UPDATE to the type of their target column (dates, numbers, True/False).
        ''' </summary>
        Public Function Translate(ByVal sql As String, ByVal conn As SqliteConnection) As String
            If sql Is Nothing Then Return sql
            Dim toks As List(Of Tok) = Tokenize(sql)
            Dim first As Integer = NextSig(toks, 0)
            If first < 0 Then Return sql
            Dim second As Integer = NextSig(toks, first + 1)
            If toks(first).IsWord("create") AndAlso second >= 0 Then
                If toks(second).IsWord("table") Then Return CreateTable(toks, second)
                If toks(second).IsWord("index") Then Return CreateIndex(toks, second)
            End If
            If toks(first).IsWord("alter") AndAlso second >= 0 AndAlso toks(second).IsWord("table") Then
                Dim r As String = AlterTable(toks, second)
                If r IsNot Nothing Then Return r
            End If

            Expressions(toks)
            Tops(toks)
            If toks(first).IsWord("update") Then
                If Not MultiTableUpdate(toks, first) AndAlso conn IsNot Nothing Then UpdateValues(toks, first, conn)
            ElseIf toks(first).IsWord("insert") AndAlso conn IsNot Nothing Then
                InsertValues(toks, first, conn)
            End If
            Return Emit(toks)
        End Function

#Region "Tokens"

        Private Function Tokenize(ByVal s As String) As List(Of Tok)
            Dim l As New List(Of Tok)
            Dim i As Integer = 0
            While i < s.Length
                Dim c As Char = s(i)
                Dim j As Integer
                If Char.IsWhiteSpace(c) Then
                    j = i
                    While j < s.Length AndAlso Char.IsWhiteSpace(s(j))
                        j += 1
                    End While
                    l.Add(New Tok(TK.Ws, s.Substring(i, j - i)))
                ElseIf c = "'"c Then
                    ' '' inside a literal is a quote, not its end.
                    j = i + 1
                    While j < s.Length
                        If s(j) = "'"c Then
                            If j + 1 < s.Length AndAlso s(j + 1) = "'"c Then
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        j += 1
                    End While
                    j = Math.Min(j + 1, s.Length)
                    l.Add(New Tok(TK.Str, s.Substring(i, j - i)))
                ElseIf c = "#"c AndAlso s.IndexOf("#"c, i + 1) > 0 Then
                    j = s.IndexOf("#"c, i + 1) + 1
                    l.Add(New Tok(TK.DateLit, s.Substring(i + 1, j - i - 2)))
                ElseIf c = "["c Then
                    ' ]] inside brackets stands for one ].
                    Dim sb As New StringBuilder
                    j = i + 1
                    While j < s.Length
                        If s(j) = "]"c Then
                            If j + 1 < s.Length AndAlso s(j + 1) = "]"c Then
                                sb.Append("]"c)
                                j += 2
                                Continue While
                            End If
                            Exit While
                        End If
                        sb.Append(s(j))
                        j += 1
                    End While
                    j = Math.Min(j + 1, s.Length)
                    l.Add(New Tok(TK.Ident, sb.ToString))
                ElseIf Char.IsLetter(c) OrElse c = "_"c OrElse c = "@"c Then
                    j = i
                    While j < s.Length AndAlso (Char.IsLetterOrDigit(s(j)) OrElse s(j) = "_"c OrElse s(j) = "@"c)
                        j += 1
                    End While
                    l.Add(New Tok(TK.Word, s.Substring(i, j - i)))
                ElseIf Char.IsDigit(c) OrElse (c = "."c AndAlso i + 1 < s.Length AndAlso Char.IsDigit(s(i + 1))) Then
                    j = i
                    While j < s.Length AndAlso (Char.IsDigit(s(j)) OrElse s(j) = "."c)
                        j += 1
                    End While
                    l.Add(New Tok(TK.Num, s.Substring(i, j - i)))
                Else
                    j = i + 1
                    If j < s.Length Then
                        Dim two As String = s.Substring(i, 2)
                        If two = "<>" OrElse two = "<=" OrElse two = ">=" OrElse two = "!=" OrElse two = "||" Then j = i + 2
                    End If
                    l.Add(New Tok(TK.Sym, s.Substring(i, j - i)))
                End If
                i = j
            End While
            Return l
        End Function

        Private Function Emit(ByVal toks As List(Of Tok)) As String
            Dim sb As New StringBuilder
            For Each t As Tok In toks
                sb.Append(t.Pre)
                sb.Append(TokText(t))
                sb.Append(t.Post)
            Next
            Return sb.ToString
        End Function

        Private Function TokText(ByVal t As Tok) As String
            Select Case t.Kind
                Case TK.Ident
                    ' [table.column] names the column of a table, as Jet reads it.
                    Dim parts() As String = t.Text.Split("."c)
                    If parts.Length = 2 AndAlso parts(0) <> "" AndAlso parts(1) <> "" Then
                        Return QuoteName(parts(0)) & "." & QuoteName(parts(1))
                    End If
                    Return QuoteName(t.Text)
                Case TK.DateLit
                    Return "#" & t.Text & "#"
                Case Else
                    Return t.Text
            End Select
        End Function

        Private Function QuoteName(ByVal n As String) As String
            Return """" & n.Replace("""", """""") & """"
        End Function

        Private Function NextSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
            While i < toks.Count
                If toks(i).Kind <> TK.Ws Then Return i
                i += 1
            End While
            Return -1
        End Function

        Private Function PrevSig(ByVal toks As List(Of Tok), ByVal i As Integer) As Integer
            While i >= 0
                If toks(i).Kind <> TK.Ws Then Return i
                i -= 1
            End While
            Return -1
        End Function

        ' Index of the ) that closes the ( at open, or -1.
        Private Function Closing(ByVal toks As List(Of Tok), ByVal open As Integer) As Integer
            Dim depth As Integer = 0
            For i As Integer = open To toks.Count - 1
                If toks(i).IsSym("(") Then depth += 1
                If toks(i).IsSym(")") Then
                    depth -= 1
                    If depth = 0 Then Return i
                End If
            Next
            Return -1
        End Function

        ' Splits toks(a..b) at the commas that are not inside parentheses.
        Private Function SplitCommas(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As List(Of Integer())
            Dim r As New List(Of Integer())
            Dim depth As Integer = 0
            Dim start As Integer = a
            For i As Integer = a To b
                If toks(i).IsSym("(") Then depth += 1
                If toks(i).IsSym(")") Then depth -= 1
                If depth = 0 AndAlso toks(i).IsSym(",") Then
                    r.Add(New Integer() {start, i - 1})
                    start = i + 1
                End If
            Next
            r.Add(New Integer() {start, b})
            Return r
        End Function

        Private Function Slice(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer) As String
            Dim sb As New StringBuilder
            For i As Integer = a To b
                sb.Append(toks(i).Pre)
                sb.Append(TokText(toks(i)))
                sb.Append(toks(i).Post)
            Next
            Return sb.ToString.Trim
        End Function

        ' The bare name of a word or [name] token.
        Private Function NameOf_(ByVal t As Tok) As String
            Return t.Text
        End Function

#End Region

#Region "Expressions"

        Private Sub Expressions(ByVal toks As List(Of Tok))
            For i As Integer = 0 To toks.Count - 1
                Dim t As Tok = toks(i)
                Select Case t.Kind
                    Case TK.DateLit
                        Dim d As DateTime
                        Dim text As String = t.Text
                        ' Jet reads an ambiguous #..# literal month-first whatever the regional
                        ' settings. ParseDate tries the current culture first, so under a
                        ' day-first culture #03/04/2020# becomes 3 April here rather than Jet's 4
                        ' March.
                        If ParseDate(t.Text, d) Then text = d.ToString(DateFormat, CultureInfo.InvariantCulture)
                        t.Kind = TK.Str
                        t.Text = "'" & text.Replace("'", "''") & "'"
                    Case TK.Sym
                        ' Jet's / always divides as floating point, SQLite's truncates two integers.
                        If t.Text = "/" Then t.Text = "*1.0/"
                    Case TK.Word
                        Dim nx As Integer = NextSig(toks, i + 1)
                        Dim call_ As Boolean = nx >= 0 AndAlso toks(nx).IsSym("(")
                        Dim pv As Integer = PrevSig(toks, i - 1)
                        Dim member As Boolean = pv >= 0 AndAlso toks(pv).IsSym(".")
                        If member Then Continue For
                        Dim w As String = t.Text.ToLowerInvariant
                        If w = "true" AndAlso Not call_ Then
                            t.Kind = TK.Num : t.Text = "-1"
                        ElseIf w = "false" AndAlso Not call_ Then
                            t.Kind = TK.Num : t.Text = "0"
                        ElseIf w = "@@identity" Then
                            t.Text = "last_insert_rowid()"
                        ElseIf w = "iif" AndAlso call_ Then
                            t.Text = "JetIIf"
                        ElseIf w = "isnull" AndAlso call_ Then
                            ' IsNull(x) becomes ((x) IS NULL).
                            Dim cl As Integer = Closing(toks, nx)
                            If cl > 0 Then
                                t.Kind = TK.Ws : t.Text = ""
                                toks(nx).Pre = "(" & toks(nx).Pre
                                toks(cl).Post = " IS NULL)" & toks(cl).Post
                            End If
                        End If
                End Select
            Next
        End Sub

        ' SELECT [DISTINCT] TOP n ... becomes SELECT [DISTINCT] ... LIMIT n, at the end of its own
        ' (sub)query.
        Private Sub Tops(ByVal toks As List(Of Tok))
            For i As Integer = 0 To toks.Count - 1
                If Not toks(i).IsWord("select") Then Continue For
                Dim k As Integer = NextSig(toks, i + 1)
                If k >= 0 AndAlso (toks(k).IsWord("distinct") OrElse toks(k).IsWord("all")) Then k = NextSig(toks, k + 1)
                If k < 0 OrElse Not toks(k).IsWord("top") Then Continue For
                Dim n As Integer = NextSig(toks, k + 1)
                If n < 0 OrElse toks(n).Kind <> TK.Num Then Continue For
                Dim count As String = toks(n).Text
                toks(k).Text = ""
                toks(n).Text = ""
                Dim depth As Integer = 0
                Dim e As Integer = toks.Count
                For j As Integer = n + 1 To toks.Count - 1
                    If toks(j).IsSym("(") Then depth += 1
                    If toks(j).IsSym(")") Then
                        If depth = 0 Then e = j : Exit For
                        depth -= 1
                    End If
                    If depth = 0 AndAlso toks(j).IsSym(";") Then e = j : Exit For
                Next
                If e = toks.Count Then
                    toks.Add(New Tok(TK.Ws, ""))
                End If
                ' Jet's TOP n also returns every row tied with the last one on the ORDER BY
                ' values. LIMIT n stops at exactly n rows.
                toks(e).Pre = " LIMIT " & count & " " & toks(e).Pre
            Next
        End Sub

        ' UPDATE a, b SET a.x = ... WHERE ... becomes UPDATE a SET x = ... FROM b WHERE ...
        Private Function MultiTableUpdate(ByVal toks As List(Of Tok), ByVal upd As Integer) As Boolean
            Dim setIdx As Integer = -1
            Dim comma As Boolean = False
            For i As Integer = upd + 1 To toks.Count - 1
                If toks(i).IsWord("set") Then setIdx = i : Exit For
                If toks(i).IsSym(",") Then comma = True
            Next
            If setIdx < 0 OrElse Not comma Then Return False
            Dim tables As New List(Of String)
            For Each p As Integer() In SplitCommas(toks, upd + 1, setIdx - 1)
                tables.Add(Slice(toks, p(0), p(1)))
            Next
            Dim items As List(Of Integer()) = SetItems(toks, setIdx)
            If items.Count = 0 Then Return False
            ' The table of the first assigned column is the one updated.
            Dim target As String = Nothing
            For Each it As Integer() In items
                Dim dot As Integer = it(1) - 1
                If dot > it(0) AndAlso toks(dot).IsSym(".") Then
                    Dim q As String = NameOf_(toks(PrevSig(toks, dot - 1)))
                    If target Is Nothing Then target = q
                    toks(PrevSig(toks, dot - 1)).Text = ""
                    toks(PrevSig(toks, dot - 1)).Kind = TK.Word
                    toks(dot).Text = ""
                End If
            Next
            If target Is Nothing Then Return False
            Dim others As New List(Of String)
            For Each tb As String In tables
                If Not String.Equals(tb.Trim(""""c), target, StringComparison.OrdinalIgnoreCase) Then others.Add(tb)
            Next
            For i As Integer = upd + 1 To setIdx - 1
                toks(i).Text = ""
                toks(i).Kind = TK.Ws
            Next
            toks(setIdx).Pre = " " & target & " "
            Dim fromText As String = " FROM " & String.Join(", ", others.ToArray) & " "
            Dim wh As Integer = WhereIndex(toks, setIdx)
            If wh < 0 Then
                toks.Add(New Tok(TK.Ws, ""))
                wh = toks.Count - 1
            End If
            toks(wh).Pre = fromText & toks(wh).Pre
            Return True
        End Function

        ' The WHERE that ends the SET list, outside parentheses, or -1.
        Private Function WhereIndex(ByVal toks As List(Of Tok), ByVal from As Integer) As Integer
            Dim depth As Integer = 0
            For i As Integer = from To toks.Count - 1
                If toks(i).IsSym("(") Then depth += 1
                If toks(i).IsSym(")") Then depth -= 1
                If depth = 0 AndAlso toks(i).IsWord("where") Then Return i
                If depth = 0 AndAlso toks(i).IsSym(";") Then Return i
            Next
            Return -1
        End Function

        ' For each "column = expression" after SET: {first token, column token, expression start,
        ' expression end}.
        Private Function SetItems(ByVal toks As List(Of Tok), ByVal setIdx As Integer) As List(Of Integer())
            Dim r As New List(Of Integer())
            Dim wh As Integer = WhereIndex(toks, setIdx + 1)
            Dim last As Integer = If(wh < 0, toks.Count - 1, wh - 1)
            If last <= setIdx Then Return r
            For Each p As Integer() In SplitCommas(toks, setIdx + 1, last)
                Dim eq As Integer = -1
                For i As Integer = p(0) To p(1)
                    If toks(i).IsSym("=") Then eq = i : Exit For
                Next
                If eq < 0 Then Continue For
                Dim col As Integer = PrevSig(toks, eq - 1)
                If col < p(0) Then Continue For
                r.Add(New Integer() {NextSig(toks, p(0)), col, eq + 1, p(1)})
            Next
            Return r
        End Function

#End Region

#Region "Values by column type"

        Private Enum ColKind
            Text
            DateCol
            BoolCol
            NumCol
        End Enum

        Private Function KindOf(ByVal declType As String) As ColKind
            Dim t As String = declType.ToUpperInvariant
            If t.Contains("BIT") OrElse t.Contains("YESNO") OrElse t.Contains("BOOL") OrElse t.Contains("LOGICAL") Then Return ColKind.BoolCol
            If t.Contains("DATE") OrElse t.Contains("TIME") Then Return ColKind.DateCol
            For Each n As String In New String() {"INT", "CURRENCY", "MONEY", "DEC", "NUMERIC", "DOUBLE", "REAL", "FLOAT", "BYTE", "SINGLE"}
                If t.Contains(n) Then Return ColKind.NumCol
            Next
            Return ColKind.Text
        End Function

        Private Function Columns(ByVal conn As SqliteConnection, ByVal table As String) As Dictionary(Of String, String)
            Dim r As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            Using cmd As New SqliteCommand("PRAGMA table_info(" & QuoteName(table) & ")", conn)
                Using rd As SqliteDataReader = cmd.ExecuteReader()
                    While rd.Read()
                        r(CStr(rd("name"))) = If(TypeOf rd("type") Is DBNull, "", CStr(rd("type")))
                    End While
                End Using
            End Using
            Return r
        End Function

        Private Sub InsertValues(ByVal toks As List(Of Tok), ByVal ins As Integer, ByVal conn As SqliteConnection)
            Dim into As Integer = NextSig(toks, ins + 1)
            If into < 0 OrElse Not toks(into).IsWord("into") Then Return
            Dim tb As Integer = NextSig(toks, into + 1)
            Dim op As Integer = NextSig(toks, tb + 1)
            If tb < 0 OrElse op < 0 OrElse Not toks(op).IsSym("(") Then Return
            Dim cl As Integer = Closing(toks, op)
            Dim vw As Integer = NextSig(toks, cl + 1)
            If cl < 0 OrElse vw < 0 OrElse Not toks(vw).IsWord("values") Then Return
            Dim vo As Integer = NextSig(toks, vw + 1)
            If vo < 0 OrElse Not toks(vo).IsSym("(") Then Return
            Dim vc As Integer = Closing(toks, vo)
            If vc < 0 Then Return
            Dim types As Dictionary(Of String, String) = Columns(conn, NameOf_(toks(tb)))
            Dim names As List(Of Integer()) = SplitCommas(toks, op + 1, cl - 1)
            Dim vals As List(Of Integer()) = SplitCommas(toks, vo + 1, vc - 1)
            For k As Integer = 0 To Math.Min(names.Count, vals.Count) - 1
                Dim n As Integer = NextSig(toks, names(k)(0))
                Dim declType As String = Nothing
                If n >= 0 AndAlso types.TryGetValue(NameOf_(toks(n)), declType) Then
                    Convert_(toks, vals(k)(0), vals(k)(1), KindOf(declType))
                End If
            Next
        End Sub

        Private Sub UpdateValues(ByVal toks As List(Of Tok), ByVal upd As Integer, ByVal conn As SqliteConnection)
            Dim tb As Integer = NextSig(toks, upd + 1)
            Dim st As Integer = NextSig(toks, tb + 1)
            If tb < 0 OrElse st < 0 OrElse Not toks(st).IsWord("set") Then Return
            Dim types As Dictionary(Of String, String) = Columns(conn, NameOf_(toks(tb)))
            For Each it As Integer() In SetItems(toks, st)
                Dim declType As String = Nothing
                If types.TryGetValue(NameOf_(toks(it(1))), declType) Then
                    Convert_(toks, it(2), it(3), KindOf(declType))
                End If
            Next
        End Sub

        ' Rewrites the quoted values of one expression for a column of the given kind.
        Private Sub Convert_(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal kind As ColKind)
            If kind = ColKind.Text Then Return
            Dim s As Integer = NextSig(toks, a)
            Dim alone As Boolean = s >= 0 AndAlso s <= b AndAlso (NextSig(toks, s + 1) < 0 OrElse NextSig(toks, s + 1) > b)
            ' Jet keeps any true Yes/No value as -1.
            If kind = ColKind.BoolCol AndAlso alone AndAlso toks(s).Kind = TK.Num AndAlso Val(toks(s).Text) <> 0 Then toks(s).Text = "-1"
            For i As Integer = a To b
                Dim t As Tok = toks(i)
                If t.Kind <> TK.Str Then Continue For
                Dim v As String = t.Text.Substring(1, Math.Max(0, t.Text.Length - 2)).Replace("''", "'")
                If kind = ColKind.DateCol Then
                    Dim d As DateTime
                    If alone AndAlso ParseDate(v, d) Then t.Text = "'" & d.ToString(DateFormat, CultureInfo.InvariantCulture) & "'"
                Else
                    Dim num As String = ToNumber(v)
                    If num Is Nothing Then Continue For
                    If kind = ColKind.BoolCol AndAlso alone AndAlso Decimal.Parse(num, CultureInfo.InvariantCulture) <> 0 Then num = "-1"
                    t.Kind = TK.Num
                    t.Text = num
                End If
            Next
        End Sub

        ' The invariant form of a number written in the current culture (or invariant), True/False
        ' as -1/0, or Nothing.
        Private Function ToNumber(ByVal v As String) As String
            Dim s As String = v.Trim
            If String.Equals(s, "True", StringComparison.OrdinalIgnoreCase) Then Return "-1"
            If String.Equals(s, "False", StringComparison.OrdinalIgnoreCase) Then Return "0"
            Dim d As Decimal
            If Decimal.TryParse(s, NumberStyles.Float, CultureInfo.CurrentCulture, d) OrElse
               Decimal.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then
                Return d.ToString(CultureInfo.InvariantCulture)
            End If
            Return Nothing
        End Function

        ''' <summary>
        ''' Reads a date as Jet does: a time alone falls on day 0 (1899-12-30); year-first forms;
        ''' then the current culture, which is how the program turns dates into text; then month
        ''' before day, then day before month.
        ''' </summary>
        Public Function ParseDate(ByVal text As String, ByRef result As DateTime) As Boolean
            Dim s As String = text.Trim
            If s = "" Then Return False
            Dim d As DateTime
            If Regex.IsMatch(s, "^\d{1,2}:\d{1,2}(:\d{1,2})?(\s*[AaPp]\.?[Mm]\.?)?$") Then
                If DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.NoCurrentDateDefault, d) Then
                    result = ZeroDate.Add(d.TimeOfDay)
                    Return True
                End If
            End If
            Dim ymd() As String = {"yyyy-M-d", "yyyy-M-d H:m", "yyyy-M-d H:m:s", "yyyy/M/d", "yyyy/M/d H:m", "yyyy/M/d H:m:s", "yyyy-M-dTH:m:s", "yyyy.M.d", "yyyy.M.d H:m:s"}
            If DateTime.TryParseExact(s, ymd, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                result = d : Return True
            End If
            If DateTime.TryParse(s, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) OrElse
               DateTime.TryParse(s, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                result = d : Return True
            End If
            Dim dmy() As String = {"d/M/yyyy", "d/M/yyyy H:m", "d/M/yyyy H:m:s", "d.M.yyyy", "d.M.yyyy H:m:s", "d-M-yyyy", "d-M-yyyy H:m:s"}
            If DateTime.TryParseExact(s, dmy, CultureInfo.InvariantCulture, DateTimeStyles.AllowWhiteSpaces, d) Then
                result = d : Return True
            End If
            Return False
        End Function

#End Region

#Region "DDL"

        ' Jet column type (and its size) as a SQLite declared type.
        Private Function MapType(ByVal typeName As String, ByVal args As String) As String
            Select Case typeName.ToLowerInvariant
                Case "text", "varchar"
                    If args = "" Then Return "TEXT COLLATE NOCASE"
                    ' Jet rejects text longer than the declared size. SQLite keeps the whole value
                    ' whatever size is declared.
                    Return "VARCHAR" & args & " COLLATE NOCASE"
                Case "char"
                    Return "CHAR" & args & " COLLATE NOCASE"
                Case "memo"
                    Return "TEXT COLLATE NOCASE"
                Case "currency"
                    ' Jet stores Currency as a fixed-point number with four decimal places. SQLite
                    ' gives this declared type numeric affinity, so a value with a fraction is
                    ' stored as a floating-point number.
                    Return "CURRENCY"
                Case "byte"
                    ' Jet's Byte holds only 0 to 255. SQLite enforces no range for this type.
                    Return "SMALLINT"
                Case "bit"
                    ' A Jet Yes/No column holds no Null: a row that omits it holds False.
                    Return "BIT NOT NULL DEFAULT 0"
                Case "datetime"
                    Return "DATETIME"
                Case "int", "autonumber"
                    Return "INTEGER"
                Case "double"
                    Return "DOUBLE"
                Case "decimal"
                    Return "DECIMAL" & args
                Case Else
                    Return typeName & args
            End Select
        End Function

        ' One column definition: name, type, optional (size), then constraints.
        Private Function ColumnDef(ByVal toks As List(Of Tok), ByVal a As Integer, ByVal b As Integer, ByVal adding As Boolean) As String
            Dim n As Integer = NextSig(toks, a)
            If n < 0 OrElse n > b Then Return Slice(toks, a, b)
            Dim name As String = TokText(toks(n))
            Dim ty As Integer = NextSig(toks, n + 1)
            If ty < 0 OrElse ty > b Then Return name
            Dim args As String = ""
            Dim restStart As Integer = ty + 1
            Dim op As Integer = NextSig(toks, ty + 1)
            If op >= 0 AndAlso op <= b AndAlso toks(op).IsSym("(") Then
                Dim cl As Integer = Closing(toks, op)
                If cl > 0 AndAlso cl <= b Then
                    args = "(" & Slice(toks, op + 1, cl - 1).Replace(" ", "") & ")"
                    restStart = cl + 1
                End If
            End If
            Dim rest As String = If(restStart <= b, Slice(toks, restStart, b), "")
            Dim tn As String = toks(ty).Text.ToLowerInvariant
            If tn = "autonumber" OrElse Regex.IsMatch(rest, "\bidentity\b", RegexOptions.IgnoreCase) Then
                ' IDENTITY (1,1) and Jet's autonumber count rows from 1 up, as AUTOINCREMENT does.
                ' SQLite cannot add such a key to an existing table, so an added one is a plain
                ' integer.
                If adding Then Return name & " INTEGER"
                Return name & " INTEGER PRIMARY KEY AUTOINCREMENT"
            End If
            Return (name & " " & MapType(toks(ty).Text, args) & " " & rest).Trim
        End Function

        Private Function Tail(ByVal toks As List(Of Tok), ByVal from As Integer) As String
            If from >= toks.Count Then Return ""
            Return Slice(toks, from, toks.Count - 1)
        End Function

        Private Function CreateTable(ByVal toks As List(Of Tok), ByVal tableWord As Integer) As String
            Dim n As Integer = NextSig(toks, tableWord + 1)
            Dim op As Integer = NextSig(toks, n + 1)
            If n < 0 OrElse op < 0 OrElse Not toks(op).IsSym("(") Then Return Emit(toks)
            Dim cl As Integer = Closing(toks, op)
            If cl < 0 Then Return Emit(toks)
            Dim defs As New List(Of String)
            For Each p As Integer() In SplitCommas(toks, op + 1, cl - 1)
                defs.Add(ColumnDef(toks, p(0), p(1), False))
            Next
            Return "CREATE TABLE " & TokText(toks(n)) & " (" & String.Join(", ", defs.ToArray) & ")" & Tail(toks, cl + 1)
        End Function

        ' Jet names an index within its table, SQLite within the database, so the table's name is
        ' put in front.
        Private Function CreateIndex(ByVal toks As List(Of Tok), ByVal indexWord As Integer) As String
            Dim n As Integer = NextSig(toks, indexWord + 1)
            Dim onw As Integer = NextSig(toks, n + 1)
            If n < 0 OrElse onw < 0 OrElse Not toks(onw).IsWord("on") Then Return Emit(toks)
            Dim tb As Integer = NextSig(toks, onw + 1)
            If tb < 0 Then Return Emit(toks)
            Dim head As String = Slice(toks, 0, indexWord)
            Return head & " " & QuoteName(NameOf_(toks(tb)) & "_" & NameOf_(toks(n))) & " ON " & TokText(toks(tb)) & " " & Tail(toks, tb + 1)
        End Function

        ' ALTER TABLE t ADD [COLUMN] c type, and ALTER TABLE t ALTER COLUMN c type. SQLite cannot
        ' change a column, and its columns take any value whatever their declared type, so the
        ' change becomes a query that only checks that the column exists. Nothing if not one of
        ' these.
        Private Function AlterTable(ByVal toks As List(Of Tok), ByVal tableWord As Integer) As String
            Dim tb As Integer = NextSig(toks, tableWord + 1)
            Dim verb As Integer = NextSig(toks, tb + 1)
            If tb < 0 OrElse verb < 0 Then Return Nothing
            Dim c As Integer = NextSig(toks, verb + 1)
            If c >= 0 AndAlso toks(c).IsWord("column") Then c = NextSig(toks, c + 1)
            If c < 0 Then Return Nothing
            Dim endI As Integer = toks.Count - 1
            Dim semi As String = ""
            Dim last As Integer = PrevSig(toks, endI)
            If last > c AndAlso toks(last).IsSym(";") Then endI = last - 1 : semi = ";"
            If toks(verb).IsWord("add") Then
                Return "ALTER TABLE " & TokText(toks(tb)) & " ADD COLUMN " & ColumnDef(toks, c, endI, True) & semi
            End If
            If toks(verb).IsWord("alter") Then
                Return "SELECT " & TokText(toks(c)) & " FROM " & TokText(toks(tb)) & " WHERE 0" & semi
            End If
            Return Nothing
        End Function

#End Region

#Region "Functions"

        ' Jet's truth of a value: Null is false, numbers are true when not 0, dates when not day 0.
        Friend Function Truth(ByVal v As Object) As Boolean
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            If TypeOf v Is String Then
                Dim s As String = CStr(v)
                If String.Equals(s, "True", StringComparison.OrdinalIgnoreCase) Then Return True
                If String.Equals(s, "False", StringComparison.OrdinalIgnoreCase) Then Return False
                Dim n As Double
                If Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, n) Then Return n <> 0
                Dim d As DateTime
                If ParseDate(s, d) Then Return d <> ZeroDate
                Return False
            End If
            Try
                Return Convert.ToDouble(v, CultureInfo.InvariantCulture) <> 0
            Catch
                Return False
            End Try
        End Function

        Friend Function DatePart(ByVal v As Object, ByRef d As DateTime) As Boolean
            If v Is Nothing OrElse TypeOf v Is DBNull Then Return False
            If TypeOf v Is DateTime Then d = CType(v, DateTime) : Return True
            If TypeOf v Is String Then Return ParseDate(CStr(v), d)
            Try
                ' A number is a Jet day count from 1899-12-30.
                d = DateTime.FromOADate(Convert.ToDouble(v, CultureInfo.InvariantCulture))
                Return True
            Catch
                Return False
            End Try
        End Function

        Private ReadOnly likeCache As New Dictionary(Of String, Regex)

        ' A Jet LIKE pattern as a regular expression: * any text, ? one character, # one digit,
        ' [list] and [!list] one character in or out of the list; case is ignored.
        Friend Function LikeRegex(ByVal pattern As String) As Regex
            ' Through ADO, Jet's OLE DB provider takes the ANSI-92 wildcards % and _ in LIKE, and
            ' * and ? are plain characters there. This function treats * and ? as wildcards and %
            ' and _ as plain characters.
            SyncLock likeCache
                Dim r As Regex = Nothing
                If likeCache.TryGetValue(pattern, r) Then Return r
                Dim sb As New StringBuilder("^")
                Dim i As Integer = 0
                While i < pattern.Length
                    Dim c As Char = pattern(i)
                    Select Case c
                        Case "*"c : sb.Append(".*")
                        Case "?"c : sb.Append(".")
                        Case "#"c : sb.Append("[0-9]")
                        Case "["c
                            Dim e As Integer = pattern.IndexOf("]"c, i + 1)
                            If e < 0 Then
                                sb.Append("\[")
                            Else
                                Dim inner As String = pattern.Substring(i + 1, e - i - 1)
                                Dim neg As Boolean = inner.StartsWith("!")
                                If neg Then inner = inner.Substring(1)
                                If inner = "" Then
                                    sb.Append(If(neg, "!", "\[\]"))
                                Else
                                    sb.Append(If(neg, "[^", "["))
                                    sb.Append(inner.Replace("\", "\\").Replace("^", "\^").Replace("[", "\["))
                                    sb.Append("]")
                                End If
                                i = e
                            End If
                        Case Else
                            sb.Append(Regex.Escape(c.ToString))
                    End Select
                    i += 1
                End While
                sb.Append("$")
                r = New Regex(sb.ToString, RegexOptions.IgnoreCase Or RegexOptions.Singleline Or RegexOptions.CultureInvariant)
                If likeCache.Count > 500 Then likeCache.Clear()
                likeCache(pattern) = r
                Return r
            End SyncLock
        End Function

        Friend Function AsText(ByVal v As Object) As String
            If TypeOf v Is Double Then Return CDbl(v).ToString("R", CultureInfo.InvariantCulture)
            Return Convert.ToString(v, CultureInfo.InvariantCulture)
        End Function

#End Region

    End Module

    ' IIf(condition, a, b) with Jet's truth of the condition (a date is true unless it is day 0).
    <SqliteFunction(Name:="JetIIf", Arguments:=3, FuncType:=FunctionType.Scalar)>
    Friend Class JetIIfFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Return If(JetSql.Truth(args(0)), args(1), args(2))
        End Function
    End Class

    <SqliteFunction(Name:="year", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetYearFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim d As DateTime
            If Not JetSql.DatePart(args(0), d) Then Return DBNull.Value
            Return CLng(d.Year)
        End Function
    End Class

    <SqliteFunction(Name:="month", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetMonthFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim d As DateTime
            If Not JetSql.DatePart(args(0), d) Then Return DBNull.Value
            Return CLng(d.Month)
        End Function
    End Class

    ' LCase lowers every letter, not only A to Z as SQLite's lower() does.
    <SqliteFunction(Name:="lcase", Arguments:=1, FuncType:=FunctionType.Scalar)>
    Friend Class JetLCaseFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull Then Return DBNull.Value
            Return JetSql.AsText(args(0)).ToLower(CultureInfo.CurrentCulture)
        End Function
    End Class

    ' x LIKE p calls like(p, x).
    <SqliteFunction(Name:="like", Arguments:=2, FuncType:=FunctionType.Scalar)>
    Friend Class JetLikeFunction
        Inherits SqliteFunction
        Public Overrides Function Invoke(ByVal args() As Object) As Object
            If args(0) Is Nothing OrElse TypeOf args(0) Is DBNull OrElse args(1) Is Nothing OrElse TypeOf args(1) Is DBNull Then Return DBNull.Value
            Return If(JetSql.LikeRegex(JetSql.AsText(args(0))).IsMatch(JetSql.AsText(args(1))), 1L, 0L)
        End Function
    End Class
End Namespace
