' Saves a monthly schedule edited in the TabelaHarmonogram grid into the Szablony table, then
' copies the saved days into matching Fil2010 rows. The save handler checks the name and the grid
' and builds a "year-month-" prefix from the two combos. It then either overwrites the existing
' Szablony records for that name and month in grid order, or appends one record per grid row. It
' then sets Harmonogram_Nazwa, which the copy routine reads together with
' Harmonogram_WybranyMiesiac, so both shared fields must be set before that call. Changing the
' year or month clears the grid.
Namespace RCP
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Under On Error Resume Next a failing statement is skipped and execution carries on with the
    ''' next line, so the handler reaches the final grid clear even when a database step fails.
    ''' </summary>
    Private Sub Klawisz_Zapisz_Harmonogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz_Harmonogram.Click
        On Error Resume Next

        ' Names shorter than two characters, including an empty box of length 0, are rejected
        ' before anything is written.
        If Len(txtNazwaHarmonogramu.Text) < 2 Then MsgBox("Proszę wpisać nazwę harmonogramu", MsgBoxStyle.Critical, "Zalvanix") : Exit Sub
        ' The check reports through the shared Blad field, and the value "tak" stops the save.
        Call Sprawdzanie_zapisow_tabeli()
        If Blad = "tak" Then Exit Sub

        ' Example: year text X with month "marzec" gives "X-03-". If the month text matches none
        ' of the twelve names, the prefix stays empty, and the trailing % in the queries then
        ' matches every first-day value.
        Harmonogram_WybranyMiesiac = ""
        If cboMiesiac.Text = "styczeń" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-01-"
        If cboMiesiac.Text = "luty" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-02-"
        If cboMiesiac.Text = "marzec" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-03-"
        If cboMiesiac.Text = "kwiecień" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-04-"
        If cboMiesiac.Text = "maj" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-05-"
        If cboMiesiac.Text = "czerwiec" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-06-"
        If cboMiesiac.Text = "lipiec" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-07-"
        If cboMiesiac.Text = "sierpień" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-08-"
        If cboMiesiac.Text = "wrzesień" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-09-"
        If cboMiesiac.Text = "październik" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-10-"
        If cboMiesiac.Text = "listopad" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-11-"
        If cboMiesiac.Text = "grudzień" Then Harmonogram_WybranyMiesiac = cboRok.Text & "-12-"

        ' Locks name entry, hides the example panel and unlocks the buttons and the names table
        ' for the next action.
        frmNazwaHarmonogramu.Enabled = False
        frmPrzyklad.Visible = False
        Klawisz_Dodaj_harmonogram.Enabled = True
        Klawisz_Usun_harmonogram.Enabled = True
        Klawisz_Sprawdzenie.Enabled = True
        TabelaNazwyHarmonogramow.Enabled = True
        TabelaHarmonogram.RowsDefaultCellStyle.SelectionBackColor = Color.White


        Dim ADO As New ADODB.Connection
        ADO.Open(string_bazy)
        ' The name is compared exactly and the type filter uses LIKE without wildcards, so they
        ' match only that name and the 'Harm' rows. The trailing % keeps only days in the chosen month. Sorting by
        ' first day puts the records in the same order as the grid rows.
        Dim strSQL As String = "SELECT * FROM Szablony WHERE [Sz_Nazwa] = '" & Replace(txtNazwaHarmonogramu.Text, "'", "''") & "' AND [Sz_Progr] like 'Harm' AND [Sz_PierwszyDzienSzablonu] like '" & Replace(Harmonogram_WybranyMiesiac, "'", "''") & "%' ORDER BY Sz_PierwszyDzienSzablonu"
        Dim RsAdotabela As New ADODB.Recordset
        RsAdotabela.ActiveConnection = ADO
        ' Cursor type 3 is a static cursor and lock type 3 is optimistic locking, so RecordCount
        ' is populated and the records can be edited and updated.
        RsAdotabela.Open(strSQL, ADO, 3, 3)

        ' When records exist they are overwritten in place, with grid row q paired with the q-th
        ' record. The grid therefore needs at least as many rows as there are records, in the same
        ' date order. Sz_Nazwa is not rewritten because the filter already fixed it.
        If RsAdotabela.RecordCount > 0 Then

            Dim q As Integer = 0
            While Not RsAdotabela.EOF
                RsAdotabela("Sz_Ktory").Value = TabelaHarmonogram.Rows(q).Cells("H_Ktory").Value
                ' The day-of-week text from the grid is stored as the code returned by
                ' Funkcja_DniTyg_jako_kod, not as the displayed text.
                RsAdotabela("Sz_Dz_tyg").Value = Funkcja_DniTyg_jako_kod(TabelaHarmonogram.Rows(q).Cells("H_Dz_tyg").Value)
                RsAdotabela("Sz_RozpT").Value = TabelaHarmonogram.Rows(q).Cells("H_RozpT").Value
                RsAdotabela("Sz_Rozp").Value = TabelaHarmonogram.Rows(q).Cells("H_Rozp").Value
                RsAdotabela("Sz_RozpN").Value = TabelaHarmonogram.Rows(q).Cells("H_RozpN").Value
                RsAdotabela("Sz_ZakN").Value = TabelaHarmonogram.Rows(q).Cells("H_ZakN").Value
                RsAdotabela("Sz_Zak").Value = TabelaHarmonogram.Rows(q).Cells("H_Zak").Value
                RsAdotabela("Sz_ZakT").Value = TabelaHarmonogram.Rows(q).Cells("H_ZakT").Value
                RsAdotabela("Sz_Nomin").Value = TabelaHarmonogram.Rows(q).Cells("H_Nomin").Value
                RsAdotabela("Sz_Niedziele").Value = TabelaHarmonogram.Rows(q).Cells("H_Niedziele").Value
                RsAdotabela("Sz_Dodatkowe").Value = TabelaHarmonogram.Rows(q).Cells("H_Dodatkowe").Value
                RsAdotabela("Sz_Nocne").Value = TabelaHarmonogram.Rows(q).Cells("H_Nocne").Value
                RsAdotabela("Sz_Dyzur").Value = TabelaHarmonogram.Rows(q).Cells("H_Dyzur").Value
                RsAdotabela("Sz_Nadl").Value = TabelaHarmonogram.Rows(q).Cells("H_Nadl").Value
                RsAdotabela("Sz_Nadl50").Value = TabelaHarmonogram.Rows(q).Cells("H_Nadl50").Value
                RsAdotabela("Sz_Nadl100").Value = TabelaHarmonogram.Rows(q).Cells("H_Nadl100").Value
                ' The first-day column is overwritten from H_Data, so a record takes whatever date
                ' its paired grid row holds.
                RsAdotabela("Sz_PierwszyDzienSzablonu").Value = TabelaHarmonogram.Rows(q).Cells("H_Data").Value

                RsAdotabela("Sz_Progr").Value = "Harm"
                RsAdotabela("Sz_KodSzabl").Value = "99"
                ' The row background encodes the continuous-work marker: light green stores "S"
                ' and light gray stores "D". The GoTo skips the blank assignment, so any other
                ' colour stores an empty string.
                If TabelaHarmonogram.Rows(q).DefaultCellStyle.BackColor = Color.LightGreen Then RsAdotabela("Sz_PracaCiagla").Value = "S" : GoTo dalej11
                If TabelaHarmonogram.Rows(q).DefaultCellStyle.BackColor = Color.LightGray Then RsAdotabela("Sz_PracaCiagla").Value = "D" : GoTo dalej11
                RsAdotabela("Sz_PracaCiagla").Value = ""

