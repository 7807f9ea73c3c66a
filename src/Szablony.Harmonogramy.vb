' Manages the template and schedule grids on this form. A timer tidies each time cell after the
' user leaves it. A batch routine writes one named template to every crew member assigned to it.
' Clicking a schedule name loads that month's rows from the database and colours them. Clicking a
' schedule cell shows a hint for its column. The timer relies on the form fields Kolumna and
' Wiersz, which hold the cell being edited. The batch routine hands data to
' Wpisywanie_szablonu_pracownikowi only through the Szablon_* fields, which it sets before each
' call.
Imports ADODB
Namespace RCP
Partial Public Class Szablony
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs on every tick and acts only once the current cell differs from the stored
    ''' Kolumna/Wiersz. It then tidies the cell the user has just left and stores the new position.
    ''' Runtime errors are skipped, for example when there is no current cell or row.
    ''' </summary>
    Private Sub Timer_sprawdzanie_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer_sprawdzanie.Tick
        On Error Resume Next
        ' While the cursor sits in column 0, 1 or 13, the stored position is left as it is, so the
        ' cell left before is still checked once the cursor moves to another column.
        If TabelaSzablon.CurrentCell.ColumnIndex = "0" Or TabelaSzablon.CurrentCell.ColumnIndex = "1" Or TabelaSzablon.CurrentCell.ColumnIndex = "13" Then Exit Sub
        If Not TabelaSzablon.CurrentCell.ColumnIndex = Kolumna Or Not TabelaSzablon.CurrentRow.Index = Wiersz Then
            Dim Wpisana_wartosc As String = ""
            Wpisana_wartosc = TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value
            ' Columns 4 and 5 take only the letter "N" as a night-shift marker; any other text,
            ' lowercase "n" included, is blanked.
            If Kolumna = "4" Or Kolumna = "5" Then
                If Not Wpisana_wartosc = "N" Then
                    TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                Else
                End If
            Else
                ' The previously stored column may still be 0 or 1, so those read-only columns are
                ' left untouched here.
                If Kolumna = "0" Or Kolumna = "1" Then
                Else
                    ' Bare hours are expanded: "7" becomes "7:00" and "15" becomes "15:00".
                    If Len(Wpisana_wartosc) = 1 Then
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = Wpisana_wartosc & ":00"
                    Else
                        If Len(Wpisana_wartosc) = 2 Then
                            TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = Wpisana_wartosc & ":00"
                        Else
                            ' A three-character entry such as "730" cannot be read as a time, so
                            ' it is blanked rather than guessed.
                            If Len(Wpisana_wartosc) = 3 Then
                                TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                            Else
                            End If
                        End If
                    End If
                    ' Re-read after the expansion so the character checks below see the final
                    ' text, e.g. "7:00" rather than "7".
                    Wpisana_wartosc = TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value
                    Dim Literka1 As String = Mid(Wpisana_wartosc, 1, 1)

                    ' Each of the first five positions must be a digit, a colon or empty, the last
                    ' meaning the text is shorter. "7:3x" fails at position four and is blanked;
                    ' characters past the fifth are not examined.
                    If Literka1 = "0" Or Literka1 = "1" Or Literka1 = "2" Or Literka1 = "3" Or Literka1 = "4" Or Literka1 = "5" Or Literka1 = "6" Or Literka1 = "7" Or Literka1 = "8" Or Literka1 = "9" Or Literka1 = ":" Or Literka1 = "" Then
                    Else
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                    End If
                    Dim Literka2 As String = Mid(Wpisana_wartosc, 2, 1)
                    If Literka2 = "0" Or Literka2 = "1" Or Literka2 = "2" Or Literka2 = "3" Or Literka2 = "4" Or Literka2 = "5" Or Literka2 = "6" Or Literka2 = "7" Or Literka2 = "8" Or Literka2 = "9" Or Literka2 = ":" Or Literka2 = "" Then
                    Else
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                    End If
                    Dim Literka3 As String = Mid(Wpisana_wartosc, 3, 1)

                    If Literka3 = "0" Or Literka3 = "1" Or Literka3 = "2" Or Literka3 = "3" Or Literka3 = "4" Or Literka3 = "5" Or Literka3 = "6" Or Literka3 = "7" Or Literka3 = "8" Or Literka3 = "9" Or Literka3 = ":" Or Literka3 = "" Then
                    Else
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                    End If
                    Dim Literka4 As String = Mid(Wpisana_wartosc, 4, 1)
                    If Literka4 = "0" Or Literka4 = "1" Or Literka4 = "2" Or Literka4 = "3" Or Literka4 = "4" Or Literka4 = "5" Or Literka4 = "6" Or Literka4 = "7" Or Literka4 = "8" Or Literka4 = "9" Or Literka4 = ":" Or Literka4 = "" Then
                    Else
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                    End If
                    Dim Literka5 As String = Mid(Wpisana_wartosc, 5, 1)
                    If Literka5 = "0" Or Literka5 = "1" Or Literka5 = "2" Or Literka5 = "3" Or Literka5 = "4" Or Literka5 = "5" Or Literka5 = "6" Or Literka5 = "7" Or Literka5 = "8" Or Literka5 = "9" Or Literka5 = ":" Or Literka5 = "" Then
                    Else
                        TabelaSzablon.Rows(Wiersz).Cells(Kolumna).Value = ""
                    End If

                End If
            End If
            ' Remember the newly focused cell; the next tick checks this one once the user moves
            ' away from it.
            Kolumna = TabelaSzablon.CurrentCell.ColumnIndex
            Wiersz = TabelaSzablon.CurrentRow.Index
        End If

    End Sub
    ''' <summary>
    ''' Applies the template named in txtNazwaSzablonu to every crew member whose Szablon field
    ''' holds that name, in Lp order.
    ''' </summary>
    Private Sub Wpisywanie_jednego_szablonu_wszystkim()
        On Error Resume Next
        Dim polaczenie As New Connection
        ' string_bazy is the shared connection string; this connection is opened here and closed
        ' on every exit path below.
        polaczenie.Open(string_bazy)
        ' Quotes are doubled for the SQL literal.
        Dim polecenie As String = "SELECT * FROM zaloga WHERE [Szablon] = '" & Replace(txtNazwaSzablonu.Text, "'", "''") & "' ORDER BY Lp"
        Dim RS1 As New Recordset
        RS1.ActiveConnection = polaczenie
        RS1.Open(polecenie, polaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Under Resume Next a failed query only sets Err, so it is checked here to report the
        ' error and stop before the empty recordset is used.
        If Err.Number <> 0 Then
            MsgBox(Err.Description)
            polaczenie.Close()
            Exit Sub
        End If
        Tasma.Minimum = 0
        ' The progress bar's maximum is one above the record count, so it never quite fills during
        ' the loop.
        Tasma.Maximum = RS1.RecordCount + 1
        Tasma.Value = 0
        If RS1.RecordCount > "0" Then
            While Not RS1.EOF
                ' These shared fields are the only input Wpisywanie_szablonu_pracownikowi gets.
                ' They must be set for each employee before the call. The start date is the first
                ' ten characters of Dzisiaj, its date part.
                Szablon_Nazwa = txtNazwaSzablonu.Text
                Szablon_KodPracownika = RS1.Fields("Lp").Value
                Szablon_OdJakiejDatyWpisywac = Mid(Dzisiaj, 1, 10)
                Tasma.Value = Tasma.Value + 1
                Wpisywanie_szablonu_pracownikowi()
                RS1.MoveNext()
            End While
        End If
        RS1.Close()
        polaczenie.Close()
        Tasma.Value = 0
    End Sub
    ''' <summary>
    ''' Loads the chosen schedule for the month picked in cboMiesiac and cboRok into
    ''' TabelaHarmonogram. If it has no saved rows, the month's calendar days are shown instead.
    ''' </summary>
    Private Sub TabelaNazwyHarmonogramow_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TabelaNazwyHarmonogramow.Click
        On Error Resume Next
        Info.Text = ""
        Harmonogram_WybranyMiesiac = ""
        ' The Polish month name becomes a LIKE prefix: "marzec" with the year in cboRok gives year
        ' & "-03-". An unmatched name leaves the prefix empty, so every date matches.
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
        TabelaNazwyHarmonogramow.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        txtNazwaHarmonogramu.Text = TabelaNazwyHarmonogramow.CurrentRow.Cells(0).Value
        Me.Refresh()
        TabelaHarmonogram.Rows.Clear()
        Dim RS1 As Recordset
        ' Both values are quote-doubled before they go into the SQL. The trailing % matches every
        ' day that starts with the month prefix.
        Dim polecenie As String = "SELECT * FROM szablony WHERE [Sz_Nazwa] = '" & Replace(txtNazwaHarmonogramu.Text, "'", "''") & "' AND [Sz_PierwszyDzienSzablonu] like '" & Replace(Harmonogram_WybranyMiesiac, "'", "''") & "%' ORDER BY Sz_PierwszyDzienSzablonu"
        Dim polaczenie As New Connection
        polaczenie.Open(string_bazy)
        RS1 = New Recordset
        RS1.ActiveConnection = polaczenie
        RS1.Open(polecenie, polaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' Counts the rows added so far. Because the grid was just cleared, it is also the index of
        ' the row added on each pass.
        Dim Liczba_wpisanych_wierszy As Integer = Nothing
        While Not RS1.EOF
            TabelaHarmonogram.Rows.Add(RS1.Fields("Sz_PierwszyDzienSzablonu").Value, Funkcja_DniTyg_jako_nazwa(RS1.Fields("Sz_Dz_tyg").Value), RS1.Fields("Sz_RozpT").Value, RS1.Fields("Sz_Rozp").Value, RS1.Fields("Sz_RozpN").Value, RS1.Fields("Sz_ZakN").Value, RS1.Fields("Sz_Zak").Value, RS1.Fields("Sz_ZakT").Value, RS1.Fields("Sz_Nomin").Value, RS1.Fields("Sz_Niedziele").Value, RS1.Fields("Sz_Dodatkowe").Value, RS1.Fields("Sz_Nocne").Value, RS1.Fields("Sz_Dyzur").Value, RS1.Fields("Sz_Nadl").Value, RS1.Fields("Sz_Nadl50").Value, RS1.Fields("Sz_Nadl100").Value)
            ' Prefixing "A" makes each test a plain string compare, e.g. day value 1 gives "A1".
            ' Day 1 or continuous-work flag "S" turns the row light green. Day 7 or flag "D" turns
            ' it light gray. All other rows are white.
            If "A" & RS1.Fields("Sz_Dz_tyg").Value = "A1" Then
                TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGreen
            Else
                If "A" & RS1.Fields("Sz_PracaCiagla").Value = "AS" Then
                    TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGreen
                Else

                    If "A" & RS1.Fields("Sz_Dz_tyg").Value = "A7" Then
                        TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGray
                    Else
                        If "A" & RS1.Fields("Sz_PracaCiagla").Value = "AD" Then
                            TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGray
                        Else
                            TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.White
                        End If
                    End If
                End If
            End If
            Liczba_wpisanych_wierszy = Liczba_wpisanych_wierszy + 1
            RS1.MoveNext()
        End While
        RS1.Close()

        ' When no template rows exist for this month, the calendar table Fil is used so the user
        ' still sees each day to fill in. It is read over the same still-open connection.
        If Liczba_wpisanych_wierszy = 0 Then
            Dim RS2 As Recordset
            Dim polecenie2 As String = "SELECT * FROM Fil WHERE [Data] like '" & Replace(Harmonogram_WybranyMiesiac, "'", "''") & "%' ORDER BY Data"
            RS2 = New Recordset
            RS2.ActiveConnection = polaczenie
            RS2.Open(polecenie2, polaczenie, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            While Not RS2.EOF
                ' Characters 9–10 are the day part of the date; rows marked "xx" there are not
                ' added to the grid.
                If Not Mid(RS2.Fields("Data").Value, 9, 2) = "xx" Then
                    TabelaHarmonogram.Rows.Add(RS2.Fields("Data").Value, RS2.Fields("Dz_tyg").Value)
                    ' Only the Wolne flag sets the colour here: "S" gives light green and "D"
                    ' gives light gray. Other rows keep the default style.
                    If "A" & RS2.Fields("Wolne").Value = "AS" Then
                        TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGreen
                    Else
                        If "A" & RS2.Fields("Wolne").Value = "AD" Then
                            TabelaHarmonogram.Rows(Liczba_wpisanych_wierszy).DefaultCellStyle.BackColor = Color.LightGray
                        End If
                    End If
                End If
                Liczba_wpisanych_wierszy = Liczba_wpisanych_wierszy + 1
                RS2.MoveNext()
            End While
            RS2.Close()

        End If
        polaczenie.Close()

        TabelaHarmonogram.Refresh()
        frmNazwaHarmonogramu.Refresh()

        Dim licznik As Integer = 0
        ' Rows dated before today become read-only. The comparison is between strings, so it
        ' follows date order only because both values are year-first and of the same width.
        For licznik = 0 To TabelaHarmonogram.RowCount - 1
            If TabelaHarmonogram.Rows(licznik).Cells("H_Data").Value < Mid(Dzisiaj, 1, 10) Then
                TabelaHarmonogram.Rows(licznik).ReadOnly = True
            End If
        Next


    End Sub
    ''' <summary>
    ''' Shows a hint in Info explaining what the clicked column holds and the expected time format.
    ''' </summary>
    Private Sub TabelaHarmonogram_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TabelaHarmonogram.Click
        On Error Resume Next
        TabelaHarmonogram.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        TabelaHarmonogram.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "0" Then Info.Text = "Data harmonogramu - tylko do odczytu"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "1" Then Info.Text = "Dzień tygodnia - tylko do odczytu"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "2" Then Info.Text = "Tolerancja czasu przed rozpoczęciem pracy   np.  0:30"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "3" Then Info.Text = "Rozpoczęcie pracy    np.  7:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "4" Then Info.Text = "Jeżeli pracownik przychodzi do pracy na nocną zmianę proszę wpisać 'N'"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "5" Then Info.Text = "Jeżeli pracownik kończy pracę na nocnej zmianie proszę wpisać 'N'"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "6" Then Info.Text = "Zakończenie pracy    np.  15:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "7" Then Info.Text = "Tolerancja czasu po zakończeniu pracy   np.  0:30"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "8" Then Info.Text = "Liczba godzin do przepracowania w tym dniu    np.  8:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "9" Then Info.Text = "Liczba godzina zaliczana jako praca w niedziele lub święta    np.  5:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "10" Then Info.Text = "Liczba godzina zaliczana jako praca w dodatkowe dni wolne    np.  5:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "11" Then Info.Text = "Liczba godzin zaliczana do pracy nocnej    np.  5:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "12" Then Info.Text = "Liczba godzin zaliczana jako praca na dyżurze    np.  5:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "13" Then Info.Text = "Liczba godzin nadliczbowych    np.  3:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "14" Then Info.Text = "Liczba godzin nadliczbowych 50%    np.  2:00"
        If TabelaHarmonogram.CurrentCell.ColumnIndex = "15" Then Info.Text = "Liczba godzin nadliczbowych 100%    np.  1:00"
    End Sub
End Class
End Namespace
