' Saves, cancels and closes the template editor, and sets up the grid rows each template type
' starts with. Choosing a type fills TabelaSzablon with one row per day and sets KodSzablonu.
' Saving writes those rows to the Szablony table, either overwriting the records stored under the
' same name or inserting new ones, and then resets the form. Cancel and save both put the buttons
' and frames back to their idle state. Both also uncheck the type boxes before clearing the grid,
' because unchecking raises the same handlers that add rows. Two helper functions convert between
' day abbreviations and day codes 1–7, with Sunday as 1.
Namespace RCP
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Closes the form after putting the editing controls back to their idle state. Nothing is
    ''' saved, and errors raised by any control are skipped.
    ''' </summary>
    Private Sub Klawisz_Koniec_Harmonogramy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec_Harmonogramy.Click

        On Error Resume Next
        frmRodzajSzablonu.Enabled = False
        frmNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = False
        TabelaSzablon.Enabled = False

        Klawisz_Dodaj_szablon.Enabled = True
        Klawisz_Zmien_szablon.Enabled = True
        Klawisz_Usun_szablon.Enabled = True

        Me.Close()


    End Sub
    ''' <summary>
    ''' Discards the template being edited. It returns the controls to idle, forgets the chosen type
    ''' and empties the grid and name box without touching the database.
    ''' </summary>
    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        On Error Resume Next

        frmRodzajSzablonu.Enabled = False
        frmNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = False
        Klawisz_Dodaj_szablon.Enabled = True
        Klawisz_Zmien_szablon.Enabled = True
        Klawisz_Usun_szablon.Enabled = True
        TabelaNazwySzablonow.Enabled = True
        TabelaSzablon.Enabled = False
        TabelaSzablon.RowsDefaultCellStyle.SelectionBackColor = Color.White

        TypSzablonu_0.Checked = False
        TypSzablonu_1.Checked = False
        TypSzablonu_2.Checked = False
        TypSzablonu_5.Checked = False

        KodSzablonu = ""

        TabelaSzablon.Rows.Clear()
        txtNazwaSzablonu.Text = ""
        txtNazwaSzablonu.Refresh()

    End Sub
    ''' <summary>
    ''' Saves the grid under the name in txtNazwaSzablonu. Records already stored under that name
    ''' are overwritten in Lp order; if there are none, one record per grid row is inserted together
    ''' with the type code. On success the form is reset; on a database error a message shows the
    ''' reason.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Szablon_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz_Szablon.Click

        ' Under On Error Resume Next a failing statement is skipped without a message; the database
        ' part below reports its errors and leaves the template in the grid.
        On Error Resume Next
        Dim Formularz As ADODB.Connection
        Dim Numer_dnia_tygodnia As Integer
        ' Weekday uses its default first day, so Sunday is 1 and Saturday is 7. The matching
        ' first-week grid row is highlighted: a Wednesday gives 4 and colours row index 3.
        Numer_dnia_tygodnia = Microsoft.VisualBasic.Weekday(CDate(Dzisiaj))
        TabelaSzablon.Rows(Numer_dnia_tygodnia - 1).DefaultCellStyle.BackColor = Color.LightBlue

        ' Subtracts Numer_dnia_tygodnia - 1 days from Now, which is the Sunday of that week when
        ' Dzisiaj is today. The first 10 characters of the date's string form are kept to drop the
        ' time before converting back.
        Dim Data_Poczatku_Szablonu As Date = CDate(Microsoft.VisualBasic.Mid(Now.AddDays(-Numer_dnia_tygodnia + 1), 1, 10))

        ' Builds yyyy-MM-dd text. Adding 100 and taking characters 2–3 zero-pads the month and
        ' day: month 3 gives 103 and then "03".
        Poczatek_szabl_string = Data_Poczatku_Szablonu.Year & "-" & Microsoft.VisualBasic.Mid(Data_Poczatku_Szablonu.Month + 100, 2, 2) & "-" & Microsoft.VisualBasic.Mid(Data_Poczatku_Szablonu.Day + 100, 2, 2)

        ' This check runs before any database work, so an empty name leaves the grid contents and
        ' the controls as they are.
        If Len(txtNazwaSzablonu.Text) = 0 Then
            MsgBox("Proszę wpisać nazwę szablonu", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        frmRodzajSzablonu.Enabled = False
        frmNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = False
        Klawisz_Dodaj_szablon.Enabled = True
        Klawisz_Zmien_szablon.Enabled = True
        Klawisz_Usun_szablon.Enabled = True
        TabelaNazwySzablonow.Enabled = True
        TabelaSzablon.Enabled = False
        TabelaSzablon.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Dim Zapytanie As String
        Dim Wiersz As Integer

        Dim Nazwa As String
        Nazwa = txtNazwaSzablonu.Text

        ' From here on, errors jump to Blad_zapisu instead of being skipped, so a failed open or
        ' update is reported.
        On Error GoTo Blad_zapisu
        Formularz = New ADODB.ConnectionClass
        ' Apostrophes in the name are doubled so the name stays inside the SQL string literal.
        ' ORDER BY Lp fixes the order in which stored records are matched to grid rows.
        Zapytanie = "SELECT * FROM Szablony WHERE [Sz_Nazwa] = '" & Replace(Nazwa, "'", "''") & "' ORDER BY Lp"
        Formularz.Open(string_bazy, "", "", -1)

        Dim Klasa_toRCPMod As New ADODB.Recordset
        Klasa_toRCPMod.ActiveConnection = Formularz
        ' A static cursor gives RecordCount the real number of matching records, and that number
        ' decides between overwriting and inserting.
        Klasa_toRCPMod.Open(Zapytanie, Formularz, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic, -1)

        ' Record n receives grid row n, while Sz_Nazwa, Sz_KodSzabl and Sz_Progr keep their stored
        ' values. Grid rows beyond the record count are not saved. A record with no matching grid
        ' row makes the row lookup fail and jumps to Blad_zapisu.
        If Klasa_toRCPMod.RecordCount > 0 Then
            Dim Wiersze_rekordu As Integer = 0

            While Klasa_toRCPMod.EOF = False
                Klasa_toRCPMod.Fields("Sz_Ktory").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Ktory").Value

                ' The day code is the row index mod 7 plus 1, matching the nd..sb order in which
                ' the type handlers add rows. Row 9, the third row of week 2, gets "3". Only
                ' indexes 0–20 receive a code.
                If Wiersze_rekordu = 0 Or Wiersze_rekordu = 7 Or Wiersze_rekordu = 14 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "1"
                ElseIf Wiersze_rekordu = 1 Or Wiersze_rekordu = 8 Or Wiersze_rekordu = 15 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "2"
                ElseIf Wiersze_rekordu = 2 Or Wiersze_rekordu = 9 Or Wiersze_rekordu = 16 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "3"
                ElseIf Wiersze_rekordu = 3 Or Wiersze_rekordu = 10 Or Wiersze_rekordu = 17 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "4"
                ElseIf Wiersze_rekordu = 4 Or Wiersze_rekordu = 11 Or Wiersze_rekordu = 18 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "5"
                ElseIf Wiersze_rekordu = 5 Or Wiersze_rekordu = 12 Or Wiersze_rekordu = 19 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "6"
                ElseIf Wiersze_rekordu = 6 Or Wiersze_rekordu = 13 Or Wiersze_rekordu = 20 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "7"
                End If

                Klasa_toRCPMod.Fields("Sz_RozpT").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_RozpT").Value
                Klasa_toRCPMod.Fields("Sz_Rozp").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Rozp").Value
                Klasa_toRCPMod.Fields("Sz_RozpN").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_RozpN").Value
                Klasa_toRCPMod.Fields("Sz_ZakN").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_ZakN").Value
                Klasa_toRCPMod.Fields("Sz_Zak").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Zak").Value
                Klasa_toRCPMod.Fields("Sz_ZakT").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_ZakT").Value
                Klasa_toRCPMod.Fields("Sz_Nomin").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Nomin").Value
                Klasa_toRCPMod.Fields("Sz_Niedziele").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Niedziele").Value
                Klasa_toRCPMod.Fields("Sz_Dodatkowe").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Dodatkowe").Value
                Klasa_toRCPMod.Fields("Sz_Nocne").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Nocne").Value
                Klasa_toRCPMod.Fields("Sz_Dyzur").Value = TabelaSzablon.Rows(Wiersze_rekordu).Cells("Sz_Dyzur").Value
                Klasa_toRCPMod.Fields("Sz_PierwszyDzienSzablonu").Value = Poczatek_szabl_string
                Klasa_toRCPMod.Update()
                Wiersze_rekordu = Wiersze_rekordu + 1
                Klasa_toRCPMod.MoveNext()
            End While
        Else
            ' Inserts one new record per grid row. Besides the row values, each record stores the
            ' name, the KodSzablonu set by the chosen type handler and the fixed marker "Szab".
            For Wiersz = 0 To TabelaSzablon.RowCount - 1
                Klasa_toRCPMod.AddNew()

                Klasa_toRCPMod.Fields("Sz_Nazwa").Value = txtNazwaSzablonu.Text

                Klasa_toRCPMod.Fields("Sz_Ktory").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Ktory").Value

                ' Uses the same day-code rule as the overwrite branch, so inserted and overwritten
                ' templates number their days alike.
                If Wiersz = 0 Or Wiersz = 7 Or Wiersz = 14 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "1"
                ElseIf Wiersz = 1 Or Wiersz = 8 Or Wiersz = 15 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "2"
                ElseIf Wiersz = 2 Or Wiersz = 9 Or Wiersz = 16 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "3"
                ElseIf Wiersz = 3 Or Wiersz = 10 Or Wiersz = 17 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "4"
                ElseIf Wiersz = 4 Or Wiersz = 11 Or Wiersz = 18 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "5"
                ElseIf Wiersz = 5 Or Wiersz = 12 Or Wiersz = 19 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "6"
                ElseIf Wiersz = 6 Or Wiersz = 13 Or Wiersz = 20 Then
                    Klasa_toRCPMod.Fields("Sz_Dz_tyg").Value = "7"
                End If

                Klasa_toRCPMod.Fields("Sz_RozpT").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_RozpT").Value
                Klasa_toRCPMod.Fields("Sz_Rozp").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Rozp").Value
                Klasa_toRCPMod.Fields("Sz_RozpN").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_RozpN").Value
                Klasa_toRCPMod.Fields("Sz_ZakN").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_ZakN").Value
                Klasa_toRCPMod.Fields("Sz_Zak").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Zak").Value
                Klasa_toRCPMod.Fields("Sz_ZakT").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_ZakT").Value
                Klasa_toRCPMod.Fields("Sz_Nomin").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Nomin").Value
                Klasa_toRCPMod.Fields("Sz_Niedziele").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Niedziele").Value
                Klasa_toRCPMod.Fields("Sz_Dodatkowe").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Dodatkowe").Value
                Klasa_toRCPMod.Fields("Sz_Nocne").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Nocne").Value
                Klasa_toRCPMod.Fields("Sz_Dyzur").Value = TabelaSzablon.Rows(Wiersz).Cells("Sz_Dyzur").Value
                Klasa_toRCPMod.Fields("Sz_PierwszyDzienSzablonu").Value = Poczatek_szabl_string
                Klasa_toRCPMod.Fields("Sz_KodSzabl").Value = KodSzablonu
                Klasa_toRCPMod.Fields("Sz_Progr").Value = "Szab"
                Klasa_toRCPMod.Update()
            Next Wiersz
        End If
        ' Both objects are closed before the two calls below run.
        Klasa_toRCPMod.Close()
        Formularz.Close()
        ' Errors are skipped again so the reset steps after the save always complete.
        On Error Resume Next


        ' These calls are reached only after a successful save, with the connection already
        ' closed.
        Call Wpisywanie_jednego_szablonu_wszystkim()
        Call Wpisanie_nazwy_szablonow()

        ' As in Klawisz_Anuluj_Click, unchecking can re-run type handlers that append rows, so
        ' KodSzablonu and the grid are cleared after it.
        TypSzablonu_0.Checked = False
        TypSzablonu_1.Checked = False
        TypSzablonu_2.Checked = False
        TypSzablonu_5.Checked = False

        KodSzablonu = ""

        txtNazwaSzablonu.Text = ""
        txtNazwaSzablonu.Refresh()
        TabelaSzablon.Rows.Clear()
        ' Keeps the success path out of the error-handling code below.
        Exit Sub

Blad_zapisu:
        MsgBox("Nie udało się zapisać szablonu: " & Err.Description, MsgBoxStyle.Critical, "Zalvanix")
        ' Resume clears the error and continues at the label, so Err is reset before the
        ' connection is closed.
        Resume Zamkniecie_polaczenia
Zamkniecie_polaczenia:
        ' Errors are ignored here because the connection may not have been opened when the failure
        ' happened.
        On Error Resume Next
        Formularz.Close()

    End Sub

    ''' <summary>
    ''' Converts a two-letter day abbreviation to its code, from Sunday "nd" as "1" to Saturday "sb"
    ''' as "7". Any other value gives "0".
    ''' </summary>
    Public Function Funkcja_DniTyg_jako_kod(ByVal Dana)
        On Error Resume Next
        Funkcja_DniTyg_jako_kod = "0"

        If Dana = "nd" Then
            Funkcja_DniTyg_jako_kod = "1"
        ElseIf Dana = "pn" Then
            Funkcja_DniTyg_jako_kod = "2"
        ElseIf Dana = "wt" Then
            Funkcja_DniTyg_jako_kod = "3"
        ElseIf Dana = "sr" Then
            Funkcja_DniTyg_jako_kod = "4"
        ElseIf Dana = "cz" Then
            Funkcja_DniTyg_jako_kod = "5"
        ElseIf Dana = "pt" Then
            Funkcja_DniTyg_jako_kod = "6"
        ElseIf Dana = "sb" Then
            Funkcja_DniTyg_jako_kod = "7"
        End If
    End Function
    ''' <summary>
    ''' The inverse of Funkcja_DniTyg_jako_kod: "1" to "7" map back to nd through sb, and any other
    ''' value gives an empty string.
    ''' </summary>
    Public Function Funkcja_DniTyg_jako_nazwa(ByVal Dana)
        On Error Resume Next
        Funkcja_DniTyg_jako_nazwa = ""

        If Dana = "1" Then
            Funkcja_DniTyg_jako_nazwa = "nd"
        ElseIf Dana = "2" Then
            Funkcja_DniTyg_jako_nazwa = "pn"
        ElseIf Dana = "3" Then
            Funkcja_DniTyg_jako_nazwa = "wt"
        ElseIf Dana = "4" Then
            Funkcja_DniTyg_jako_nazwa = "sr"
        ElseIf Dana = "5" Then
            Funkcja_DniTyg_jako_nazwa = "cz"
        ElseIf Dana = "6" Then
            Funkcja_DniTyg_jako_nazwa = "pt"
        ElseIf Dana = "7" Then
            Funkcja_DniTyg_jako_nazwa = "sb"
        End If
    End Function

    ''' <summary>
    ''' Sets the type code and appends one week of rows, each holding a week number and a day
    ''' abbreviation. It then disables the type frame so a second type cannot be added. Rows are
    ''' appended, not replaced, and the handler also runs when the box is unchecked.
    ''' </summary>
    Private Sub TypSzablonu_0_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypSzablonu_0.CheckedChanged
        On Error Resume Next
        KodSzablonu = "10"
        Info.Text = ""
        TabelaSzablon.Rows.Add("1", "nd")
        TabelaSzablon.Rows.Add("1", "pn")
        TabelaSzablon.Rows.Add("1", "wt")
        TabelaSzablon.Rows.Add("1", "sd")
        TabelaSzablon.Rows.Add("1", "cz")
        TabelaSzablon.Rows.Add("1", "pt")
        TabelaSzablon.Rows.Add("1", "sb")

        frmRodzajSzablonu.Enabled = False
    End Sub
    ''' <summary>
    ''' Works like TypSzablonu_0 but adds two weeks: 14 rows with week numbers 1 and 2, and code
    ''' "20".
    ''' </summary>
    Private Sub TypSzablonu_1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypSzablonu_1.CheckedChanged
        On Error Resume Next
        KodSzablonu = "20"
        Info.Text = ""
        TabelaSzablon.Rows.Add("1", "nd")
        TabelaSzablon.Rows.Add("1", "pn")
        TabelaSzablon.Rows.Add("1", "wt")
        TabelaSzablon.Rows.Add("1", "sd")
        TabelaSzablon.Rows.Add("1", "cz")
        TabelaSzablon.Rows.Add("1", "pt")
        TabelaSzablon.Rows.Add("1", "sb")
        TabelaSzablon.Rows.Add("2", "nd")
        TabelaSzablon.Rows.Add("2", "pn")
        TabelaSzablon.Rows.Add("2", "wt")
        TabelaSzablon.Rows.Add("2", "sd")
        TabelaSzablon.Rows.Add("2", "cz")
        TabelaSzablon.Rows.Add("2", "pt")
        TabelaSzablon.Rows.Add("2", "sb")

        frmRodzajSzablonu.Enabled = False
    End Sub
    ''' <summary>
    ''' Adds three weeks: 21 rows with code "30", which is the most rows the day-code rule in the
    ''' save covers.
    ''' </summary>
    Private Sub TypSzablonu_2_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypSzablonu_2.CheckedChanged
        On Error Resume Next
        KodSzablonu = "30"
        Info.Text = ""
        TabelaSzablon.Rows.Add("1", "nd")
        TabelaSzablon.Rows.Add("1", "pn")
        TabelaSzablon.Rows.Add("1", "wt")
        TabelaSzablon.Rows.Add("1", "sd")
        TabelaSzablon.Rows.Add("1", "cz")
        TabelaSzablon.Rows.Add("1", "pt")
        TabelaSzablon.Rows.Add("1", "sb")
        TabelaSzablon.Rows.Add("2", "nd")
        TabelaSzablon.Rows.Add("2", "pn")
        TabelaSzablon.Rows.Add("2", "wt")
        TabelaSzablon.Rows.Add("2", "sd")
        TabelaSzablon.Rows.Add("2", "cz")
        TabelaSzablon.Rows.Add("2", "pt")
        TabelaSzablon.Rows.Add("2", "sb")
        TabelaSzablon.Rows.Add("3", "nd")
        TabelaSzablon.Rows.Add("3", "pn")
        TabelaSzablon.Rows.Add("3", "wt")
        TabelaSzablon.Rows.Add("3", "sd")
        TabelaSzablon.Rows.Add("3", "cz")
        TabelaSzablon.Rows.Add("3", "pt")
        TabelaSzablon.Rows.Add("3", "sb")

        frmRodzajSzablonu.Enabled = False
    End Sub
    ''' <summary>
    ''' Adds one week of rows like TypSzablonu_0, but with code "60".
    ''' </summary>
    Private Sub TypSzablonu_5_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TypSzablonu_5.CheckedChanged
        On Error Resume Next
        KodSzablonu = "60"
        Info.Text = ""
        TabelaSzablon.Rows.Add("1", "nd")
        TabelaSzablon.Rows.Add("1", "pn")
        TabelaSzablon.Rows.Add("1", "wt")
        TabelaSzablon.Rows.Add("1", "sd")
        TabelaSzablon.Rows.Add("1", "cz")
        TabelaSzablon.Rows.Add("1", "pt")
        TabelaSzablon.Rows.Add("1", "sb")


        frmRodzajSzablonu.Enabled = False
    End Sub
End Class
End Namespace
