' Stands in for System.Data.OleDb with the Jet OLE DB provider (Microsoft.Jet.OLEDB.4.0): the program's .mdb
' files are SQLite databases, opened through Mono.Data.Sqlite. Only the members the program calls. Compiled into
' the program, these types are the ones its code binds to.
' Jet behaviour kept for the SQL the program sends: ? parameters bind by position; #date# literals, and date
' texts or Date values written into Date/Time columns, are stored as 'yyyy-MM-dd HH:mm:ss' text, so they compare
' as dates; "text" is a string literal; DELETE * FROM; + next to a text operand joins text; Format$ and Ucase$.
' Read back: Yes/No as Boolean, Date/Time as Date, Currency as Decimal, Long/Integer as Integer.
Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Private theFile As String
        Friend Db As Global.Mono.Data.Sqlite.SqliteConnection

        Shared Sub New()
            Global.Mono.Data.Sqlite.SqliteFunction.RegisterFunction(GetType(JetFormat))
        End Sub

        Public Sub New(ByVal connectionString As String)
            ' Provider=...;Data Source=<file>;
            For Each part As String In connectionString.Split(";"c)
                If part.Trim.ToUpper.StartsWith("DATA SOURCE=") Then theFile = part.Substring(part.IndexOf("=") + 1).Trim
            Next
        End Sub

        Public Sub Open()
            Dim path As String = FindPath(theFile)
            If Not IO.File.Exists(path) Then Throw New IO.FileNotFoundException("Could not find file '" & theFile & "'.")
            Db = New Global.Mono.Data.Sqlite.SqliteConnection("Data Source=" & path)
            Db.Open()
        End Sub

        Public Sub Close()
            If Db IsNot Nothing Then Db.Dispose()
            Db = Nothing
        End Sub

        ' Backslashes become '/', and each part of the path that is not there as spelled is looked up in
        ' either case.
        Private Shared Function FindPath(ByVal name As String) As String
            Dim path As String = name.Replace("\", "/")
            If IO.File.Exists(path) Then Return path
            Dim found As String = If(path.StartsWith("/"), "/", "")
            For Each part As String In path.Split("/"c)
                If part = "" Then Continue For
                Dim nextPath As String = IO.Path.Combine(found, part)
                If Not IO.File.Exists(nextPath) AndAlso Not IO.Directory.Exists(nextPath) AndAlso IO.Directory.Exists(If(found = "", ".", found)) Then
                    For Each entry As String In IO.Directory.GetFileSystemEntries(If(found = "", ".", found))
                        If String.Compare(IO.Path.GetFileName(entry), part, True) = 0 Then nextPath = IO.Path.Combine(found, IO.Path.GetFileName(entry))
                    Next
                End If
                found = nextPath
            Next
            Return found
        End Function
    End Class

    Public Class OleDbParameterCollection
        Friend Values As New ArrayList

        Public Sub AddWithValue(ByVal parameterName As String, ByVal value As Object)
            Values.Add(value)
        End Sub

        Public Sub Clear()
            Values.Clear()
        End Sub
    End Class

    Public Class OleDbCommand
        Implements IDisposable
        Public Connection As OleDbConnection
        Public CommandText As String
        Private ReadOnly theParameters As New OleDbParameterCollection

        Public Sub New()
        End Sub

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            CommandText = cmdText
            Me.Connection = connection
        End Sub

        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return theParameters
            End Get
        End Property

        Public Function ExecuteNonQuery() As Integer
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = ToSqlite()
                Return cmd.ExecuteNonQuery()
            End Using
        End Function

        ' The command in SQLite's words: Jet's SQL rewritten, each ? as a numbered parameter.
        Friend Function ToSqlite() As Global.Mono.Data.Sqlite.SqliteCommand
            If Connection Is Nothing OrElse Connection.Db Is Nothing Then Throw New InvalidOperationException("The connection is not open.")
            Dim toks As ArrayList = Tokens(CommandText)
            Dim cmd As Global.Mono.Data.Sqlite.SqliteCommand = Connection.Db.CreateCommand()
            Dim dateCols As ArrayList = DateTargets(toks)
            Dim sql As New Text.StringBuilder
            Dim n As Integer = 0
            For i As Integer = 0 To toks.Count - 1
                Dim t As String = toks(i)
                Dim u As String = t.ToUpper
                If t = "?" Then
                    Dim v As Object = Nothing
                    If n < theParameters.Values.Count Then v = theParameters.Values(n)
                    If TypeOf v Is Date OrElse (TypeOf v Is String AndAlso dateCols.Contains(i)) Then v = ToIso(v)
                    cmd.Parameters.Add(New Global.Mono.Data.Sqlite.SqliteParameter("@p" & n, If(v Is Nothing, DBNull.Value, v)))
                    t = "@p" & n
                    n += 1
                ElseIf t.StartsWith("#") Then
                    t = Quote(ToIso(t.Trim("#"c)))
                ElseIf t.StartsWith("""") Then
                    t = Quote(t.Substring(1, t.Length - 2).Replace("""""", """"))
                ElseIf t.StartsWith("'") AndAlso dateCols.Contains(i) Then
                    t = Quote(ToIso(t.Substring(1, t.Length - 2).Replace("''", "'")))
                ElseIf u = "*" AndAlso Neighbour(toks, i, -1).ToUpper = "DELETE" Then
                    t = ""
                ElseIf t = "+" AndAlso (IsText(Neighbour(toks, i, -1), n - 1) OrElse IsText(Neighbour(toks, i, 1), n)) Then
                    t = "||"
                ElseIf u = "FORMAT$" Then
                    t = "jetformat"
                ElseIf u = "UCASE$" Then
                    t = "upper"
                End If
                sql.Append(t)
            Next
            cmd.CommandText = sql.ToString
            Return cmd
        End Function

        Private Function IsText(ByVal tok As String, ByVal param As Integer) As Boolean
            If tok.StartsWith("'") Then Return True
            Return tok = "?" AndAlso param >= 0 AndAlso param < theParameters.Values.Count AndAlso TypeOf theParameters.Values(param) Is String
        End Function

        ' The positions of the values an INSERT or UPDATE writes into Date/Time columns, when the value is one
        ' quoted text or one ?.
        Private Function DateTargets(ByVal toks As ArrayList) As ArrayList
            Dim found As New ArrayList
            Dim words As New ArrayList      ' indexes of the tokens that are not blanks
            For i As Integer = 0 To toks.Count - 1
                If toks(i).Trim <> "" Then words.Add(i)
            Next
            If words.Count < 4 Then Return found
            Dim first As String = toks(words(0)).ToUpper
            Dim k As Integer = If(first = "INSERT", 2, 1)
            If (first <> "INSERT" AndAlso first <> "UPDATE") Then Return found
            Dim table As String = toks(words(k))
            If table.StartsWith("[") Then table = table.Substring(1, table.Length - 2)
            Dim dateNames As New ArrayList
            Using info As Global.Mono.Data.Sqlite.SqliteCommand = Connection.Db.CreateCommand()
                info.CommandText = "PRAGMA table_info(" & Quote(table) & ")"
                Using r As Global.Mono.Data.Sqlite.SqliteDataReader = info.ExecuteReader()
                    While r.Read()
                        If CStr(r("type")).ToUpper.StartsWith("DATE") Then dateNames.Add(CStr(r("name")).ToUpper)
                    End While
                End Using
            End Using
            If dateNames.Count = 0 Then Return found
            ' Split into top-level items: (a, b) lists of an INSERT, or the a = x pieces of an UPDATE's SET.
            Dim items As New ArrayList
            Dim item As New ArrayList
            Dim depth As Integer = 0
            For w As Integer = k + 1 To words.Count - 1
                Dim t As String = toks(words(w)).ToUpper
                If t = "(" Then depth += 1
                If t = ")" Then depth -= 1
                If t = "WHERE" AndAlso depth = 0 Then Exit For
                If (t = "," AndAlso depth <= 1) OrElse (depth = 0 AndAlso t = ")") OrElse (depth = 1 AndAlso t = "(") Then
                    items.Add(item) : item = New ArrayList
                ElseIf t <> "SET" AndAlso t <> "VALUES" Then
                    item.Add(words(w))
                End If
            Next
            items.Add(item)
            If first = "INSERT" Then
                ' items: the column names, an empty piece between the lists, then the values
                Dim cols As New ArrayList
                For Each it As ArrayList In items
                    If it.Count > 0 Then cols.Add(it)
                Next
                Dim nCols As Integer = cols.Count \ 2
                For c As Integer = 0 To nCols - 1
                    If cols(c).Count = 1 AndAlso cols(nCols + c).Count = 1 AndAlso dateNames.Contains(Unbracket(toks(cols(c)(0)))) Then found.Add(cols(nCols + c)(0))
                Next
            Else
                For Each it As ArrayList In items
                    If it.Count = 3 AndAlso toks(it(1)) = "=" AndAlso dateNames.Contains(Unbracket(toks(it(0)))) Then found.Add(it(2))
                Next
            End If
            Return found
        End Function

        Private Shared Function Unbracket(ByVal name As String) As String
            Return name.Trim("["c, "]"c).ToUpper
        End Function

        Private Shared Function Neighbour(ByVal toks As ArrayList, ByVal i As Integer, ByVal stepBy As Integer) As String
            i += stepBy
            While i >= 0 AndAlso i < toks.Count AndAlso toks(i).Trim = ""
                i += stepBy
            End While
            If i < 0 OrElse i >= toks.Count Then Return ""
            Return toks(i)
        End Function

        ' Splits SQL into 'text', "text", [name], #date#, words, blanks and single characters.
        Private Shared Function Tokens(ByVal sql As String) As ArrayList
            Dim toks As New ArrayList
            Dim i As Integer = 0
            While i < sql.Length
                Dim c As Char = sql(i)
                Dim j As Integer = i + 1
                If c = "'"c OrElse c = """"c Then
                    Do
                        j = sql.IndexOf(c, j) + 1
                        If j = 0 Then j = sql.Length : Exit Do
                        If j < sql.Length AndAlso sql(j) = c Then j += 1 Else Exit Do
                    Loop
                ElseIf c = "["c OrElse c = "#"c Then
                    j = sql.IndexOf(If(c = "["c, "]"c, "#"c), j) + 1
                    If j = 0 Then j = sql.Length
                ElseIf Char.IsWhiteSpace(c) Then
                    While j < sql.Length AndAlso Char.IsWhiteSpace(sql(j))
                        j += 1
                    End While
                ElseIf Char.IsLetterOrDigit(c) OrElse c = "_"c Then
                    While j < sql.Length AndAlso (Char.IsLetterOrDigit(sql(j)) OrElse sql(j) = "_"c OrElse sql(j) = "$"c OrElse sql(j) = "."c)
                        j += 1
                    End While
                End If
                toks.Add(sql.Substring(i, j - i))
                i = j
            End While
            Return toks
        End Function

        Private Shared Function Quote(ByVal text As String) As String
            Return "'" & text.Replace("'", "''") & "'"
        End Function

        ' A Date, or a text that reads as a date the US way, as the stored 'yyyy-MM-dd HH:mm:ss'; other text as is.
        Friend Shared Function ToIso(ByVal value As Object) As String
            Dim d As Date
            If TypeOf value Is Date Then
                d = value
            ElseIf Not Date.TryParse(CStr(value), Globalization.CultureInfo.GetCultureInfo("en-US"), Globalization.DateTimeStyles.None, d) Then
                Return CStr(value)
            End If
            Return d.ToString("yyyy-MM-dd HH:mm:ss", Globalization.CultureInfo.InvariantCulture)
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Implements IDisposable
        Public SelectCommand As OleDbCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal selectCommand As OleDbCommand)
            Me.SelectCommand = selectCommand
        End Sub

        Public Function Fill(ByVal dataSet As DataSet) As Integer
            Return Fill(dataSet, "Table")
        End Function

        ' Column types come from the declared types; Jet's Long/Integer read back as Integer.
        Public Function Fill(ByVal dataSet As DataSet, ByVal srcTable As String) As Integer
            Dim table As New DataTable(srcTable)
            Using cmd As Global.Mono.Data.Sqlite.SqliteCommand = SelectCommand.ToSqlite()
                Using r As Global.Mono.Data.Sqlite.SqliteDataReader = cmd.ExecuteReader()
                    For i As Integer = 0 To r.FieldCount - 1
                        Dim type As Type = r.GetFieldType(i)
                        Dim declared As String = r.GetDataTypeName(i).ToUpper
                        If declared.StartsWith("LONG") OrElse declared.StartsWith("INTEGER") Then type = GetType(Integer)
                        Dim name As String = r.GetName(i)
                        Dim k As Integer = 1
                        While table.Columns.Contains(name)
                            name = r.GetName(i) & k
                            k += 1
                        End While
                        table.Columns.Add(name, type)
                    Next
                    Dim values(r.FieldCount - 1) As Object
                    While r.Read()
                        r.GetValues(values)
                        table.Rows.Add(values)
                    End While
                End Using
            End Using
            dataSet.Tables.Add(table)
            Return table.Rows.Count
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
        End Sub
    End Class

    ' Jet's Format$(value, format) as ORDER BY uses it: a date in the given date format (m is the month when the
    ' format has no time part); other values as they are.
    <Global.Mono.Data.Sqlite.SqliteFunction(Name:="jetformat", Arguments:=2, FuncType:=Global.Mono.Data.Sqlite.FunctionType.Scalar)>
    Friend Class JetFormat
        Inherits Global.Mono.Data.Sqlite.SqliteFunction

        Public Overrides Function Invoke(ByVal args() As Object) As Object
            Dim d As Date
            Dim fmt As String = CStr(args(1))
            If IsDBNull(args(0)) OrElse Not Date.TryParse(CStr(args(0)), Globalization.CultureInfo.GetCultureInfo("en-US"), Globalization.DateTimeStyles.None, d) Then Return args(0)
            If fmt.ToLower.IndexOfAny("hns".ToCharArray) < 0 Then fmt = fmt.Replace("m", "M")
            Return Microsoft.VisualBasic.Format(d, fmt)
        End Function
    End Class

End Namespace
