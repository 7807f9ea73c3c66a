Imports System.Data.OleDb
Imports System.Data.Sql
Imports System.Data.SqlClient
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Removes a Windows account's access in two steps: first the database user, over the ADODB
    ''' connection in string_bazy, then the server login, over a new Windows-authenticated
    ''' SqlConnection to Lokalizacja_bazy.
    ''' </summary>
    Private Sub Klawisz_SQL_usun_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_SQL_usun.Click
        ' A failing statement stops the action and its error is shown instead of the closing
        ' message.
        On Error GoTo Blad_usun
        ' The action runs only when FolderPlikow starts with "C"; any other path gets the
        ' server-only message.
        If Mid(FolderPlikow, 1, 1) = "C" Then
            If SQL_nazwa_komputera.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę komputera", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If SQL_nazwa_uzytkownika.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę użytkownika", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            Dim Czy_baza_istnieje As String = "nie"
            Dim Baza_RCP_SQL As New SqlConnection("Server=" + Lokalizacja_bazy + ";DataBase=;Integrated Security=SSPI;")
            ' The zalvanix database must exist in master before anything is dropped.
            Dim Dane_baza_SQL As SqlCommand = New SqlCommand("SELECT * FROM master..sysdatabases WHERE Name = 'zalvanix'", Baza_RCP_SQL)
            Baza_RCP_SQL.Open()
            ' The result of this call is discarded; only the reader opened on the next line
            ' decides whether zalvanix exists.
            Dane_baza_SQL.ExecuteNonQuery()
            Dim DR As SqlDataReader = Dane_baza_SQL.ExecuteReader
            ' One matching row is enough to set the flag; the row's columns are never read.
            If DR.Read Then
                Czy_baza_istnieje = "tak"
            End If
            ' The reader is disposed before its connection is closed.
            DR.Dispose()
            Dane_baza_SQL.Dispose()
            Baza_RCP_SQL.Close()
            If Czy_baza_istnieje <> "tak" Then
                MsgBox("Baza danych nie jest zainstalowana na tym komputerze", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            ' Doubling "]" keeps each part inside the bracketed identifier, e.g. user a]b becomes
            ' [PC\a]]b].
            Dim Nazwa_konta As String = Replace(SQL_nazwa_komputera.Text, "]", "]]") + "\" + Replace(SQL_nazwa_uzytkownika.Text, "]", "]]")
            Dim Baza_SQL = New ADODB.Connection
            Baza_SQL = New ADODB.Connection
            Baza_SQL.Open(string_bazy)
            ' The database user goes first, through string_bazy; the server login follows on a
            ' separate Windows-authenticated connection. A database user already gone does not
            ' stop the login from being dropped.
            On Error Resume Next
            Baza_SQL.Execute("DROP USER [" + Nazwa_konta + "]")
            ' From here on any failure jumps to Blad_usun again, so a failing DROP LOGIN is
            ' reported and the success message is skipped.
            On Error GoTo Blad_usun
            Baza_SQL.Close()

            ' Uses the same escaped name as DROP USER. For example, computer PC and user jan give
            ' DROP LOGIN [PC\jan].
            Dim Polecenie As String = "DROP LOGIN [" + Nazwa_konta + "]"

            ' The earlier SqlConnection was closed after the existence check, so a new one is
            ' opened with the same connection string.
            Baza_RCP_SQL = New SqlConnection("Server=" + Lokalizacja_bazy + ";DataBase=;Integrated Security=SSPI;")
            Dane_baza_SQL = New SqlCommand(Polecenie, Baza_RCP_SQL)
            Baza_RCP_SQL.Open()
            Dane_baza_SQL.ExecuteNonQuery()
            Baza_RCP_SQL.Close()

            MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Ta funkcja działa tylko na serwerze", MsgBoxStyle.Critical, "Zalvanix")
        End If
        Exit Sub
' Reached only through a jump, so the shown text is the description of whichever step failed.
Blad_usun:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

    ''' <summary>
    ''' Applies the same FolderPlikow and empty-field checks as the removal button, then only reads;
    ''' nothing on the server is changed.
    ''' </summary>
    Private Sub Klawisz_SQL_sprawdz_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_SQL_sprawdz.Click
        On Error GoTo Blad_sprawdz
        If Mid(FolderPlikow, 1, 1) = "C" Then

            If SQL_nazwa_komputera.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę komputera", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If SQL_nazwa_uzytkownika.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę użytkownika", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            Dim Czy_uzytkownik_istnieje As String = "nie"
            ' Initial Catalog=zalvanix makes sysusers below refer to that database's own user
            ' table.
            Dim baza_sql As New SqlConnection("Server=" + Lokalizacja_bazy + ";DataBase=;Integrated Security=SSPI;Initial Catalog=zalvanix")
            ' Only the database user in zalvanix is checked here, not the server login.
            Dim Polecenie_odczytujace As SqlCommand = New SqlCommand("select * FROM sysusers WHERE Name = @Nazwa", baza_sql)
            ' The name is passed as a parameter, so it needs no bracket escaping here. For
            ' example, PC and jan are looked up as PC\jan.
            Polecenie_odczytujace.Parameters.AddWithValue("@Nazwa", SQL_nazwa_komputera.Text + "\" + SQL_nazwa_uzytkownika.Text)
            baza_sql.Open()
            Polecenie_odczytujace.ExecuteNonQuery()
            Dim Dr As SqlDataReader = Polecenie_odczytujace.ExecuteReader
            ' Any returned row counts as the user existing.
            If Dr.Read Then
                Czy_uzytkownik_istnieje = "tak"
            End If
            Dr.Dispose()
            Polecenie_odczytujace.Dispose()
            baza_sql.Close()
            ' Both outcomes use the Information icon; the Critical icon is left for missing input,
            ' the server-only case and errors.
            If Czy_uzytkownik_istnieje = "tak" Then
                MsgBox("Użytkownik:  " + SQL_nazwa_komputera.Text + "\" + SQL_nazwa_uzytkownika.Text + " - jest uprawniony do bazy SQL", MsgBoxStyle.Information, "Zalvanix")
            Else
                MsgBox("Użytkownik nie ma uprawnień do bazy SQL", MsgBoxStyle.Information, "Zalvanix")
            End If
        Else
            MsgBox("Ta funkcja działa tylko na serwerze", MsgBoxStyle.Critical, "Zalvanix")
        End If
        Exit Sub
' Any failure in the open, the query or the reader lands here.
Blad_sprawdz:
        MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
    End Sub

End Class
End Namespace