' Each record is written back before the cursor advances.
dalej11:        RsAdotabela.Update()
                q = q + 1
                RsAdotabela.MoveNext()
            End While

        Else

            ' When no records exist for this name and month, one new record is appended per grid
            ' row, and here the name is set explicitly.
            For wiersz As Integer = 0 To TabelaHarmonogram.RowCount - 1
                RsAdotabela.AddNew()
                RsAdotabela("Sz_Nazwa").Value = txtNazwaHarmonogramu.Text
                RsAdotabela("Sz_Ktory").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Ktory").Value
                RsAdotabela("Sz_Dz_tyg").Value = Funkcja_DniTyg_jako_kod(TabelaHarmonogram.Rows(wiersz).Cells("H_Dz_tyg").Value)
                RsAdotabela("Sz_RozpT").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_RozpT").Value
                RsAdotabela("Sz_Rozp").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Rozp").Value
                RsAdotabela("Sz_RozpN").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_RozpN").Value
                RsAdotabela("Sz_ZakN").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_ZakN").Value
                RsAdotabela("Sz_Zak").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Zak").Value
                RsAdotabela("Sz_ZakT").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_ZakT").Value
                RsAdotabela("Sz_Nomin").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Nomin").Value
                RsAdotabela("Sz_Niedziele").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Niedziele").Value
                RsAdotabela("Sz_Dodatkowe").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Dodatkowe").Value
                RsAdotabela("Sz_Nocne").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Nocne").Value
                RsAdotabela("Sz_Dyzur").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Dyzur").Value
                RsAdotabela("Sz_Nadl").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Nadl").Value
                RsAdotabela("Sz_Nadl50").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Nadl50").Value
                RsAdotabela("Sz_Nadl100").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Nadl100").Value
                RsAdotabela("Sz_PierwszyDzienSzablonu").Value = TabelaHarmonogram.Rows(wiersz).Cells("H_Data").Value

                RsAdotabela("Sz_Progr").Value = "Harm"
                RsAdotabela("Sz_KodSzabl").Value = "99"
                If TabelaHarmonogram.Rows(wiersz).DefaultCellStyle.BackColor = Color.LightGreen Then RsAdotabela("Sz_PracaCiagla").Value = "S" : GoTo dalej14
                If TabelaHarmonogram.Rows(wiersz).DefaultCellStyle.BackColor = Color.LightGray Then RsAdotabela("Sz_PracaCiagla").Value = "D" : GoTo dalej14
                RsAdotabela("Sz_PracaCiagla").Value = ""
