''' <summary>
''' Tests the configuration form, the import of a terminal event file and the database indexing, in
''' three classes. Each test starts from NowaBaza and one closed Uruchom, then drives a form's
''' buttons. It checks the messages in Komunikaty, rows read back through ADODB, or what a later
''' start shows. Stored settings and the removed server name are checked only after another Uruchom
''' and a new form, so they must outlive the form that set them.
''' </summary>
Public Class KonfiguracjaTests
    ' Konfiguracja opened after the start.
    Private Shared Function Otworz() As Konfiguracja
        NowaBaza()
        Uruchom().Close()
        Dim k As New Konfiguracja
        k.Show()
        Return k
    End Function

    <Fact>
    Public Sub UsuwaDniWybranegoRoku()
        Dim k = Otworz()
        ' Deleting year 2024 must remove both the plain 2024 day and the 2024-xx-xx row, leaving
        ' only the 2025 one.
        For Each Dzien In {"2024-03-01", "2024-xx-xx", "2025-03-01"}
            Wpisz("Fil2010", "Autonumer", "1", "Data", Dzien)
        Next
        k.txt_raporty_rok.Text = "2024"
        Odpowiedz = DialogResult.Yes
        k.Klawisz_Usun_raporty.PerformClick()
        k.Close()
        Assert.Contains("Raporty zostały usunięte", Komunikaty)
        Dim con As New ADODB.ConnectionClass, Zostaly As New List(Of String)
        con.Open(string_bazy)
        Dim rs As New ADODB.RecordsetClass
        rs.Open("SELECT * FROM Fil2010 ORDER BY Lp", con, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            Zostaly.Add(rs.Fields("Data").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        con.Close()
        Assert.Equal({"2025-03-01"}, Zostaly)
    End Sub

    <Fact>
    Public Sub CzytnikPortIProgramZdarzenZostajaPoPonownymStarcie()
        Dim k = Otworz()
        k.CzKart_USB.Checked = True
        k.cboPortCz.Text = "/tmp/ttyRCP9"
        k.zdarzenia_DS3000.Checked = True
        k.Klawisz_Koniec.PerformClick()
        Uruchom().Close()
        k = New Konfiguracja
        k.Show()
        Assert.Equal({True, True}, {k.CzKart_USB.Checked, k.zdarzenia_DS3000.Checked})
        Assert.Equal("/tmp/ttyRCP9", k.cboPortCz.Text)
        k.Close()
    End Sub

    <Fact>
    Public Sub UdostepnienieBazyBezNadanychPrawNieJestWykonane()
        ' The stand-in's database gives no rights (GRANT), so sharing the database fails and says so.
        Dim k = Otworz()
        k.SQL_nazwa_komputera.Text = "vm"
        k.SQL_nazwa_uzytkownika.Text = "jan"
        k.Klawisz_SQL_udostepnij.PerformClick()
        k.Close()
        Assert.DoesNotContain("Polecenie wykonane", Komunikaty)
    End Sub

    <Fact>
    Public Sub ZapomnianySerwerJestPytanyPrzyStarcie()
        Dim k = Otworz()
        k.Klawisz_usun_nazwe_serwera.PerformClick()
        k.Close()
        Assert.Contains("Nazwa serwera została usunięta", Komunikaty)
        Dim f = Uruchom()
        Assert.True(f.Ramka_Serwer.Visible)
        f.Close()
    End Sub
End Class

Public Class ZdarzeniaTests
    <Fact>
    Public Sub ImportPlikuTrxIdzieDoAnalizy()
        NowaBaza()
        Uruchom().Close()
        Plik = IO.Path.Combine(Environment.CurrentDirectory, "log.txt")
        ' Each line is 20 bytes in hex, laid out as the Terminal stub builds its records: EC,
        ' model E3, passage 01 at byte 5, card 0012AB34000000, BCD 24 03 15 07 45, then event code
        ' 00 last.
        IO.File.WriteAllText(Plik, String.Join(vbCrLf, {"ECE3000000010012AB3400000024031507450000", "ECE3000000010012AB3400000024031515500100", "ECE3000000010012AB3400000024031607400000"}))
        Dim z As New Zdarzenia
        z.Show()
        z.Klawisz_Import.PerformClick()
        Assert.Contains("Dane zostały zaimportowane", Komunikaty)
        Assert.Equal("3", z.Ile_do_analizy.Text)
        z.Close()
    End Sub
End Class

Public Class UstawieniaTests
    <Fact>
    Public Sub IndeksowanieZakladaJedenDzienNaPracownika()
        NowaBaza()
        Uruchom().Close()
        Dim u As New Ustawienia
        u.Show()
        u.Klawisz_Indeksowanie_bazy.PerformClick()
        u.Close()
        Wpisz("Fil2010", "Autonumer", "1", "Data", "2024-03-01")
        ' The first insert must succeed and an identical second one must throw. That is how the
        ' test sees the one-row-per-employee-and-date rule the indexing sets up.
        Assert.ThrowsAny(Of Exception)(Sub() Wpisz("Fil2010", "Autonumer", "1", "Data", "2024-03-01"))
    End Sub
End Class
