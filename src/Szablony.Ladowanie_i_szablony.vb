' Manages named schedules kept in one database table, szablony, where the Sz_Progr value 'Szab' or
' 'Harm' splits rows into two name lists shown in two grids. Load puts the form in browse mode,
' fills the year and month combos, then calls the two list loaders. Clicking a 'Szab' name loads
' its rows ordered by Lp and marks the row that falls on today within the repeating cycle. The
' add, change, delete and close buttons move the form between browse and edit mode by toggling
' which controls are enabled, and share KodSzablonu and PoczatekSzablonu with code declared
' outside this file. Every database step opens its own ADODB connection from string_bazy and
' closes it before returning.
Namespace RCP
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

#Region "Deklaracje"

#End Region

#Region "Formatka"

    ''' <summary>
    ''' Puts the form into browse mode. The detail grids are locked and the name lists are enabled,
    ''' so nothing can be typed until a button switches to edit mode. The two loaders are called
    ''' last, after the grids are styled.
    ''' </summary>
    Private Sub Szablony_Load(ByVal eventSender As Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        ' Any failing statement is skipped and the rest of the handler still runs. If the database
        ' cannot be opened, the name grids are simply left empty.
        On Error Resume Next

        ' blokowanie, aby nie można było wpisywać do obu tabel (dot. automatycznie utworzonych arkuszy!)
        frmRodzajSzablonu.Enabled = False
        frmNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = False
        TabelaSzablon.Enabled = False
        Klawisz_Dodaj_szablon.Enabled = True
        Klawisz_Zmien_szablon.Enabled = True
        Klawisz_Usun_szablon.Enabled = True
        TabelaSzablon.Rows.Clear()

        TabelaNazwySzablonow.Enabled = True
        TabelaNazwySzablonow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaSzablon.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaHarmonogram.RowsDefaultCellStyle.SelectionBackColor = Color.White


        ' blokowanie, aby nie można było wpisywać do obu tabel (dot. automatycznie utworzonych arkuszy!)
        ' harmonogramy
        frmNazwaHarmonogramu.Enabled = False
        Klawisz_Dodaj_harmonogram.Enabled = True
        Klawisz_Usun_harmonogram.Enabled = True
        TabelaHarmonogram.Rows.Clear()

        TabelaNazwyHarmonogramow.Enabled = True
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaHarmonogram.RowsDefaultCellStyle.SelectionBackColor = Color.White
        ' The year combo gets the first four characters of Dzis_DEC as a number minus one, then
        ' the same text as is, then plus one. For 2024 the items are 2023, "2024" and 2025, and
        ' SelectedIndex 1 picks the middle one.
        cboRok.Items.Add(CDbl(Mid(Dzis_DEC, 1, 4)) - 1)
        cboRok.Items.Add(Mid(Dzis_DEC, 1, 4))
        cboRok.Items.Add(CDbl(Mid(Dzis_DEC, 1, 4)) + 1)
        cboRok.SelectedIndex = 1
        'miesiące
        cboMiesiac.Items.Add("styczeń")
        cboMiesiac.Items.Add("luty")
        cboMiesiac.Items.Add("marzec")
        cboMiesiac.Items.Add("kwiecień")
        cboMiesiac.Items.Add("maj")
        cboMiesiac.Items.Add("czerwiec")
        cboMiesiac.Items.Add("lipiec")
        cboMiesiac.Items.Add("sierpień")
        cboMiesiac.Items.Add("wrzesień")
        cboMiesiac.Items.Add("październik")
        cboMiesiac.Items.Add("listopad")
        cboMiesiac.Items.Add("grudzień")
        ' Month returns 1 to 12, and subtracting one maps it onto indices 0 to 11 in the order the
        ' month names were added.
        cboMiesiac.SelectedIndex = Month(Dzisiaj) - 1

        Wpisanie_nazwy_szablonow()
        Wpisanie_nazwy_harmonogramow()


        Me.Refresh()
    End Sub


    ''' <summary>
    ''' Fills TabelaNazwySzablonow with one row per distinct Sz_Nazwa whose Sz_Progr matches 'Szab'.
    ''' The grid is cleared first, so calling this again after a delete replaces the list rather
    ''' than appending to it.
    ''' </summary>
    Private Sub Wpisanie_nazwy_szablonow()
        ' ============================================================================
        'Szablony
        ' ============================================================================
        On Error Resume Next

        TabelaNazwySzablonow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaNazwySzablonow.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        TabelaNazwySzablonow.Rows.Clear()

        ' LIKE without a wildcard matches the whole value, and GROUP BY collapses the many day
        ' rows of a schedule into one name.
        Dim Wyszukaj As String = "SELECT Sz_Nazwa FROM szablony WHERE [Sz_Progr] like 'Szab' GROUP BY Sz_Nazwa"
        Dim ConWyszukaj As New ADODB.Connection

        ConWyszukaj.Open(string_bazy)
        Dim NazwaWyszukaj_Adodc As New ADODB.Recordset
        NazwaWyszukaj_Adodc.ActiveConnection = ConWyszukaj
        ' The two 3 arguments open a static cursor with optimistic locking. The records are then
        ' read forward until EOF.
        NazwaWyszukaj_Adodc.Open(Wyszukaj, ConWyszukaj, 3, 3)

        Dim jest_coś As String = ""

        Do While NazwaWyszukaj_Adodc.EOF = False
            TabelaNazwySzablonow.Rows.Add(NazwaWyszukaj_Adodc.Fields("Sz_Nazwa").Value)
            NazwaWyszukaj_Adodc.MoveNext()
        Loop

        NazwaWyszukaj_Adodc.Close()
        ConWyszukaj.Close()

    End Sub

    ''' <summary>
    ''' Same as the schedule-name loader, but for rows whose Sz_Progr matches 'Harm', filling
    ''' TabelaNazwyHarmonogramow.
    ''' </summary>
    Private Sub Wpisanie_nazwy_harmonogramow()
        'Harmonogramy
        On Error Resume Next

        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        TabelaNazwyHarmonogramow.Rows.Clear()
        Dim Wyszukaj1 As String = "SELECT Sz_Nazwa FROM szablony WHERE [Sz_Progr] like 'Harm' GROUP BY Sz_Nazwa"
        Dim ConWyszukaj1 As New ADODB.Connection

        ConWyszukaj1.Open(string_bazy)
        Dim NazwaWyszukaj_Adodc1 As New ADODB.Recordset
        NazwaWyszukaj_Adodc1.ActiveConnection = ConWyszukaj1
        NazwaWyszukaj_Adodc1.Open(Wyszukaj1, ConWyszukaj1, 3, 3)
        Do While NazwaWyszukaj_Adodc1.EOF = False
            TabelaNazwyHarmonogramow.Rows.Add(NazwaWyszukaj_Adodc1.Fields("Sz_Nazwa").Value)
            NazwaWyszukaj_Adodc1.MoveNext()
        Loop
        NazwaWyszukaj_Adodc1.Close()
        ConWyszukaj1.Close()
    End Sub


    ''' <summary>
    ''' Loading the clicked schedule takes four steps. The name is copied into txtNazwaSzablonu, its
    ''' rows are read into TabelaSzablon, the cycle position for today is computed, and the radio
    ''' option matching KodSzablonu is shown.
    ''' </summary>
    Private Sub TabelaSzablonNazwa_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaNazwySzablonow.Click
        On Error Resume Next

        TabelaNazwySzablonow.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        txtNazwaSzablonu.Text = CStr(TabelaNazwySzablonow.CurrentRow.Cells(0).Value)
        Me.Refresh()
        ' wyszukiwanie szablonu
        TabelaSzablon.Rows.Clear()
        ' Single quotes in the name are doubled, so a name such as O'Neil stays inside the SQL
        ' string literal. The query filters by name only, and ORDER BY Lp makes grid row index
        ' equal to the day's position in the cycle.
        Dim Wyszukaj As String = "SELECT * FROM szablony WHERE [Sz_Nazwa] = '" & Replace(txtNazwaSzablonu.Text, "'", "''") & "' ORDER BY Lp"
        Dim ConWyszukaj As New ADODB.Connection
        ConWyszukaj.Open(string_bazy)
        Dim definicja_szablonu As New ADODB.Recordset
        definicja_szablonu.ActiveConnection = ConWyszukaj
        definicja_szablonu.Open(Wyszukaj, ConWyszukaj, 3, 3)
        ' The zero date is the marker for "no start date". It is replaced only when the first
        ' record holds a value.
        Dim PoczatekSzablonuJakoData As System.DateTime = CDate("00:00:00")
        ' z jakiej daty będzie ustawiony szablon:
        If "A" & definicja_szablonu.Fields("Sz_PierwszyDzienSzablonu").Value = "A" Then
        Else
            ' Prefixing "A" turns both an empty and a missing field into exactly "A". Either case
            ' keeps the zero-date marker, which later sends the method to the error message.
            PoczatekSzablonuJakoData = CDate(definicja_szablonu.Fields("Sz_PierwszyDzienSzablonu").Value)
        End If

        ' RecordCount is the cycle length in days. It is read from the static cursor before the
        ' loop moves the record position.
        Dim DlugoscSzablonu As Integer = definicja_szablonu.RecordCount
        definicja_szablonu.MoveFirst()

        Do While definicja_szablonu.EOF = False
            TabelaSzablon.Rows.Add(definicja_szablonu.Fields("Sz_Ktory").Value, Funkcja_DniTyg_jako_nazwa(definicja_szablonu.Fields("Sz_Dz_tyg").Value), definicja_szablonu.Fields("Sz_RozpT").Value, definicja_szablonu.Fields("Sz_Rozp").Value, definicja_szablonu.Fields("Sz_RozpN").Value, definicja_szablonu.Fields("Sz_ZakN").Value, definicja_szablonu.Fields("Sz_Zak").Value, definicja_szablonu.Fields("Sz_ZakT").Value, definicja_szablonu.Fields("Sz_Nomin").Value, definicja_szablonu.Fields("Sz_Niedziele").Value, definicja_szablonu.Fields("Sz_Dodatkowe").Value, definicja_szablonu.Fields("Sz_Nocne").Value, definicja_szablonu.Fields("Sz_Dyzur").Value, "", definicja_szablonu.Fields("Sz_KodSzabl").Value, definicja_szablonu.Fields("Sz_PracaCiagla").Value)
            ' Overwritten on every row, so the code from the row with the highest Lp is the one
            ' used to pick the radio option below.
            KodSzablonu = definicja_szablonu.Fields("Sz_KodSzabl").Value
            definicja_szablonu.MoveNext()
        Loop


        If (Len(PoczatekSzablonuJakoData) > 3) And (PoczatekSzablonuJakoData <> CDate("00:00:00")) Then
            ' jest ustaione kiedy szablon był pierwszy - MUSI BYĆ ZAPISANE W BAZIE - sprawdza czy nie był błąd - nie można inaczej
            Dim licznik_dni As Integer = 0

            ' The walk stops once the date reaches today or passes it. Each step adds one day and
            ' counts it.
            While PoczatekSzablonuJakoData < CDate(Mid(Now, 1, 10))
                ' Each time the counter is a whole multiple of the cycle length, the current date
                ' is saved. PoczatekSzablonu therefore ends as the first day of the cycle that
                ' contains today. With a 7-day cycle starting 10 days ago, saves happen at counts
                ' 0 and 7, so it holds the start date plus 7 days.
                If licznik_dni Mod DlugoscSzablonu = 0 Then
                    PoczatekSzablonu = PoczatekSzablonuJakoData
                End If
                PoczatekSzablonuJakoData = PoczatekSzablonuJakoData.AddDays(1) ' dodaje dzień do daty
                licznik_dni = licznik_dni + 1
            End While
            ' The remainder is today's row. In the same example, 10 Mod 7 = 3, so row 3, the
            ' fourth day of the cycle, is coloured and stamped.
            licznik_dni = licznik_dni Mod DlugoscSzablonu
            TabelaSzablon.Rows(licznik_dni).DefaultCellStyle.BackColor = Color.LightBlue
            TabelaSzablon.Rows(licznik_dni).Cells("Sz_UtworzonyDnia").Value = Dzisiaj
        Else
            ' Reached when the start date is the zero-date marker. The records and connection are
            ' closed before leaving, and the radio options keep their previous visibility.
            MsgBox("Bład w pliku szablonu - brak daty utworzenia", MsgBoxStyle.Critical, "Zalvanix")
            definicja_szablonu.Close()
            ConWyszukaj.Close()
            Exit Sub
        End If
        definicja_szablonu.Close()
        ConWyszukaj.Close()

        TabelaSzablon.Refresh()
        frmNazwaSzablonu.Refresh()
        frmRodzajSzablonu.Refresh()

        ' All four type options are hidden first, so only the one matching KodSzablonu is visible.
        ' An unrecognised code leaves all four hidden.
        TypSzablonu_0.Visible = False
        TypSzablonu_1.Visible = False
        TypSzablonu_2.Visible = False
        TypSzablonu_5.Visible = False
        If KodSzablonu = "10" Then
            TypSzablonu_0.Visible = True
        Else : If KodSzablonu = "20" Then
                TypSzablonu_1.Visible = True
            Else : If KodSzablonu = "30" Then
                    TypSzablonu_2.Visible = True
                Else : If KodSzablonu = "60" Then
                        TypSzablonu_5.Visible = True
                    End If
                End If
            End If
        End If


    End Sub
    ''' <summary>
    ''' Clicking a cell in the detail grid turns on Timer_sprawdzanie and locks the type frame. It
    ''' then shows in Info a hint for the clicked column: an input example for columns 2 to 12, and
    ''' a read-only notice for columns 0, 1 and 13 to 16.
    ''' </summary>
    Private Sub TabelaSzablon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaSzablon.Click
        ' czy nie chce edytować 
        On Error Resume Next
        Timer_sprawdzanie.Enabled = True
        frmRodzajSzablonu.Enabled = False
        TabelaSzablon.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaSzablon.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        If TabelaSzablon.CurrentCell.ColumnIndex = 0 Then
            Info.Text = "Kolumna tylko do odczytu"
        Else : If TabelaSzablon.CurrentCell.ColumnIndex = 1 Then
                Info.Text = "Kolumna tylko do odczytu"
            Else : If TabelaSzablon.CurrentCell.ColumnIndex = 2 Then
                    Info.Text = "Tolerancja czasu przed rozpoczęciem pracy   np.  0:30"
                Else : If TabelaSzablon.CurrentCell.ColumnIndex = 3 Then
                        Info.Text = "Rozpoczęcie pracy    np.  7:00"
                    Else : If TabelaSzablon.CurrentCell.ColumnIndex = 4 Then
                            Info.Text = "Jeżeli pracownik przychodzi do pracy na nocną zmianę proszę wpisać 'N'"
                        Else : If TabelaSzablon.CurrentCell.ColumnIndex = 5 Then
                                Info.Text = "Jeżeli pracownik kończy pracę na nocnej zmianie proszę wpisać 'N'"
                            Else : If TabelaSzablon.CurrentCell.ColumnIndex = 6 Then
                                    Info.Text = "Zakończenie pracy    np.  15:00"
                                Else : If TabelaSzablon.CurrentCell.ColumnIndex = 7 Then
                                        Info.Text = "Tolerancja czasu po zakończeniu pracy   np.  0:30"
                                    Else : If TabelaSzablon.CurrentCell.ColumnIndex = 8 Then
                                            Info.Text = "Liczba godzin do przepracowania w tym dniu    np.  8:00"
                                        Else : If TabelaSzablon.CurrentCell.ColumnIndex = 9 Then
                                                Info.Text = "Liczba godzina zaliczana jako praca w niedziele lub święta"
                                            Else : If TabelaSzablon.CurrentCell.ColumnIndex = 10 Then
                                                    Info.Text = "Liczba godzina zaliczana jako praca w dodatkowe dni wolne"
                                                Else : If TabelaSzablon.CurrentCell.ColumnIndex = 11 Then
                                                        Info.Text = "Liczba godzin zaliczana do pracy nocnej"
                                                    Else : If TabelaSzablon.CurrentCell.ColumnIndex = 12 Then
                                                            Info.Text = "Liczba godzin zaliczana jako praca na dyżurze"
                                                        Else : If TabelaSzablon.CurrentCell.ColumnIndex = 13 Then
                                                                Info.Text = "Kolumna tylko do odczytu"
                                                            Else : If TabelaSzablon.CurrentCell.ColumnIndex = 14 Then
                                                                    Info.Text = "Kolumna tylko do odczytu"
                                                                Else : If TabelaSzablon.CurrentCell.ColumnIndex = 15 Then
                                                                        Info.Text = "Kolumna tylko do odczytu"
                                                                    Else : If TabelaSzablon.CurrentCell.ColumnIndex = 16 Then
                                                                            Info.Text = "Kolumna tylko do odczytu"
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        End If
                                                    End If
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Switches to creating a new schedule. The type and name inputs and the detail grid are
    ''' unlocked, the name list and all three buttons are locked so no second action can start, and
    ''' the grid and name are cleared so the new schedule starts empty.
    ''' </summary>
    Private Sub Klawisz_Dodaj_szablon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Dodaj_szablon.Click
        On Error Resume Next
        frmRodzajSzablonu.Enabled = True
        frmNazwaSzablonu.Enabled = True
        txtNazwaSzablonu.Enabled = True
        frmPrzyklad.Visible = True
        TabelaSzablon.Enabled = True
        TabelaNazwySzablonow.Enabled = False
        Klawisz_Dodaj_szablon.Enabled = False
        Klawisz_Zmien_szablon.Enabled = False
        Klawisz_Usun_szablon.Enabled = False
        TabelaSzablon.Rows.Clear()
        'nowa nazwa
        txtNazwaSzablonu.Text = ""
        txtNazwaSzablonu.Refresh()

        TabelaNazwySzablonow.RowsDefaultCellStyle.SelectionBackColor = Color.White
        Info.Text = "Proszę zaznaczyć rodzaj szablonu"

    End Sub

    ''' <summary>
    ''' Switches to editing the loaded schedule. Unlike adding, the name box stays disabled so the
    ''' name cannot change, and the grid keeps the rows already loaded.
    ''' </summary>
    Private Sub Klawisz_Zmien_szablon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Zmien_szablon.Click
        On Error Resume Next
        frmNazwaSzablonu.Enabled = True
        txtNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = True
        TabelaSzablon.Enabled = True
        TabelaNazwySzablonow.Enabled = False
        Klawisz_Dodaj_szablon.Enabled = False
        Klawisz_Zmien_szablon.Enabled = False
        Klawisz_Usun_szablon.Enabled = False
        Info.Text = ""
    End Sub

    ''' <summary>
    ''' Deletes the schedule named in txtNazwaSzablonu after a Yes/No confirmation. It then puts the
    ''' form back in browse mode, clears KodSzablonu and the type options, and reloads the name
    ''' list.
    ''' </summary>
    Private Sub Klawisz_Usun_szablon_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Usun_szablon.Click
        On Error Resume Next
        Dim Co As String
        ' An empty name means nothing is selected, and the delete stops here without opening the
        ' database.
        If Len(txtNazwaSzablonu.Text) = 0 Then
            MsgBox("Proszę wskazać szablon", MsgBoxStyle.Information, "Zalvanix")
            Exit Sub
        End If
        Co = MsgBox("Czy na pewno chcesz usunąć szablon " & txtNazwaSzablonu.Text, MsgBoxStyle.YesNo, "Zalvanix")
        ' The MsgBox result is converted to a number and compared with vbYes. Any other answer
        ' takes the Else branch and leaves the data untouched.
        If CDbl(Co) = vbYes Then
            Dim Con1 As New ADODB.Connection
            ' Selects every row with that name, whatever its Sz_Progr value, so all day rows of
            ' the schedule are removed together.
            Dim Wyszukaj As String = "SELECT * FROM Szablony WHERE [Sz_Nazwa] = '" & Replace(txtNazwaSzablonu.Text, "'", "''") & "' ORDER BY Lp"
            Dim Daty_Adodc1 As ADODB.Recordset
            Con1.Open(string_bazy)
            Daty_Adodc1 = New ADODB.Recordset
            Daty_Adodc1.ActiveConnection = Con1
            Daty_Adodc1.Open(Wyszukaj, Con1, 3, 3)

            Do While Daty_Adodc1.EOF = False
                ' Each row is deleted and written back by Update before moving on. The loop ends
                ' when MoveNext reaches EOF.
                Daty_Adodc1.Delete()
                Daty_Adodc1.Update()
                Daty_Adodc1.MoveNext()
            Loop
            Daty_Adodc1.Close()
            Con1.Close()
            TabelaSzablon.Rows.Clear()
            TabelaNazwySzablonow.Rows.Clear()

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

            ' Reloads the name list so the deleted name disappears. The grid was already cleared
            ' above.
            Wpisanie_nazwy_szablonow()

        Else
            Exit Sub
        End If

    End Sub

    ''' <summary>
    ''' Restores the browse-mode state of the schedule controls and then closes the form. Unsaved
    ''' grid edits are not written anywhere here.
    ''' </summary>
    Private Sub Klawisz_Koniec_Szablony_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Klawisz_Koniec_Szablony.Click
        On Error Resume Next
        frmRodzajSzablonu.Enabled = False
        frmNazwaSzablonu.Enabled = False
        frmPrzyklad.Visible = False
        TabelaSzablon.Enabled = False
        Klawisz_Dodaj_szablon.Enabled = True
        Klawisz_Zmien_szablon.Enabled = True
        Klawisz_Usun_szablon.Enabled = True
        Close()

    End Sub

#End Region

End Class
End Namespace
