' Part of the stand-in for Microsoft Jet 4.0 under System.Data.OleDb (see OleDb.vb): rewrites the Jet SQL
' that the code sends for SQLite and converts parameter values as Jet does. Parameters (? and @name, and
' a bare name in a VALUES list, which Jet takes as a parameter) are bound by position; a name used twice
' is one parameter. A saved query (CREATE PROCEDURE/VIEW, kept in MSysQueries) named in a statement is
' put in its place as a subquery, its declared parameters first. Values go into the type of the column
' or declared parameter they meet, text read in the current culture as Jet reads it; dates are stored as
' "yyyy-MM-dd HH:mm:ss" text and True as -1.
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Friend Class JetSql
        Friend ReadOnly Cnn As OleDbConnection
        Friend Sql As String
        Friend ReadOnly Slots As New List(Of String)
        Friend ReadOnly SlotTypes As New List(Of String)
        ''' <summary>
        ''' Through OLE DB, Jet has no Nz, which belongs to Access, and reports an undefined
        ''' function. Here Nz runs as SQLite's ifnull, which takes exactly two arguments.
        ''' </summary>
        Private Shared ReadOnly Fonksiyonlar As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase) From {
            {"Mid", "substr"}, {"Nz", "ifnull"}, {"IIf", "iif"}, {"Len", "length"}}

        Friend Sub New(cnn As OleDbConnection)
            Me.Cnn = cnn
        End Sub

        Friend Function Translate(sql As String) As String
            Dim t As List(Of String) = Parcala(sql)
            Dim sb As New StringBuilder
            Dim tur As String = ""
            Dim tablo As String = Nothing
            Dim kolonlar As New List(Of String)
            Dim derinlik, degerNo As Integer
            Dim kolonda, degerlerde, degerlerGeldi, sette As Boolean
            Dim setKolon As String = ""
            Dim onceki As String = ""
            Dim i As Integer = 0
            While i < t.Count
                Dim s As String = t(i)
                Dim sonraki As String = SonrakiParca(t, i)
                Dim ad As String = If(s.StartsWith("["), s.Trim("["c, "]"c), s)
                If s = "(" Then
                    derinlik += 1
                    If derinlik = 1 AndAlso tur = "INSERT" AndAlso tablo IsNot Nothing Then
                        kolonda = Not degerlerGeldi AndAlso kolonlar.Count = 0
                        degerlerde = degerlerGeldi
                    End If
                    sb.Append(s)
                ElseIf s = ")" Then
                    If derinlik = 1 Then kolonda = False : degerlerde = False
                    derinlik -= 1
                    sb.Append(s)
                ElseIf s = "," Then
                    If degerlerde AndAlso derinlik = 1 Then degerNo += 1
                    sb.Append(s)
                ElseIf s = "&" Then
                    ' Jet's & treats Null as empty text, so 'a' & Null gives 'a'. SQLite's ||
                    ' gives NULL when either side is NULL, so such joins come back as Null here.
                    sb.Append("||")
                ElseIf s = "?" OrElse s.StartsWith("@") Then
                    Dim hedef As String = ""
                    If degerlerde AndAlso derinlik = 1 AndAlso degerNo < kolonlar.Count Then hedef = kolonlar(degerNo)
                    If sette Then hedef = setKolon
                    sb.Append(Slot(If(s = "?", "", s), KolonTipi(tablo, hedef)))
                ElseIf Char.IsLetter(ad(0)) OrElse ad(0) = "_"c Then
                    Dim buyuk As String = If(s.StartsWith("["), "", ad.ToUpperInvariant())
                    If tur = "" Then tur = buyuk
                    If (onceki = "INTO" AndAlso tur = "INSERT") OrElse (onceki = "UPDATE" AndAlso tablo Is Nothing) Then tablo = ad
                    If buyuk = "VALUES" Then degerlerGeldi = True
                    If tur = "UPDATE" AndAlso buyuk = "SET" Then sette = True
                    If buyuk = "WHERE" Then sette = False
                    If sette AndAlso sonraki = "=" Then setKolon = ad
                    If kolonda AndAlso derinlik = 1 Then
                        kolonlar.Add(ad)
                        sb.Append(s)
                    ElseIf tur = "UPDATE" AndAlso tablo IsNot Nothing AndAlso onceki <> "UPDATE" AndAlso sonraki = "." AndAlso String.Equals(ad, tablo, StringComparison.OrdinalIgnoreCase) Then
                        ' UPDATE T SET T.col = …: SQLite takes no table name before a column here.
                        i = t.IndexOf(".", i)
                    ElseIf degerlerde AndAlso derinlik = 1 AndAlso sonraki <> "(" AndAlso buyuk <> "NULL" AndAlso buyuk <> "TRUE" AndAlso buyuk <> "FALSE" Then
                        sb.Append(Slot(ad, KolonTipi(tablo, If(degerNo < kolonlar.Count, kolonlar(degerNo), ""))))
                    ElseIf sonraki = "(" AndAlso Fonksiyonlar.ContainsKey(ad) Then
                        sb.Append(Fonksiyonlar(ad))
                    ElseIf buyuk = "TRUE" OrElse buyuk = "FALSE" Then
                        sb.Append(If(buyuk = "TRUE", "-1", "0"))
                    ElseIf Cnn.Queries.ContainsKey(ad) AndAlso onceki <> "." AndAlso sonraki <> "." AndAlso sonraki <> "(" Then
                        Dim q() As String = Cnn.Queries(ad)
                        For Each p As String In ParametreListesi(q(1))
                            Dim ps() As String = p.Trim().Split(New Char() {" "c}, 2)
                            Slot(ps(0), If(ps.Length > 1, ps(1), ""))
                        Next
                        sb.Append("(" & Translate(q(2)) & ")" & If(sonraki.ToUpperInvariant() = "AS", "", " AS [" & ad & "]"))
                    Else
                        sb.Append(s)
                    End If
                    onceki = If(buyuk = "", ad, buyuk)
                    i += 1
                    Continue While
                Else
                    sb.Append(s)
                End If
                If s.Trim() <> "" Then onceki = s
                i += 1
            End While
            Return sb.ToString()
        End Function

        ' The placeholder of a parameter: a new position for ?, the same one for a name seen before.
        Private Function Slot(ad As String, tip As String) As String
            Dim k As Integer = If(ad = "", -1, Slots.FindIndex(Function(x) String.Equals(x, ad, StringComparison.OrdinalIgnoreCase)))
            If k < 0 Then
                Slots.Add(ad)
                SlotTypes.Add(tip)
                k = Slots.Count - 1
            ElseIf SlotTypes(k) = "" Then
                SlotTypes(k) = tip
            End If
            Return "@p" & (k + 1)
        End Function

        Private Function KolonTipi(tablo As String, kolon As String) As String
            If tablo Is Nothing OrElse kolon = "" Then Return ""
            If Not Cnn.Columns.ContainsKey(tablo) Then
                Dim d As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                Using c As SqliteCommand = Cnn.Db.CreateCommand()
                    c.CommandText = "PRAGMA table_info([" & tablo & "])"
                    Using r As SqliteDataReader = c.ExecuteReader()
                        While r.Read()
                            d(r.GetString(1)) = r.GetString(2)
                        End While
                    End Using
                End Using
                Cnn.Columns(tablo) = d
            End If
            Dim tip As String = ""
            Cnn.Columns(tablo).TryGetValue(kolon.Substring(kolon.LastIndexOf("."c) + 1).Trim("["c, "]"c), tip)
            Return tip
        End Function

        Private Shared Function SonrakiParca(t As List(Of String), i As Integer) As String
            For j As Integer = i + 1 To t.Count - 1
                If t(j).Trim() <> "" Then Return t(j)
            Next
            Return ""
        End Function

        ' Tokens: quoted strings, [names], @names, words, runs of blanks, and single other characters.
        Private Shared Function Parcala(sql As String) As List(Of String)
            Dim t As New List(Of String)
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim j As Integer = i + 1
                ' Only single quotes make a text literal here. Jet also reads "abc" as text, but
                ' this tokenizer splits it into words that are translated and passed on, and
                ' SQLite first takes "abc" as a column name.
                If c = "'"c Then
                    While j < sql.Length AndAlso Not (sql(j) = "'"c AndAlso Not (j + 1 < sql.Length AndAlso sql(j + 1) = "'"c))
                        j += If(sql(j) = "'"c, 2, 1)
                    End While
                    j += 1
                ElseIf c = "["c Then
                    j = sql.IndexOf("]"c, i) + 1
                    If j = 0 Then j = sql.Length
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c OrElse c = "@"c Then
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c)
                        j += 1
                    End While
                ElseIf Char.IsWhiteSpace(c) Then
                    While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    End While
                End If
                t.Add(sql.Substring(i, Math.Min(j, sql.Length) - i))
                i = j
            End While
            Return t
        End Function

        Private Shared Function ParametreListesi(s As String) As List(Of String)
            Dim l As New List(Of String)
            Dim d As Integer = 0, bas As Integer = 0
            For i As Integer = 0 To s.Length - 1
                If s(i) = "("c Then d += 1
                If s(i) = ")"c Then d -= 1
                If s(i) = ","c AndAlso d = 0 Then l.Add(s.Substring(bas, i - bas)) : bas = i + 1
            Next
            If s.Trim() <> "" Then l.Add(s.Substring(bas))
            Return l
        End Function

        ' The value of a parameter as stored: converted to its OleDbType, then to the column or declared
        ' type it meets when it arrived as text.
        Friend Shared Function ToDb(p As OleDbParameter, hedef As String) As Object
            Dim tip As String = TipAdi(p.OleDbType)
            If hedef <> "" AndAlso (tip = "" OrElse tip = "TEXT") AndAlso TypeOf p.Value Is String Then tip = hedef
            Return ToDb(p.Value, tip)
        End Function

        Private Shared Function TipAdi(t As OleDbType) As String
            Select Case t
                Case OleDbType.Integer : Return "INT"
                ' Currency and Decimal values become Double here, while Jet stores Currency as
                ' fixed-point with four decimal places.
                Case OleDbType.Currency, OleDbType.Decimal, OleDbType.Numeric : Return "DOUBLE"
                Case OleDbType.Date : Return "DATETIME"
                Case OleDbType.Boolean : Return "YESNO"
                Case OleDbType.VarChar : Return "TEXT"
            End Select
            Return ""
        End Function

        Friend Shared Function ToDb(v As Object, tip As String) As Object
            If v Is Nothing OrElse IsDBNull(v) Then Return DBNull.Value
            Dim k As CultureInfo = CultureInfo.CurrentCulture
            tip = tip.ToUpperInvariant()
            If tip = "" Then
                If TypeOf v Is Date Then tip = "DATETIME"
                If TypeOf v Is Boolean Then tip = "YESNO"
                If TypeOf v Is Decimal Then tip = "DOUBLE"
            End If
            If tip.Contains("DATE") OrElse tip.Contains("TIME") Then Return Convert.ToDateTime(v, k).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
            If tip = "YESNO" OrElse tip.StartsWith("BIT") OrElse tip.StartsWith("BOOL") Then Return If(Convert.ToBoolean(v, k), -1, 0)
            If tip.Contains("INT") OrElse tip = "LONG" OrElse tip = "BYTE" Then Return Convert.ToInt64(v, k)
            If tip = "CURRENCY" OrElse tip = "DOUBLE" OrElse tip = "SINGLE" OrElse tip.StartsWith("DECIMAL") OrElse tip.StartsWith("NUMERIC") Then Return Convert.ToDouble(v, k)
            If tip.StartsWith("TEXT") OrElse tip.Contains("CHAR") OrElse tip = "MEMO" Then Return Convert.ToString(v, k)
            Return v
        End Function

        ' Reads every row into dt; a column takes the type SQLite reports, or that of its values.
        Friend Shared Sub Fill(c As SqliteCommand, dt As DataTable)
            Using r As SqliteDataReader = c.ExecuteReader()
                Dim satirlar As New List(Of Object())
                While r.Read()
                    Dim v(r.FieldCount - 1) As Object
                    r.GetValues(v)
                    satirlar.Add(v)
                End While
                For i As Integer = 0 To r.FieldCount - 1
                    Dim tip As Type = Nothing
                    For Each v As Object() In satirlar
                        If IsDBNull(v(i)) Then Continue For
                        If tip Is Nothing OrElse tip Is v(i).GetType() Then
                            tip = v(i).GetType()
                        ElseIf (tip Is GetType(Long) OrElse tip Is GetType(Double)) AndAlso (TypeOf v(i) Is Long OrElse TypeOf v(i) Is Double) Then
                            tip = GetType(Double)
                        Else
                            tip = GetType(Object)
                        End If
                    Next
                    Dim ad As String = r.GetName(i)
                    Dim n As Integer = 1
                    While dt.Columns.Contains(ad)
                        ad = r.GetName(i) & n
                        n += 1
                    End While
                    dt.Columns.Add(ad, If(tip, GetType(String)))
                Next
                For Each v As Object() In satirlar
                    dt.Rows.Add(v)
                Next
            End Using
        End Sub

        ' CREATE PROCEDURE|VIEW name [(params)] AS select: kept as a saved query, as Jet keeps it.
        Friend Shared Function SaveQuery(cnn As OleDbConnection, sql As String) As Boolean
            Dim m As Match = Regex.Match(sql, "^\s*CREATE\s+(?:PROCEDURE|VIEW)\s+\[?(\w+)\]?\s*(?:\((.*?)\))?\s+AS\s+(.*?)[\s;]*$", RegexOptions.IgnoreCase Or RegexOptions.Singleline)
            If Not m.Success Then Return False
            Exec(cnn.Db, "CREATE TABLE IF NOT EXISTS MSysQueries (Name TEXT PRIMARY KEY, Parameters TEXT, SqlText TEXT)")
            Exec(cnn.Db, "INSERT OR REPLACE INTO MSysQueries VALUES (@p1, @p2, @p3)", m.Groups(1).Value, m.Groups(2).Value, m.Groups(3).Value)
            LoadQueries(cnn)
            Return True
        End Function

        Friend Shared Sub LoadQueries(cnn As OleDbConnection)
            cnn.Queries.Clear()
            Using c As SqliteCommand = cnn.Db.CreateCommand()
                c.CommandText = "SELECT Name, Parameters, SqlText FROM MSysQueries"
                Try
                    Using r As SqliteDataReader = c.ExecuteReader()
                        While r.Read()
                            cnn.Queries(r.GetString(0)) = New String() {r.GetString(0), r.GetString(1), r.GetString(2)}
                        End While
                    End Using
                Catch ex As SqliteException
                    ' no saved queries in this file
                End Try
            End Using
        End Sub

        ' Runs a schema script (statements ending in ";", "--" comment lines) in one transaction.
        Friend Shared Sub RunScript(cnn As OleDbConnection, script As String)
            Dim metin As String = Regex.Replace(script, "^\s*--.*$", "", RegexOptions.Multiline)
            Using tx As SqliteTransaction = cnn.Db.BeginTransaction()
                For Each komut As String In metin.Split(";"c)
                    Dim c As New OleDbCommand(komut, cnn)
                    If komut.Trim() <> "" Then c.ExecuteNonQuery()
                Next
                tx.Commit()
            End Using
        End Sub

        Friend Shared Sub Exec(db As SqliteConnection, sql As String, ParamArray values() As Object)
            Using c As SqliteCommand = db.CreateCommand()
                c.CommandText = sql
                For k As Integer = 0 To values.Length - 1
                    c.Parameters.Add(New SqliteParameter("@p" & (k + 1), values(k)))
                Next
                c.ExecuteNonQuery()
            End Using
        End Sub

        Friend Shared Function DataSource(cs As String) As String
            For Each parca As String In cs.Split(";"c)
                Dim kv() As String = parca.Split(New Char() {"="c}, 2)
                If kv.Length = 2 AndAlso kv(0).Trim().Equals("Data Source", StringComparison.OrdinalIgnoreCase) Then Return kv(1).Trim()
            Next
            Throw New ArgumentException("Data Source is missing from the connection string.")
        End Function

        ' A Windows-style path as a file of this machine; Jet finds files whatever their letter case.
        Friend Shared Function LocalPath(yol As String) As String
            yol = yol.Replace("\"c, Path.DirectorySeparatorChar)
            Dim klasor As String = Path.GetDirectoryName(Path.GetFullPath(yol))
            If Directory.Exists(klasor) Then
                For Each f As String In Directory.GetFiles(klasor)
                    If String.Equals(Path.GetFileName(f), Path.GetFileName(yol), StringComparison.OrdinalIgnoreCase) Then Return f
                Next
            End If
            Return Path.GetFullPath(yol)
        End Function
    End Class

End Namespace
