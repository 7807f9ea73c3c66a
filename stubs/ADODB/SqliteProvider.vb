' Stand-in for the ADO library over SQLite: the SQLite provider (SQLOLEDB and Jet .mdb databases).
Imports System.Data
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Friend Class SqliteProvider
    Inherits Provider
    Private ReadOnly Baza As SqliteConnection

    Public Sub New(plik As String, musiIstniec As Boolean)
        If musiIstniec AndAlso Not File.Exists(plik) Then Throw New FileNotFoundException("Could not find file '" & plik & "'.", plik)
        Baza = New SqliteConnection("Data Source=" & plik & ";Version=3")
        Baza.Open()
        Try
            Uruchom("PRAGMA busy_timeout = 30000", Nothing)
            Uruchom("SELECT count(*) FROM sqlite_master", Nothing)
        Catch
            Baza.Dispose()
            Throw
        End Try
    End Sub

    Private Function Polecenie(sql As String, argumenty As IEnumerable(Of Object)) As SqliteCommand
        Dim c As New SqliteCommand(sql, Baza)
        If argumenty IsNot Nothing Then
            For Each a In argumenty
                c.Parameters.Add(New SqliteParameter With {.Value = If(a, DBNull.Value)})
            Next
        End If
        Return c
    End Function

    Private Function Uruchom(sql As String, argumenty As IEnumerable(Of Object)) As Integer
        Using c = Polecenie(sql, argumenty)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Private Function Pobierz(sql As String, argumenty As IEnumerable(Of Object)) As DataTable
        Using c = Polecenie(sql, argumenty), a As New SqliteDataAdapter(c)
            Dim t As New DataTable
            a.Fill(t)
            Return t
        End Using
    End Function

    Private Shared Function Norm(v As Object) As Object
        ' SQLite gives back every integer as Long; those that fit Integer are narrowed, whatever
        ' type the column was declared with.
        If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
        Return v
    End Function

    ' T-SQL the program sends that SQLite does not take: sysindexes guards and IDENTITY columns.
    Private Shared Function TSql(sql As String) As String
        ' Only sysindexes guards are handled, and their condition is dropped: SQLite's own IF NOT
        ' EXISTS or IF EXISTS on the index name decides instead.
        Dim m = Regex.Match(sql, "^\s*IF\s+(NOT\s+)?EXISTS\s*\(\s*SELECT\s+name\s+FROM\s+sysindexes\b[^)]*\)\s*", RegexOptions.IgnoreCase)
        If m.Success Then
            sql = sql.Substring(m.Length)
            sql = Regex.Replace(sql, "^CREATE\s+(UNIQUE\s+)?INDEX\s+", "CREATE $1INDEX IF NOT EXISTS ", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "^DROP\s+INDEX\s+\[?\w+\]?\.", "DROP INDEX IF EXISTS ", RegexOptions.IgnoreCase)
        End If
        ' The seed and increment are dropped, so keys start at 1 and step by 1 whatever IDENTITY
        ' asked, and the column always becomes the primary key.
        Return Regex.Replace(sql, "\bINT\s+IDENTITY(\s*\(\s*\d+\s*,\s*\d+\s*\))?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
    End Function

    Public Overrides Sub Wykonaj(sql As String)
        Uruchom(TSql(sql), Nothing)
    End Sub

    Public Overrides Function Czytaj(sql As String, argumenty As Object(), ByRef nazwy As String(), ByRef tekstowe As Boolean()) As List(Of Wiersz)
        ' The rowid is loaded with each row so that Update/Delete find it again (foto has no key).
        Dim t As DataTable = Nothing, od = 0
        If sql.TrimStart().StartsWith("SELECT ", StringComparison.OrdinalIgnoreCase) Then
            Try
                t = Pobierz("SELECT _ROWID_ AS [$rowid], " & sql.TrimStart().Substring(7), argumenty)
                od = 1
            Catch
            End Try
        End If
        If t Is Nothing Then t = Pobierz(sql, argumenty)
        nazwy = New String(t.Columns.Count - od - 1) {}
        tekstowe = New Boolean(nazwy.Length - 1) {}
        For i = 0 To nazwy.Length - 1
            nazwy(i) = t.Columns(i + od).ColumnName
            tekstowe(i) = t.Columns(i + od).DataType Is GetType(String)
        Next
        Dim wiersze As New List(Of Wiersz)
        For Each w As DataRow In t.Rows
            wiersze.Add(New Wiersz(If(od = 1, w(0), Nothing), w.ItemArray.Skip(od).Select(AddressOf Norm).ToArray()))
        Next
        Return wiersze
    End Function

    Public Overrides Function Wstaw(tabela As String, nazwy As List(Of String), wartosci As List(Of Object), ByRef klucz As Object) As Dictionary(Of String, Object)
        If nazwy.Count = 0 Then
            Uruchom("INSERT INTO [" & tabela & "] DEFAULT VALUES", Nothing)
        Else
            Uruchom("INSERT INTO [" & tabela & "] ([" & String.Join("], [", nazwy) & "]) VALUES (" & String.Join(", ", nazwy.Select(Function(n) "?")) & ")", wartosci)
        End If
        Dim t = Pobierz("SELECT _ROWID_ AS [$rowid], * FROM [" & tabela & "] WHERE _ROWID_ = last_insert_rowid()", Nothing)
        klucz = t.Rows(0)(0)
        Dim zapisany As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 1 To t.Columns.Count - 1
            zapisany(t.Columns(i).ColumnName) = Norm(t.Rows(0)(i))
        Next
        Return zapisany
    End Function

    Public Overrides Sub Zmien(tabela As String, klucz As Object, nazwy As List(Of String), wartosci As List(Of Object))
        Dim a As New List(Of Object)(wartosci) From {klucz}
        If Uruchom("UPDATE [" & tabela & "] SET [" & String.Join("] = ?, [", nazwy) & "] = ? WHERE _ROWID_ = ?", a) = 0 Then
            Throw New InvalidOperationException("Row cannot be located for updating.")
        End If
    End Sub

    Public Overrides Sub Usun(tabela As String, klucz As Object)
        If Uruchom("DELETE FROM [" & tabela & "] WHERE _ROWID_ = ?", {klucz}) = 0 Then
            Throw New InvalidOperationException("Row cannot be located for updating.")
        End If
    End Sub

    Public Overrides Sub Zamknij()
        Baza.Dispose()
    End Sub
End Class
