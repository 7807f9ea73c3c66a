Imports ADODB

Public Class PinListaKartaTests
    ' An employee as Zaloga saves one (RCP 'tak', Przepustki 'nie'), optionally with a day row in Fil2010.
    Private Shared Function Pracownik(Nazwisko As String, Dzial As String, Optional Data As String = "", Optional Zdarz1 As String = "", Optional Nb_Uw As String = "") As Integer
        ' Wpisz's result becomes the function's value and the day row's Autonumer, tying that row
        ' to the new employee. Optional fields left out are written as empty strings.
        Pracownik = Wpisz("zaloga", "Nazwisko", Nazwisko, "Imie", "Jan", "Dzial", Dzial, "RCP", "tak", "Przepustki", "nie")
        If Data <> "" Then Wpisz("Fil2010", "Autonumer", Pracownik, "Data", Data, "Zdarz1", Zdarz1, "Nb_Uw", Nb_Uw)
    End Function

    ' PinKod's form with its list loaded.
    Private Shared Function OtworzPinKod() As PinKod
        Dim p As New PinKod
        p.Show()
        ' Czekaj's result is asserted, so a list that never fills fails here rather than at a
        ' later row index.
        Assert.True(Czekaj(Function() p.TabelaZA.Rows.Count > 0))
        Return p
    End Function

    <Fact>
    Public Sub TymczasowyPinZPinKodWymagaWlasnegoIUstawiaRole()
        NowaBaza()
        Uruchom().Close()
        StartTests.DodajPracownika("Kowalski", "9876", "0")
        Pracownik("Nowak", "Biuro")
        Dim p = OtworzPinKod()
        ' The temporary PIN made for row 0 later logs in Nowak, so the test relies on that row
        ' being his. StatusPin4's effect shows in the Klawisz_Zaloga and Klawisz_Lista_obecnosci
        ' checks below.
        p.TabelaZA.CurrentCell = p.TabelaZA.Rows(0).Cells(1)
        Klik(p.TabelaZA)
        p.Klawisz_Zmiany.PerformClick()
        p.StatusPin4.Checked = True
        p.Klawisz_Tymczasowy.PerformClick()
        Dim Tymczasowy = p.txtPin.Text
        p.Klawisz_Zapisz.PerformClick()
        p.Klawisz_Koniec.PerformClick()

        Dim f = Uruchom()
        ' A wrong PIN keeps the PIN frame shown. The temporary PIN opens the new-PIN frame instead
        ' of logging in.
        f.TextPin.Text = "1111"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.True(f.RamkaPIN.Visible)
        f.TextPin.Text = Tymczasowy
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.True(f.RamkaNowyPin.Visible)
        ' Kowalski's PIN is refused; the retry saves the new PIN for the same employee.
        f.TextNowyPin.Text = "9876" : f.TextPowtorzPin.Text = "9876"
        f.Klawisz_Zapisz_Pin.PerformClick()
        Assert.Contains("Pin powtarza się, proszę wprowadzić inny", Komunikaty)
        f.TextNowyPin.Text = "4321" : f.TextPowtorzPin.Text = "4321"
        f.Klawisz_Zapisz_Pin.PerformClick()
        Assert.False(f.RamkaNowyPin.Visible)
        Assert.Equal("zalogowany: Nowak Jan", f.NapisZalogowany.Text)
        Assert.False(f.Klawisz_Zaloga.Enabled)
        Assert.True(f.Klawisz_Lista_obecnosci.Enabled)
        f.TimerPinKod.Enabled = False
        f.Close()
        ' A new start with 4321 proves the new PIN was stored, not just held by the closed form.
        f = Uruchom()
        f.TextPin.Text = "4321"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.Equal("zalogowany: Nowak Jan", f.NapisZalogowany.Text)
        f.TimerPinKod.Enabled = False
        f.Close()
    End Sub

    <Fact>
    Public Sub F2PokazujeUprawnionychBezPrzepustek()
        NowaBaza()
        Uruchom().Close()
        Wpisz("zaloga", "Nazwisko", "Kowalski", "PinStatus", "0", "Przepustki", "nie")
        Wpisz("zaloga", "Nazwisko", "Nowak", "PinStatus", "0", "Przepustki", "tak")
        Wpisz("zaloga", "Nazwisko", "Dudek", "PinStatus", "", "Przepustki", "nie")
        Dim p = OtworzPinKod()
        ' F2 goes straight to the non-public Karty_KeyDown handler. Only Kowalski has both
        ' PinStatus "0" and Przepustki "nie": Nowak is left out for Przepustki "tak" and Dudek for
        ' the empty PinStatus.
        GetType(PinKod).GetMethod("Karty_KeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(p, {p, New KeyEventArgs(Keys.F2)})
        Assert.Equal({"Kowalski"}, p.TabelaZA.Rows.Cast(Of DataGridViewRow).Select(Function(w) CStr(w.Cells(1).Value)))
        p.Close()
    End Sub

    <Fact>
    Public Sub LogowanieNazwiskoIPinWymagaNazwiska()
        NowaBaza()
        Uruchom().Close()
        StartTests.DodajPracownika("Kowalski", "9876", "0")
        Pracownik("Nowak", "Biuro")
        Dim p = OtworzPinKod()
        p.nazwiskoPIN.Checked = True
        p.Klawisz_Koniec.PerformClick()

        Dim f = Uruchom()
        Assert.True(f.Text_Nazwisko.Visible)
        f.TextPin.Text = "9876"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.True(Czekaj(Function() Komunikaty.Contains("Pole nazwisko musi zawierać minimum 3 znaki")))
        Assert.True(f.RamkaPIN.Visible)
        ' The name given is three letters, the minimum the message asks for, and together with
        ' 9876 it must log Kowalski in.
        f.Text_Nazwisko.Text = "Kow"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.False(f.RamkaPIN.Visible)
        Assert.Equal("zalogowany: Kowalski Jan", f.NapisZalogowany.Text)
        f.Close()
    End Sub

    <Fact>
    Public Sub ListaObecnosciDniaWedlugDzialu()
        NowaBaza()
        Uruchom().Close()
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        rs.Open("dzial", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        For Each Nazwa In {"Biuro", "Hala"}
            rs.AddNew() : rs.Fields("Nazwa").Value = Nazwa : rs.Update()
        Next
        rs.Close() : con.Close()
        ' The expected cells show how readings are rendered: "073010" as "07:30we", "060511" as
        ' "06:05weS" (10 gives "we", 11 gives "weS"), and Nb_Uw "1" as "urlop".
        Pracownik("Nowak", "Biuro", "2026-03-02", "073010")
        Pracownik("Wiśniewska", "Hala", "2026-03-02", "", "1")
        Pracownik("Zieliński", "Hala", "2026-03-02", "060511")
        Pracownik("Dudek", "Hala", "2026-03-03", "080010")

        Dim l As New ListaOb
        l.Show()
        l.DataListy.Value = New Date(2026, 3, 2)
        ' Row 1 of TabelaDZ must be Hala, the second department added, since the list that follows
        ' holds only Hala staff.
        l.TabelaDZ.CurrentCell = l.TabelaDZ.Rows(1).Cells(0)
        Klik(l.TabelaDZ)
        l.Klawisz_Szukaj.PerformClick()
        Assert.Equal(3, l.TabelaLO.Rows.Count)
        Assert.Equal({"Wiśniewska Jan", "urlop"}, {l.TabelaLO.Rows(0).Cells(0).Value, l.TabelaLO.Rows(0).Cells(1).Value})
        Assert.Equal({"Zieliński Jan", "06:05weS"}, {l.TabelaLO.Rows(1).Cells(0).Value, l.TabelaLO.Rows(1).Cells(2).Value})
        ' A person with no record for the day is listed with nothing beside the name.
        Assert.Equal({"Dudek Jan", ""}, {l.TabelaLO.Rows(2).Cells(0).Value, l.TabelaLO.Rows(2).Cells(1).Value})
        l.ch_wszyscy_pracownicy.Checked = True
        l.Klawisz_Szukaj.PerformClick()
        Assert.Equal(4, l.TabelaLO.Rows.Count)
        Assert.Equal("07:30we", l.TabelaLO.Rows(0).Cells(2).Value)
        ' Changing the date empties the list without another Klawisz_Szukaj, even though Dudek has
        ' a row for the new day.
        l.DataListy.Value = New Date(2026, 3, 3)
        Assert.Equal(0, l.TabelaLO.Rows.Count)
        l.Close()
    End Sub

    <Fact>
    Public Sub UkladKartyZapisanyWracaZFoto()
        NowaBaza()
        Uruchom().Close()
        ' The shipped background, where the program reads it.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "TLO", "zalvanix_pionowe.jpg"), FolderPlikow & "\TLO\zalvanix_pionowe.jpg")
        Dim k As New Drukowanie_karty
        k.Show()
        Assert.Equal("zalvanix_pionowe.jpg", k.TabTlo.Rows(0).Cells(0).Value)
        ' Each position entered comes back five times larger on the reloaded form: text 10, 5
        ' gives (50, 25), and photo 30, 8 gives (150, 40).
        k.K1.PerformClick()
        k.T1.Text = "FIRMA" : k.TextX.Text = "10" : k.TextY.Text = "5"
        k.Klawisz_Teksty_Zapisz.PerformClick()
        k.K0.PerformClick()
        k.ZdjecieX.Text = "30" : k.ZdjecieY.Text = "8"
        k.Klawisz_Zdjecie_Zapisz.PerformClick()
        k.Karta_pionowa.Checked = True
        k.Klawisz_Zapisz_ustawienia.PerformClick()
        k.Close()

        k = New Drukowanie_karty
        k.Show()
        Assert.True(k.Karta_pionowa.Checked)
        Assert.Equal("FIRMA", k.T1.Text)
        Assert.Equal(New Drawing.Point(50, 25), k.T1_tekst_staly.Location)
        Assert.Equal(New Drawing.Point(150, 40), k.Karta_foto.Location)
        k.Close()
    End Sub
End Class
