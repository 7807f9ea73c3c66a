Imports ADODB

Public Class PlanowanieTests
    ' A fresh database whose second start writes the year's Fil2010 rows of the given employees (RCP 'tak', department Biuro).
    Private Shared Sub Baza(ParamArray Szablony As String())
        ' Each name in Szablony adds one zaloga row holding that template. The tests address these
        ' employees as Autonumer "1" and "2", in the order given.
        NowaBaza()
        Uruchom().Close()
        For Each Szablon In Szablony
            Wiersze("zaloga", Sub(rs)
                                  rs.AddNew()
                                  rs.Fields("Nazwisko").Value = "Nowak"
                                  rs.Fields("Dzial").Value = "Biuro"
                                  rs.Fields("RCP").Value = "tak"
                                  rs.Fields("Szablon").Value = Szablon
                              End Sub, False)
        Next
        Uruchom().Close()
    End Sub

    ' Calls Akcja once (Kazdy False) or for every row the source gives, saving its changes; Wartosci go to the source's "?".
    Private Shared Sub Wiersze(Zrodlo As String, Akcja As Action(Of Recordset), Optional Kazdy As Boolean = True, Optional Wartosci As String() = Nothing)
        ' Wiersze calls no Update itself, so an Akcja that changes a row must save it, as Dzien
        ' does. With Kazdy False, Akcja gets the recordset as opened, even at EOF.
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        If Wartosci Is Nothing Then
            rs.Open(Zrodlo, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        Else
            rs.Open(Zapytanie(con, Zrodlo, Wartosci), Nothing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
        End If
        If Kazdy Then
            Do Until rs.EOF
                Akcja(rs)
                rs.MoveNext()
            Loop
        Else
            Akcja(rs)
        End If
        rs.Close()
        con.Close()
    End Sub

    ' A field of the employee's Fil2010 row of that date.
    Private Shared Function Pole(Autonumer As String, Data As String, Nazwa As String) As String
        Dim Wynik = ""
        ' Pole passes every matching row to the lambda, so no match leaves "" and several matches
        ' give the last row's value.
        Wiersze("SELECT * FROM Fil2010 WHERE [Autonumer] = ? AND [Data] = ?", Sub(rs) Wynik = rs.Fields(Nazwa).Value & "", Wartosci:={Autonumer, Data})
        Return Wynik
    End Function

    ' A day of 7:00-15:00 (8:00, tolerances 0:30, code 10) with an entry at 6:55 and an exit at 17:00.
    Private Shared Sub Dzien(Autonumer As String, Data As String)
        Wiersze("SELECT * FROM Fil2010 WHERE [Autonumer] = ? AND [Data] = ?",
                Sub(rs)
                    ' Each pair is split at "=", so "Sz_Rozp=7:00" writes "7:00" to Sz_Rozp. Every
                    ' row for that employee and date gets the same values.
                    For Each p In {"Sz_KodSzabl=10", "Sz_Rozp=7:00", "Sz_Zak=15:00", "Sz_Nomin=8:00", "Sz_RozpT=0:30", "Sz_ZakT=0:30", "Zdarz1=065510", "Zdarz2=170020"}
                        rs.Fields(Split(p, "=")(0)).Value = Split(p, "=")(1)
                    Next
                    rs.Update()
                End Sub, Wartosci:={Autonumer, Data})
    End Sub

    <Fact>
    Public Sub ZapisanySzablonWpisujeSiePracownikom()
        Baza("Biuro8", "")
        Dim f As New Szablony
        f.Show()
        f.Klawisz_Dodaj_szablon.PerformClick()
        f.txtNazwaSzablonu.Text = "Biuro8"
        f.TypSzablonu_0.Checked = True
        For w = 1 To 5
            f.TabelaSzablon.Rows(w).Cells("Sz_Rozp").Value = "7:00"
            f.TabelaSzablon.Rows(w).Cells("Sz_Zak").Value = "15:00"
            f.TabelaSzablon.Rows(w).Cells("Sz_Nomin").Value = "8:00"
        Next
        f.Klawisz_Zapisz_Szablon.PerformClick()
        Assert.Equal(1, f.TabelaNazwySzablonow.RowCount)
        f.Close()
        Dim Dzis = Format(Date.Today, "yyyy-MM-dd"), Dni = 0
        ' Dates are yyyy-MM-dd text, so >= keeps date order, and NOT LIKE '%xx' drops sum rows
        ' such as "2024-03-xx". Only employee 1 on days with empty Wolne must show "Biuro8 8:00";
        ' every other row shows " ".
        Wiersze("SELECT * FROM Fil2010 WHERE [Data] >= ? AND [Data] NOT LIKE '%xx' ORDER BY Lp",
                Sub(rs)
                    Dim Pracuje = rs.Fields("Autonumer").Value = "1" AndAlso rs.Fields("Wolne").Value & "" = ""
                    Assert.Equal(If(Pracuje, "Biuro8 8:00", " "), rs.Fields("Sz_Nazwa").Value & " " & rs.Fields("Sz_Nomin").Value)
                    Dni += 1
                End Sub, Wartosci:={Dzis})
        ' Without this, an empty result would pass the per-row assertions with nothing checked.
        Assert.True(Dni > 0)
    End Sub

    <Fact>
    Public Sub HarmonogramDodanyZapisanyIZmieniony()
        Baza("", "")
        Dim f As New Szablony, Dzis = Date.Today, Dni = Date.DaysInMonth(Dzis.Year, Dzis.Month)
        f.Show()
        f.Zakladki.SelectedTab = f.tab_Harmonogramy
        ' SelectedIndex is zero-based, so Month Mod 12 is next month (December gives January) and
        ' Month - 1 is the current one. The second add must replace the first, leaving one row per
        ' day of this month, 31 in March.
        f.cboMiesiac.SelectedIndex = Dzis.Month Mod 12
        f.Klawisz_Dodaj_harmonogram.PerformClick()
        f.cboMiesiac.SelectedIndex = Dzis.Month - 1
        f.Klawisz_Dodaj_harmonogram.PerformClick()
        Assert.Equal(Dni, f.TabelaHarmonogram.RowCount)
        f.txtNazwaHarmonogramu.Text = "Plan"
        f.TabelaHarmonogram.Rows(Dzis.Day - 1).Cells("H_Nomin").Value = "8:00"
        f.Klawisz_Zapisz_Harmonogram.PerformClick()
        f.TabelaNazwyHarmonogramow.CurrentCell = f.TabelaNazwyHarmonogramow.Rows(0).Cells(0)
        Klik(f.TabelaNazwyHarmonogramow)
        Dim Dzien = f.TabelaHarmonogram.Rows(Dzis.Day - 1)
        Assert.Equal("8:00", Dzien.Cells("H_Nomin").Value)
        Assert.False(Dzien.ReadOnly)
        Dzien.Cells("H_Nomin").Value = "7:00"
        ' Both employees hold the schedule today, their day rows marked as Zaloga's Harmonogram choice marks them.
        Dim Data = Format(Dzis, "yyyy-MM-dd")
        ' In a one-line If, everything after Then, colons included, runs only when the condition
        ' holds, so only today's rows are marked and updated.
        Wiersze("Fil2010", Sub(rs) If rs.Fields("Data").Value = Data Then rs.Fields("Sz_Nazwa").Value = "Plan" : rs.Fields("Sz_KodSzabl").Value = "99" : rs.Update())
        f.Klawisz_Zapisz_Harmonogram.PerformClick()
        ' The second save must push today's changed 7:00 into both employees' day rows. It must
        ' also keep one szablony row per day, with today's at index Day - 1.
        Assert.Equal("7:00 7:00", Pole("1", Data, "Sz_Nomin") & " " & Pole("2", Data, "Sz_Nomin"))
        Dim Zapisane As New List(Of String)
        Wiersze("SELECT * FROM szablony WHERE [Sz_Nazwa] = 'Plan' AND [Sz_Progr] = 'Harm' ORDER BY Lp", Sub(rs) Zapisane.Add(rs.Fields("Sz_PierwszyDzienSzablonu").Value & " " & rs.Fields("Sz_Nomin").Value))
        Assert.Equal(Dni, Zapisane.Count)
        Assert.Equal(Format(Dzis, "yyyy-MM-dd") & " 7:00", Zapisane(Dzis.Day - 1))
        f.Close()
    End Sub

    <Fact>
    Public Sub SwietoOznaczoneWUstawieniachJestWFilIFil2010()
        Baza("")
        Dim u As New Ustawienia
        u.Show()
        u.Klawisz_Pokaz_istniejaca.PerformClick()
        Dim Wiersz = u.TabelaTworz.Rows.Cast(Of DataGridViewRow).First(Function(r) r.Cells("WolnyT").Value = "")
        Dim Data As String = Wiersz.Cells("DataT").Value
        u.TabelaTworz.CurrentCell = Wiersz.Cells(0)
        Klik(u.TabelaTworz)
        u.Klawisz_Swieta.PerformClick()
        Assert.Equal("S", Wiersz.Cells("WolnyT").Value)
        Dim Fil = ""
        ' Fil &= joins the value of every Fil row for that date, so two rows would give "SS";
        ' exactly one must say "S".
        Wiersze("SELECT * FROM Fil WHERE [Data] = ?", Sub(rs) Fil &= rs.Fields("Wolne").Value, Wartosci:={Data})
        Assert.Equal("S", Fil)
        Assert.Equal("S", Pole("1", Data, "Wolne"))
        u.Close()
    End Sub

    <Fact>
    Public Sub SprawdzanieBazyOdtwarzaKartotekeZSzablonem()
        Baza("Biuro8", "Jutro")
        Dim Jutro = Date.Today.AddDays(1)
        ' Biuro8 gets seven rows from this week's Sunday (DayOfWeek counts Sunday as 0), with 8:00
        ' only for Sz_Dz_tyg 2 to 6. Jutro gets d:00 from tomorrow, so a date 9 days after
        ' tomorrow expects 9 Mod 7 + 1, "3:00". Deleting every Fil2010 row then leaves the rebuild
        ' to the check.
        For d = 1 To 7
            Wiersze("szablony", Sub(rs)
                                    rs.AddNew()
                                    rs.Fields("Sz_Nazwa").Value = "Biuro8"
                                    rs.Fields("Sz_Dz_tyg").Value = CStr(d)
                                    rs.Fields("Sz_Nomin").Value = If(d > 1 And d < 7, "8:00", "")
                                    rs.Fields("Sz_PierwszyDzienSzablonu").Value = Format(Date.Today.AddDays(-Date.Today.DayOfWeek), "yyyy-MM-dd")
                                End Sub, False)
            Wpisz("szablony", "Sz_Nazwa", "Jutro", "Sz_Nomin", d & ":00", "Sz_PierwszyDzienSzablonu", Format(Jutro, "yyyy-MM-dd"))
        Next
        Wiersze("Fil2010", Sub(rs) rs.Delete())
        Dim u As New Ustawienia
        u.Show()
        u.Klawisz_Sprawdzanie_bazy.PerformClick()
        Dim Dni = 0
        Wiersze("SELECT * FROM Fil2010 WHERE [Autonumer] = '1' AND [Data] >= ? AND [Data] NOT LIKE '%xx' ORDER BY Lp",
                Sub(rs)
                    Assert.Equal(If(InStr("pn wt sr cz pt", rs.Fields("Dz_tyg").Value) > 0, "8:00", ""), rs.Fields("Sz_Nomin").Value & "")
                    Dni += 1
                End Sub, Wartosci:={Format(Date.Today, "yyyy-MM-dd")})
        ' A template that starts tomorrow fills from tomorrow on, from its first row.
        Wiersze("SELECT * FROM Fil2010 WHERE [Autonumer] = '2' AND [Data] NOT LIKE '%xx'",
                Sub(rs) Assert.Equal(If(CDate(rs.Fields("Data").Value) < Jutro, "", (CDate(rs.Fields("Data").Value) - Jutro).Days Mod 7 + 1 & ":00"), rs.Fields("Sz_Nomin").Value & ""))
        ' Employee 1's rows from today must reach 31 December. Run on 30 December, one day apart
        ' plus 1 gives 2.
        Assert.Equal(CInt((New Date(Now.Year, 12, 31) - Date.Today).TotalDays) + 1, Dni)
        Assert.Contains("tworzenie kartoteki", IO.File.ReadAllText(FolderPlikow & "\Logi_sprawdzenie_baz.txt"))
        u.Close()
    End Sub

    <Fact>
    Public Sub PrzeliczanieBazyDajeKazdemuCzasPracyNadgodzinyISumeMiesiaca()
        Baza("", "")
        Dim Rok = CStr(Now.Year), Data = Rok & "-02-03"
        ' Both employees get 6:55 to 17:00 against a 7:00-15:00, 8:00 day. Bilans 10:05 is that
        ' span, Faktyczny 10:00 matches counting from 7:00, and Nadliczbowe 2:00 is 10:00 less
        ' 8:00. As the only planned day, it alone makes the month and year sums.
        Dzien("1", Data)
        Dzien("2", Data)
        Dim u As New Ustawienia
        u.Show()
        u.Klawisz_Przeliczanie_bazy.PerformClick()
        Assert.Empty(Komunikaty)
        ' Without the database the recalculation says so and ends.
        BezBazy(Sub() u.Klawisz_Przeliczanie_bazy.PerformClick())
        ' Equality with a one-element array also shows that the earlier normal run left no
        ' message.
        Assert.Equal({"Nie można odczytać bazy danych"}, Komunikaty.ToArray())
        u.Close()
        For Each Kod In {"1", "2"}
            Assert.Equal("10:05 10:00 2:00", Pole(Kod, Data, "Bilans") & " " & Pole(Kod, Data, "Faktyczny") & " " & Pole(Kod, Data, "Nadliczbowe"))
            For Each Suma In {Rok & "-02-xx", Rok & "-xx-xx"}
                Assert.Equal("10:00 2:00 8:00 1", Pole(Kod, Suma, "Faktyczny") & " " & Pole(Kod, Suma, "Nadliczbowe") & " " & Pole(Kod, Suma, "Sz_Nomin") & " " & Pole(Kod, Suma, "Sz_NomDni"))
            Next
        Next
    End Sub

    <Fact>
    Public Sub DzialUzywanyNieJestUsuwany()
        Baza("")
        Dim u As New Ustawienia
        u.Show()
        ' Baza("") put its employee in Biuro, so after both deletes Biuro must remain with a
        ' refusal, while the unused Magazyn goes.
        For Each Dzial In {"Biuro", "Magazyn"}
            u.txtNazwaDzialu.Text = Dzial
            u.Klawisz_Dzial_dodaj.PerformClick()
        Next
        Assert.Equal(2, u.Tabela_Dzial.RowCount)
        Odpowiedz = DialogResult.Yes
        For Each Dzial In {"Biuro", "Magazyn"}
            u.txtNazwaDzialu.Text = Dzial
            u.Klawisz_Dzial_usun.PerformClick()
        Next
        Assert.Equal("Biuro", u.Tabela_Dzial.Rows.Cast(Of DataGridViewRow).Single().Cells(0).Value)
        Assert.Contains(Komunikaty, Function(k) k.StartsWith("Nie można usunąć nazwy działu Biuro"))
        u.Close()
    End Sub
End Class
