Imports ADODB

Public Class StartTests
    ' An employee with the given role and a PIN stored through the program's own SzyfrowaniePin.
    Friend Shared Sub DodajPracownika(Nazwisko As String, Pin As String, Status As String)
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        rs.Open("zaloga", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        rs.AddNew()
        rs.Fields("Nazwisko").Value = Nazwisko
        rs.Fields("Imie").Value = "Jan"
        rs.Fields("Dzial").Value = "Biuro"
        rs.Fields("PinKod").Value = SzyfrowaniePin(Pin)
        rs.Fields("PinStatus").Value = Status
        rs.Update()
        rs.Close()
        con.Close()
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
            Assert.Equal(1, rs.State)
            rs.Close()
        Next
        con.Close()
        f.Close()
    End Sub

    <Fact>
    Public Sub LogowaniePinemUstawiaKlawiszeRoli()
        NowaBaza()
        Uruchom().Close()
        DodajPracownika("Kowalski", "9876", "0")
        DodajPracownika("Nowak", "4321", "4")
        Dim f = Uruchom()
        Assert.True(f.RamkaPIN.Visible)
        f.TextPin.Text = "1111"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.True(f.RamkaPIN.Visible)
        f.TextPin.Text = "4321"
        f.Klawisz_Czytaj_Pin.PerformClick()
        Assert.False(f.RamkaPIN.Visible)
        Assert.Equal("zalogowany: Nowak Jan", f.NapisZalogowany.Text)
        Assert.False(f.Klawisz_Konfiguracja.Enabled)
        Assert.True(f.Klawisz_Lista_obecnosci.Enabled)
        f.TimerPinKod.Enabled = False
        f.Close()
    End Sub
End Class
