Imports ADODB

''' <summary>
''' Each test starts with NowaBaza, so it gets a fresh folder and settings. The first
''' Uruchom().Close() builds the tables, which lets Wpisz find them, and a later Uruchom sees the
''' rows written in between.
''' </summary>
Public Class StartTests
    ' An employee with the given role and a PIN stored through the program's own SzyfrowaniePin.
    Friend Shared Sub DodajPracownika(Nazwisko As String, Pin As String, Status As String)
        ' Wpisz takes field and value in pairs, so the argument count must stay even. The PIN is
        ' stored already passed through SzyfrowaniePin, the same form the login check compares
        ' with. Status goes to PinStatus: with "4" Konfiguracja and Zdarzenia are disabled after
        ' login, and with "0" every menu button opens its form.
        Wpisz("zaloga", "Nazwisko", Nazwisko, "Imie", "Jan", "Dzial", "Biuro", "PinKod", SzyfrowaniePin(Pin), "PinStatus", Status)
    End Sub

    <Fact>
    Public Sub PierwszyStartTworzyTabele()
        NowaBaza()
        Dim f = Uruchom()
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        For Each Tabela In {"zaloga", "Fil2010", "Fil", "szablony", "gate", "info", "dzial", "foto", "raport", "Zmi2010"}
            Dim rs As New RecordsetClass
            rs.Open(Tabela, con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            ' State 1 is adStateOpen. Opening a table by name fails when the table does not exist,
            ' so every listed table must exist after one start on an empty folder.
            Assert.Equal(1, rs.State)
            rs.Close()
        Next
        con.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub ObcySerwerNieDajeBazy()
        ' The start's answer to a server it cannot reach ends in End, which would end the tests too: it runs as a
        ' process of its own, which must stop at that answer (still running) and make no database.
        Dim Folder = NowaBaza()
        ' This is saved after NowaBaza, so it replaces the computer's own name and the start sees
        ' a server other than itself.
        SaveSetting("Zalvanix", "Properties", "zalvanixSerwer", "INNY-SERWER")
        ' The built program runs as a separate process with the test folder as its working
        ' directory, so its End stops only that process.
        Dim p = Process.Start(New ProcessStartInfo(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "RCP.exe")) With {.UseShellExecute = False, .WorkingDirectory = Folder})
        Try
            ' The Rptxt folder appearing shows the start got as far as its files folder. Czekaj
            ' allows the default 20 s for this.
            Assert.True(Czekaj(Function() IO.Directory.GetDirectories(Folder, "*Rptxt").Any()))
            ' Czekaj must time out here: for three seconds no .sqlite file may appear in the
            ' folder.
            Assert.False(Czekaj(Function() IO.Directory.GetFiles(Folder, "*.sqlite").Any(), 3000))
            ' The process is still alive, which means it stopped at its answer rather than ending.
            Assert.False(p.HasExited)
        Finally
            ' Kill sits in Finally so the process is gone even when an assertion fails.
            p.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub LogowaniePinemUstawiaKlawiszeRoli()
        NowaBaza()
        Uruchom().Close()
        DodajPracownika("Kowalski", "9876", "0")
        DodajPracownika("Nowak", "4321", "4")
        ' The second start finds the two employees and shows the PIN frame.
        Dim f = Uruchom()
        Assert.True(f.RamkaPIN.Visible)
        f.TextPin.Text = "1111"
        ' No stored PIN matches "1111", so the frame stays visible.
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.True(f.RamkaPIN.Visible)
        ' With the database out of reach nobody is logged in.
        f.TextPin.Text = "4321"
        ' BezBazy points string_bazy at an unreachable server for this click only and then
        ' restores it, so the same PIN succeeds on the next click.
        BezBazy(Sub() f.Klawisz_Czytaj_Pin.PerformClick())
        Assert.True(f.RamkaPIN.Visible)
        Assert.False(f.RamkaNowyPin.Visible)
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.False(f.RamkaPIN.Visible)
        ' The label is "zalogowany: " followed by Nazwisko and Imie; Imie is always "Jan" from
        ' DodajPracownika.
        Assert.Equal("zalogowany: Nowak Jan", f.NapisZalogowany.Text)
        ' PinStatus "4" disables Konfiguracja and Zdarzenia but leaves Lista obecności enabled.
        Assert.False(f.Klawisz_Konfiguracja.Enabled)
        Assert.False(f.Klawisz_Zdarzenia.Enabled)
        Assert.True(f.Klawisz_Lista_obecnosci.Enabled)
        f.TimerPinKod.Enabled = False
        f.Close()
    End Sub

    <Fact>
    Public Sub StartWpisujeSzablonSiedmiuDniDoNowychWierszy()
        NowaBaza()
        Uruchom().Close()
        ' Lp 1 is outside RCP: the others still get their templates.
        Wpisz("zaloga", "Nazwisko", "Wisniewski", "Dzial", "Biuro", "RCP", "nie")
        ' Nowak is the second row, so his Fil2010 rows carry Autonumer "2". His template Tydzien
        ' starts on 2020-01-01.
        Wpisz("zaloga", "Nazwisko", "Nowak", "Dzial", "Biuro", "RCP", "tak", "Szablon", "Tydzien")
        ' A template that starts tomorrow fills from tomorrow on, from its first row.
        Wpisz("zaloga", "Nazwisko", "Kowalski", "Dzial", "Biuro", "RCP", "tak", "Szablon", "Jutro")
        Dim Jutro = Date.Today.AddDays(1)
        For d = 1 To 7
            ' Each template gets seven rows, with Sz_Ktory 1 to 7 and Sz_Nomin "d:00", so day k of
            ' a cycle should read "k:00".
            Wpisz("szablony", "Sz_Nazwa", "Tydzien", "Sz_Ktory", CStr(d), "Sz_Nomin", d & ":00", "Sz_PierwszyDzienSzablonu", "2020-01-01")
            Wpisz("szablony", "Sz_Nazwa", "Jutro", "Sz_Ktory", CStr(d), "Sz_Nomin", d & ":00", "Sz_PierwszyDzienSzablonu", Format(Jutro, "yyyy-MM-dd"))
        Next
        ' This second start writes the template hours into Fil2010 for the employees with RCP
        ' "tak".
        Uruchom().Close()
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass, Dni = 0
        rs.Open("Fil2010", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            Dim Data As String = rs.Fields("Data").Value
            ' Dates ending in "xx" are month or year total rows, not days, so they are skipped.
            If Not Data.EndsWith("xx") Then
                ' Autonumer holds the employee's Lp as text. "2" is Nowak, whose cycle starts on
                ' 2020-01-01; any other row is measured from tomorrow.
                Dim Od = If(rs.Fields("Autonumer").Value = "2", #1/1/2020#, Jutro)
                ' The expected value is empty before the start day, and otherwise (days since
                ' start) Mod 7 + 1. For example, Kowalski eight days after tomorrow gives 8 Mod 7
                ' + 1 = 2, so "2:00". The date is put on both sides so a failure names the day.
                Assert.Equal(Data & " " & If(CDate(Data) < Od, "", (CDate(Data) - Od).Days Mod 7 + 1 & ":00"), Data & " " & rs.Fields("Sz_Nomin").Value)
                Dni += 1
            End If
            rs.MoveNext()
        Loop
        rs.Close()
        con.Close()
        ' At least 365 day rows must have been checked.
        Assert.True(Dni >= 365)
    End Sub
End Class

Public Class MenuTests
    <Fact>
    Public Sub KazdyKlawiszMenuOtwieraSwojModul()
        NowaBaza()
        Uruchom().Close()
        StartTests.DodajPracownika("Kowalski", "9876", "0")
        Dim f = Uruchom()
        f.TextPin.Text = "9876"
        f.Klawisz_Czytaj_Pin.PerformClick()
        ' Zamykacz closes each of these forms as soon as it shows and records it as "okno:<type
        ' name>".
        DoZamkniecia.AddRange({"Zaloga", "ListaOb", "Raporty", "Zdarzenia", "Szablony", "Ustawienia", "PinKod", "Konfiguracja"})
        For Each k In {f.Klawisz_Zaloga, f.Klawisz_Lista_obecnosci, f.Klawisz_Raporty, f.Klawisz_Zdarzenia, f.Klawisz_Szablony, f.Klawisz_Ustawienia, f.Klawisz_PIN, f.Klawisz_Konfiguracja}
            k.PerformClick()
        Next
        ' Only the "okno:" entries are compared, so message boxes are ignored. The order must
        ' match the clicks, which proves each button opens its own form.
        Assert.Equal({"okno:Zaloga", "okno:ListaOb", "okno:Raporty", "okno:Zdarzenia", "okno:Szablony", "okno:Ustawienia", "okno:PinKod", "okno:Konfiguracja"}, Komunikaty.Where(Function(k) k.StartsWith("okno:")).ToArray())
        f.Close()
    End Sub
End Class

Public Class RaportyTests
    <Fact>
    Public Sub PokazujeWierszeMiesiecyIRokuWybranegoPracownika()
        NowaBaza()
        Uruchom().Close()
        StartTests.DodajPracownika("Nowak", "4321", "0")
        Dim con As New ADODB.ConnectionClass
        con.Open(string_bazy)
        Dim rs As New ADODB.RecordsetClass
        ' With a single employee the first row is Nowak. He is set to RCP "tak", and his Lp is
        ' kept as text because Fil2010 stores it that way in Autonumer.
        rs.Open("SELECT * FROM zaloga", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        rs.Fields("RCP").Value = "tak"
        Dim Kod = CStr(rs.Fields("Lp").Value)
        rs.Update()
        rs.Close()
        rs.Open("Fil2010", con, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
        ' The rows are one day row, two month totals (day "xx"), a 2026 year total and a 2025 year
        ' total.
        For Each Wiersz In {({"2026-01-15", "8:00"}), ({"2026-01-xx", "160:00"}), ({"2026-02-xx", "152:30"}), ({"2026-xx-xx", "312:30"}), ({"2025-xx-xx", "1:00"})}
            rs.AddNew()
            rs.Fields("Autonumer").Value = Kod
            rs.Fields("Data").Value = Wiersz(0)
            rs.Fields("Faktyczny").Value = Wiersz(1)
            rs.Update()
        Next
        rs.Close()
        con.Close()
        Dim r As New Raporty
        r.Show()
        r.cboPracownik.SelectedIndex = 0
        ' The year list takes the rows' years, including 2025, which has only a year total.
        Assert.Equal({"2025", "2026"}, r.cboRok.Items.Cast(Of String).ToArray())
        ' The grid shows the month totals under their month names and the 2026 year total. It does
        ' not show the day row or the 2025 total.
        Assert.Equal({"styczeń 160:00", "luty 152:30", "Rok 2026 312:30"}, (From w As DataGridViewRow In r.TabelaRaport.Rows Select w.Cells("Okres").Value & " " & w.Cells("Faktyczny").Value).ToArray())
        r.Close()
    End Sub
End Class

Public Class DemoTests
    <Fact>
    Public Sub KlawiszeDemoWpisujaPracownikowIZapisyZegara()
        NowaBaza()
        Uruchom().Close()
        Dim d As New Demo
        d.Show()
        For Each k In {d.Klawisz_szablony, d.Klawisz_dzial, d.Klawisz_zaloga, d.Klawisz_Fil2010, d.Klawisz_swieta, d.Klawisz_szablony_wszystkim, d.Klawisz_zegar}
            k.PerformClick()
        Next
        Dim con As New ADODB.ConnectionClass
        con.Open(string_bazy)
        Dim rs As New ADODB.RecordsetClass
        rs.Open("SELECT * FROM zaloga", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        ' After these clicks zaloga holds nine employees.
        Assert.Equal(9, rs.RecordCount)
        rs.Close()
        ' In LIKE each "_" matches one character, so this asks for six-character Zdarz1 values
        ' that end in "10".
        rs.Open("SELECT * FROM Fil2010 WHERE [Zdarz1] LIKE '____10'", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Assert.True(rs.RecordCount > 0)
        rs.Close()
        ' 11 November of the current year must be marked Wolne "S" on nine rows, one for each
        ' employee.
        rs.Open("SELECT * FROM Fil2010 WHERE [Data] = '" & Year(Now) & "-11-11' AND [Wolne] = 'S'", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Assert.Equal(9, rs.RecordCount)
        rs.Close()
        ' With Lp 1 and 9 gone, the employee of Lp 8 still gets the templates from today.
        con.Execute("DELETE FROM zaloga WHERE [Lp] = 1 OR [Lp] = 9")
        ' Clearing Sz_Nazwa for Lp 8 means a 'równoważny' row found afterwards must have been
        ' written by Klawisz_szablony_od_dzisiaj.
        con.Execute("UPDATE Fil2010 SET [Sz_Nazwa] = '' WHERE [Autonumer] = '8'")
        d.Klawisz_szablony_od_dzisiaj.PerformClick()
        rs.Open("SELECT * FROM Fil2010 WHERE [Autonumer] = '8' AND [Sz_Nazwa] = 'równoważny'", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Assert.True(rs.RecordCount > 0)
        rs.Close()
        con.Close()
        d.Close()
    End Sub
End Class
