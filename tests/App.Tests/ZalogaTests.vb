Imports ADODB

''' <summary>
''' The tests drive Zaloga through its buttons and check the result in the database. Each waits for
''' the opening timer after showing or saving, so the lists are filled before the next step.
''' </summary>
Public Class ZalogaTests
    ' Form Zaloga as the start's Załoga button shows it, after its opening timer has filled the lists.
    Friend Shared Function Otworz() As Zaloga
        Dim z As New Zaloga
        z.Show()
        ' Czekaj allows the default 20 s for the timer to stop.
        Assert.True(Czekaj(Function() Not z.Timer_otwieranie_formy.Enabled))
        Return z
    End Function

    ' Nowy pracownik, surname and card, Zapisz.
    Private Shared Sub NowyPracownik(z As Zaloga, Nazwisko As String, Karta As String)
        z.Klawisz_Nowy_pracownik.PerformClick()
        z.txtNazwisko.Text = Nazwisko
        z.txtNumKarty.Text = Karta
        z.Klawisz_Zapisz.PerformClick()
        ' Waiting again lets any refresh that Zapisz starts finish before the next step. If the
        ' timer is already off, Czekaj returns at once.
        Assert.True(Czekaj(Function() Not z.Timer_otwieranie_formy.Enabled))
    End Sub

    ' A field of the first row the query gives (or its row count); the values go in as parameters.
    Private Shared Function Pole(Nazwa As String, Sql As String, ParamArray Wartosci() As String) As Object
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        ' The Command from Zapytanie carries its own connection, which is why the second argument
        ' is Nothing.
        rs.Open(Zapytanie(con, Sql, Wartosci), Nothing, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        ' The name "RecordCount" returns the row count instead of a field, which is reliable with
        ' a static cursor, so a field by that name cannot be read through Pole.
        Pole = If(Nazwa = "RecordCount", rs.RecordCount, rs.Fields(Nazwa).Value)
        rs.Close()
        con.Close()
    End Function

    <Fact>
    Public Sub NowyPracownikDostajeRokDniZGodzinamiSzablonu()
        NowaBaza()
        Uruchom().Close()
        ' This is a one-row template with Sz_Ktory 1 from 2020-01-01, so every day takes
        ' 07:00–15:00 and 8:00.
        Wpisz("szablony", "Sz_Nazwa", "Dzienna", "Sz_Progr", "Szab", "Sz_Ktory", "1", "Sz_PierwszyDzienSzablonu", "2020-01-01", "Sz_Rozp", "07:00", "Sz_Zak", "15:00", "Sz_Nomin", "8:00", "Sz_PracaCiagla", "-1")
        Dim z = Otworz()
        z.Klawisz_Nowy_pracownik.PerformClick()
        z.txtNazwisko.Text = "Nowak"
        z.txtNumKarty.Text = "1234abcd"
        z.cboSzab.Checked = True
        z.cboSzablon.Text = "Dzienna"
        z.Klawisz_Zapisz.PerformClick()
        Dim Rok = Date.Today.ToString("yyyy"), Dzis = Date.Today.ToString("yyyy-MM-dd")
        ' The card was typed in lower case and must be stored in upper case.
        Assert.Equal("1234ABCD", Pole("NumKarty", "SELECT * FROM zaloga WHERE [Nazwisko] = ?", "Nowak"))
        ' Fil2010 must hold as many rows for Lp 1 in the current year as Fil holds for that year.
        Assert.Equal(Pole("RecordCount", "SELECT * FROM Fil WHERE [Data] LIKE ?", Rok & "%"), Pole("RecordCount", "SELECT * FROM Fil2010 WHERE [Autonumer] = ? AND [Data] LIKE ?", "1", Rok & "%"))
        ' Today's row carries the template's start time.
        Assert.Equal("07:00", Pole("Sz_Rozp", "SELECT * FROM Fil2010 WHERE [Autonumer] = ? AND [Data] = ?", "1", Dzis))
        z.Close()
    End Sub

    <Fact>
    Public Sub PowtorzonaKartaJestOdrzucona()
        NowaBaza()
        Uruchom().Close()
        Dim z = Otworz()
        NowyPracownik(z, "Kowalski", "00AB12CD")
        ' The same card in lower case is rejected as a duplicate, and the message names its
        ' holder. zaloga still has one row.
        NowyPracownik(z, "Nowak", "00ab12cd")
        Assert.Contains("W wykazie jest już karta o takim numerze, posiada ją Kowalski", Komunikaty.Last())
        Assert.Equal(1, Pole("RecordCount", "SELECT * FROM zaloga"))
        ' Saved with no card, a person gets the empty card FFFFFFFF.
        NowyPracownik(z, "Nowak", "")
        Assert.Equal("FFFFFFFF", Pole("NumKarty", "SELECT * FROM zaloga WHERE [Nazwisko] = ?", "Nowak"))
        z.Close()
    End Sub

    <Fact>
    Public Sub ZwolnionyZnikaZListyIWidacGoWsrodZwolnionych()
        NowaBaza()
        Uruchom().Close()
        Dim z = Otworz()
        NowyPracownik(z, "Kowalski", "00AB12CD")
        z.TabelaZA.CurrentCell = z.TabelaZA.Rows(0).Cells(1)
        Klik(z.TabelaZA)
        z.Klawisz_Zmiany.PerformClick()
        ' Zmiany enables editing, and Zwolnienie then Zapisz save the person as dismissed.
        z.Klawisz_Zwolnienie.PerformClick()
        z.Klawisz_Zapisz.PerformClick()
        Assert.True(Czekaj(Function() Not z.Timer_otwieranie_formy.Enabled))
        Assert.Equal(0, z.TabelaZA.Rows.Count)
        z.Klawisz_Pokaz_zwolnionych.PerformClick()
        ' The listed surname carries a trailing space.
        Assert.Equal("Kowalski ", z.TabelaZA.Rows(0).Cells(1).Value)
        z.Close()
    End Sub

    <Fact>
    Public Sub KartaZCzytnikaWpadaWPoleNumeruKarty()
        Dim folder = NowaBaza()
        Uruchom().Close()
        ' The reader settings are saved under the assembly's Title, not under "Zalvanix".
        Dim Klucz = New ApplicationServices.AssemblyInfo(GetType(Zaloga).Assembly).Title
        SaveSetting(Klucz, "Properties", "RodzajCzytnika", "3")
        SaveSetting(Klucz, "Properties", "PortCz", folder & "/ttyA")
        ' socat links two pseudo-terminals: the program opens ttyA, and the CardReader program
        ' sends on ttyB.
        Dim Linia = Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/ttyA pty,raw,echo=0,link={0}/ttyB", folder))
        Dim Czytnik As Process = Nothing
        Try
            ' The reader is started only once the ttyB link exists.
            Assert.True(Czekaj(Function() IO.File.Exists(folder & "/ttyB")))
            Czytnik = Program("mono", Repo & "/stubs/CardReader/bin/Debug/net48/CardReader.exe " & folder & "/ttyB 00C0FFEE")
            Dim z = Otworz()
            z.Klawisz_Nowy_pracownik.PerformClick()
            z.Klawisz_Czytaj_karte.PerformClick()
            Assert.Equal("00C0FFEE", z.txtNumKarty.Text)
            z.Close()
        Finally
            ' Czytnik stays Nothing when the wait for ttyB failed.
            If Czytnik IsNot Nothing Then Czytnik.Kill()
            Linia.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub KartyWpisaneDoTerminalaSaOdczytaneTakSamo()
        NowaBaza()
        Uruchom().Close()
        ' Kowalski has a DataZwol and counts as dismissed.
        Wpisz("zaloga", "Nazwisko", "Kowalski", "RCP", "tak", "NumKarty", "00AB12CD", "DataZwol", "2024-01-31")
        Wpisz("zaloga", "Nazwisko", "Nowak", "RCP", "tak", "NumKarty", "1234ABCD")
        Wpisz("gate", "Num", "0", "Nazwa", "Wejście", "Typ", "E3", "Adres", "127.0.0.2", "Port", "1007")
        ' This terminal is started without an events file.
        Dim Terminal = Program("mono", Repo & "/stubs/Terminal/bin/Debug/net48/Terminal.exe 127.0.0.2 1007 E3")
        Try
            Dim z = Otworz()
            z.TabelaRejestratory.CurrentCell = z.TabelaRejestratory.Rows(0).Cells(0)
            Klik(z.TabelaRejestratory)
            ' Writing the cards must report no errors, and the check then shows 2 records and
            ' still no errors.
            z.Klawisz_wpisz_karty.PerformClick()
            Assert.Equal("0", z.Wpisywany_blad.Text)
            z.Klawisz_sprawdz_karty.PerformClick()
            Assert.Equal("2", z.Wpisywany_rekord.Text)
            Assert.Equal("0", z.Wpisywany_blad.Text)
            z.Close()
            ' A card not in the terminal: its row turns red (the dismissed Kowalski is not listed).
            Wpisz("zaloga", "Nazwisko", "Wiśniewski", "RCP", "tak", "NumKarty", "55667788")
            z = Otworz()
            z.TabelaRejestratory.CurrentCell = z.TabelaRejestratory.Rows(0).Cells(0)
            Klik(z.TabelaRejestratory)
            z.Klawisz_sprawdz_karty.PerformClick()
            Assert.Equal("1", z.Wpisywany_blad.Text)
            ' TabelaZA lists only the two current employees: Nowak's row keeps its colour and the
            ' card missing from the terminal is red.
            Assert.Equal({Drawing.Color.Empty, Drawing.Color.Red}, z.TabelaZA.Rows.Cast(Of DataGridViewRow).Select(Function(w) w.DefaultCellStyle.BackColor))
            ' With the database out of reach the check says so and ends.
            BezBazy(Sub() z.Klawisz_sprawdz_karty.PerformClick())
            ' The check reports that the database cannot be read.
            Assert.Contains("Nie można odczytać bazy danych", Komunikaty)
            z.Close()
        Finally
            Terminal.Kill()
        End Try
    End Sub
End Class