dalej14:        RsAdotabela.Update()
            Next wiersz
        End If


        RsAdotabela.Close()
        ADO.Close()
        ' The copy routine filters on Harmonogram_Nazwa, so it must hold the saved name before the
        ' call.
        Harmonogram_Nazwa = txtNazwaHarmonogramu.Text
        Call Wpisywanie_Harmonogramu_miesiecznego_wszystkim_pracownikom()

        ' After the name list is refreshed, the template code, name box and grid are reset for the
        ' next schedule.
        Call Wpisanie_nazwy_harmonogramow()
        KodSzablonu = ""
        txtNazwaHarmonogramu.Text = "" : txtNazwaHarmonogramu.Refresh()

        TabelaHarmonogram.Rows.Clear()

    End Sub

    ''' <summary>
    ''' A year change empties the grid and shows the hint to click a schedule name, so the month
    ''' must be reloaded before it can be saved.
    ''' </summary>
    Private Sub cboRok_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboRok.SelectedIndexChanged
        On Error Resume Next
        TabelaHarmonogram.Rows.Clear()
        Info.Text = "proszę kliknąć w tabeli nazwę harmonogramu"
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub

    ''' <summary>
    ''' Same reset as for a year change: the grid is emptied, the name-table selection colour is
    ''' reset and the hint is shown.
    ''' </summary>
    Private Sub cboMiesiac_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboMiesiac.SelectedIndexChanged
        On Error Resume Next
        TabelaHarmonogram.Rows.Clear()
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Info.Text = "proszę kliknąć w tabeli nazwę harmonogramu"
    End Sub

    ''' <summary>
    ''' Copies each saved Szablony day from today onward into the Fil2010 rows that carry the same
    ''' name, template code 99 and exact date. The name and month prefix come from the shared fields
    ''' set by the save handler.
    ''' </summary>
    Private Sub Wpisywanie_Harmonogramu_miesiecznego_wszystkim_pracownikom()
        On Error Resume Next

        Dim ADO As New ADODB.Connection
        ADO.Open(string_bazy)
        ' The >= test compares text, using the first ten characters of Dzisiaj, so days are
        ' ordered correctly only when both sides use the same zero-padded year-month-day layout as
        ' the prefix.
        Dim strSQL As String = "SELECT * FROM szablony WHERE [Sz_Progr] LIKE 'Harm' AND [Sz_Nazwa] = '" & Replace(Harmonogram_Nazwa, "'", "''") & "' AND [Sz_PierwszyDzienSzablonu] LIKE '" & Replace(Harmonogram_WybranyMiesiac, "'", "''") & "%' AND [Sz_PierwszyDzienSzablonu] >= '" & Replace(Mid(Dzisiaj, 1, 10), "'", "''") & "' ORDER BY Sz_PierwszyDzienSzablonu"
        Dim RsAdotabela As New ADODB.Recordset
        RsAdotabela.ActiveConnection = ADO
        RsAdotabela.Open(strSQL, ADO, 3, 3)
        ' With no saved days from today onward, control jumps straight to closing the recordset
        ' and connection.
        If RsAdotabela.RecordCount = "0" Then GoTo koniec

        While Not RsAdotabela.EOF

            Dim JD_Szablony_PierwszyDzienSzablonu As String = RsAdotabela("Sz_PierwszyDzienSzablonu").Value
            ' LIKE without a wildcard acts as an exact match on the day, so only Fil2010 rows
            ' dated on this Szablony day are selected, in Lp order.
            strSQL = "SELECT * FROM Fil2010 WHERE [Sz_Nazwa] = '" & Replace(Harmonogram_Nazwa, "'", "''") & "' AND [Sz_KodSzabl] LIKE '99' AND [Data] LIKE '" & Replace(JD_Szablony_PierwszyDzienSzablonu, "'", "''") & "' ORDER BY Lp"
            Dim RsAdotabela2 As New ADODB.Recordset
            RsAdotabela2.ActiveConnection = ADO
            ' The index name is set before Open, and the rows use a keyset cursor (1) with
            ' optimistic locking (3) so they can be updated.
            RsAdotabela2.Index = "FIL2010AutonumerData" : RsAdotabela2.Open(strSQL, ADO, 1, 3)
            While Not RsAdotabela2.EOF
                RsAdotabela2("Sz_Nazwa").Value = Harmonogram_Nazwa
                RsAdotabela2("Sz_Ktory").Value = RsAdotabela("Sz_Ktory").Value
                RsAdotabela2("Sz_Rozp").Value = RsAdotabela("Sz_Rozp").Value
                RsAdotabela2("Sz_RozpN").Value = RsAdotabela("Sz_RozpN").Value
                RsAdotabela2("Sz_ZakN").Value = RsAdotabela("Sz_ZakN").Value
                RsAdotabela2("Sz_Zak").Value = RsAdotabela("Sz_Zak").Value
                RsAdotabela2("Sz_RozpT").Value = RsAdotabela("Sz_RozpT").Value
                RsAdotabela2("Sz_ZakT").Value = RsAdotabela("Sz_ZakT").Value
                RsAdotabela2("Sz_Nomin").Value = RsAdotabela("Sz_Nomin").Value
                ' Prefixing "A" turns a Null or empty Sz_Nomin into just "A", which clears
                ' Sz_NomDni. Any other value, e.g. "8" giving "A8", sets Sz_NomDni to "1".
                Dim nominalne As String = "A" & RsAdotabela("Sz_Nomin").Value
                If nominalne = "A" Then RsAdotabela2("Sz_NomDni").Value = "" : GoTo dalej13
                RsAdotabela2("Sz_NomDni").Value = "1"
dalej13:        RsAdotabela2("Sz_Niedziele").Value = RsAdotabela("Sz_Niedziele").Value
                RsAdotabela2("Sz_Dodatkowe").Value = RsAdotabela("Sz_Dodatkowe").Value
                RsAdotabela2("Sz_Nocne").Value = RsAdotabela("Sz_Nocne").Value
                RsAdotabela2("Sz_Dyzur").Value = RsAdotabela("Sz_Dyzur").Value
                ' The template code is rewritten as 99, matching the filter that selected the row.
                RsAdotabela2("Sz_KodSzabl").Value = "99"

                RsAdotabela2("Sz_Nadl").Value = RsAdotabela("Sz_Nadl").Value
                RsAdotabela2("Sz_Nadl50").Value = RsAdotabela("Sz_Nadl50").Value
                RsAdotabela2("Sz_Nadl100").Value = RsAdotabela("Sz_Nadl100").Value

                RsAdotabela2.Update()
                RsAdotabela2.MoveNext()
            End While
            ' A new Fil2010 recordset is opened and closed for every Szablony day.
            RsAdotabela2.Close()

            RsAdotabela.MoveNext()
        End While
koniec: RsAdotabela.Close()
        ADO.Close()
    End Sub

    ''' <summary>
    ''' Only unlocks the grid for editing; nothing is saved until the save button is pressed.
    ''' </summary>
    Private Sub Klawisz_Zmien_harmonogram_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmien_harmonogram.Click
        On Error Resume Next
        TabelaHarmonogram.Enabled = True
    End Sub

End Class
End Namespace
