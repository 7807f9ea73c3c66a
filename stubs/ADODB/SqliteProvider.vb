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
            Run("PRAGMA busy_timeout = 30000", Nothing)
            Run("SELECT count(*) FROM sqlite_master", Nothing)
        Catch
            Baza.Dispose()
            Throw
        End Try
    End Sub

    Private Function Cmd(sql As String, args As IEnumerable(Of Object)) As SqliteCommand
        Dim c As New SqliteCommand(sql, Baza)
        If args IsNot Nothing Then
            For Each a In args
                c.Parameters.Add(New SqliteParameter With {.Value = If(a, DBNull.Value)})
            Next
        End If
        Return c
    End Function

    Private Function Run(sql As String, args As IEnumerable(Of Object)) As Integer
        Using c = Cmd(sql, args)
            Return c.ExecuteNonQuery()
        End Using
    End Function

    Private Function Tabela(sql As String, args As IEnumerable(Of Object)) As DataTable
        Using c = Cmd(sql, args), a As New SqliteDataAdapter(c)
            Dim t As New DataTable
            a.Fill(t)
            Return t
        End Using
    End Function

    Private Shared Function Norm(v As Object) As Object
        If TypeOf v Is Long AndAlso CLng(v) >= Integer.MinValue AndAlso CLng(v) <= Integer.MaxValue Then Return CInt(v)
        Return v
    End Function

    ' T-SQL the program sends that SQLite does not take: sysindexes guards and IDENTITY columns.
    Private Shared Function TSql(sql As String) As String
        Dim m = Regex.Match(sql, "^\s*IF\s+(NOT\s+)?EXISTS\s*\(\s*SELECT\s+name\s+FROM\s+sysindexes\b[^)]*\)\s*", RegexOptions.IgnoreCase)
        If m.Success Then
            sql = sql.Substring(m.Length)
            sql = Regex.Replace(sql, "^CREATE\s+(UNIQUE\s+)?INDEX\s+", "CREATE $1INDEX IF NOT EXISTS ", RegexOptions.IgnoreCase)
            sql = Regex.Replace(sql, "^DROP\s+INDEX\s+\[?\w+\]?\.", "DROP INDEX IF EXISTS ", RegexOptions.IgnoreCase)
        End If
        Return Regex.Replace(sql, "\bINT\s+IDENTITY(\s*\(\s*\d+\s*,\s*\d+\s*\))?(\s+PRIMARY\s+KEY)?", "INTEGER PRIMARY KEY AUTOINCREMENT", RegexOptions.IgnoreCase)
    End Function

    Public Overrides Sub Execute(sql As String)
        Run(TSql(sql), Nothing)
    End Sub

    Public Overrides Function Query(sql As String, args As Object(), ByRef names As String(), ByRef isText As Boolean()) As List(Of Row)
        ' The rowid is loaded with each row so that Update/Delete find it again (foto has no key).
        Dim t As DataTable = Nothing, od = 0
        If sql.TrimStart().StartsWith("SELECT ", StringComparison.OrdinalIgnoreCase) Then
            Try
                t = Tabela("SELECT _ROWID_ AS [$rowid], " & sql.TrimStart().Substring(7), args)
                od = 1
            Catch
            End Try
        End If
        If t Is Nothing Then t = Tabela(sql, args)
        names = New String(t.Columns.Count - od - 1) {}
        isText = New Boolean(names.Length - 1) {}
        For i = 0 To names.Length - 1
            names(i) = t.Columns(i + od).ColumnName
            isText(i) = t.Columns(i + od).DataType Is GetType(String)
        Next
        Dim wiersze As New List(Of Row)
        For Each w As DataRow In t.Rows
            wiersze.Add(New Row(If(od = 1, w(0), Nothing), w.ItemArray.Skip(od).Select(AddressOf Norm).ToArray()))
        Next
        Return wiersze
    End Function

    Public Overrides Function Insert(table As String, names As List(Of String), vals As List(Of Object), ByRef key As Object) As Dictionary(Of String, Object)
        If names.Count = 0 Then
            Run("INSERT INTO [" & table & "] DEFAULT VALUES", Nothing)
        Else
            Run("INSERT INTO [" & table & "] ([" & String.Join("], [", names) & "]) VALUES (" & String.Join(", ", names.Select(Function(n) "?")) & ")", vals)
        End If
        Dim t = Tabela("SELECT _ROWID_ AS [$rowid], * FROM [" & table & "] WHERE _ROWID_ = last_insert_rowid()", Nothing)
        key = t.Rows(0)(0)
        Dim wiersz As New Dictionary(Of String, Object)(StringComparer.OrdinalIgnoreCase)
        For i = 1 To t.Columns.Count - 1
            wiersz(t.Columns(i).ColumnName) = Norm(t.Rows(0)(i))
        Next
        Return wiersz
    End Function

    Public Overrides Sub Update(table As String, key As Object, names As List(Of String), vals As List(Of Object))
        Dim a As New List(Of Object)(vals) From {key}
        If Run("UPDATE [" & table & "] SET [" & String.Join("] = ?, [", names) & "] = ? WHERE _ROWID_ = ?", a) = 0 Then
            Throw New InvalidOperationException("Row cannot be located for updating.")
        End If
    End Sub

    Public Overrides Sub Delete(table As String, key As Object)
        If Run("DELETE FROM [" & table & "] WHERE _ROWID_ = ?", {key}) = 0 Then
            Throw New InvalidOperationException("Row cannot be located for updating.")
        End If
    End Sub

    Public Overrides Sub Close()
        Baza.Dispose()
    End Sub
End Class
