Imports ADODB

Public Class TerminalTests
    ' Starts the terminal stand-in at 127.0.0.2:1007 (the program binds port 1007 on all addresses).
    Private Shared Function Terminal(Model As String, Optional Zdarzenia As String = "") As Process
        ' The file goes to the current directory at call time, and the program reads it by that
        ' relative name. An empty Zdarzenia gives an empty events file.
        IO.File.WriteAllText("zdarzenia.txt", Zdarzenia)
        ' Program returns only after the first console line, so the terminal is already listening
        ' when the test goes on.
        Return Program("mono", Repo & "/stubs/Terminal/bin/Debug/net48/Terminal.exe 127.0.0.2 1007 " & Model & " zdarzenia.txt")
    End Function

    ' Konfiguracja with a terminal stand-in added and its row clicked; the stand-in ends after Test.
    Private Shared Sub ZTerminalem(Model As String, Zdarzenia As String, Test As Action(Of Konfiguracja))
        ' The terminal is started before Konfiguracja, whose NowaBaza changes the current
        ' directory.
        Dim t = Terminal(Model, Zdarzenia)
        Try
            Dim k = Konfiguracja()
            ' Selecting row 0 makes the form query that row's terminal.
            KliknijWiersz(k)
            Test(k)
        Finally
            ' The terminal is killed even when Test throws.
            t.Kill()
        End Try
    End Sub

    ' Konfiguracja opened after the start, with one terminal added through Dodaj linie and Zapisz.
    Private Shared Function Konfiguracja(Optional Adres As String = "127.0.0.2") As Konfiguracja
        NowaBaza()
        Uruchom().Close()
        Dim k As New Konfiguracja
        k.Show()
        ' The first line added through the form is the gate at Adres.
        DodajLinie(k, "Brama", Adres)
        Return k
    End Function

    Private Shared Sub DodajLinie(k As Konfiguracja, Nazwa As String, Adres As String)
        k.Klawisz_Dodaj_linie.PerformClick()
        k.Nazwa_urzadzenia.Text = Nazwa
        k.txt_IP.Text = Adres
        ' Zapisz writes the gate row from the name and address fields.
        k.Klawisz_Zapisz.PerformClick()
    End Sub

    Private Shared Sub KliknijWiersz(k As Konfiguracja)
        ' CurrentCell is set first because Klik only raises Click; the form then works on the
        ' selected row.
        k.Parametr.CurrentCell = k.Parametr.Rows(0).Cells(0)
        Klik(k.Parametr)
    End Sub

    <Fact>
    Public Sub DodanyTerminalMaBrameIKolumneOstatniUsuniety()
        Dim k = Konfiguracja()
        ' The second line added is saved with Num 1, which the gate query below finds by its
        ' address.
        DodajLinie(k, "Magazyn", "127.0.0.5")
        Assert.Equal("Magazyn", k.Parametr.Rows(1).Cells("Nazwa").Value)
        Dim con As New ConnectionClass
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        rs.Open("SELECT * FROM gate WHERE [Num] LIKE '1'", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Assert.Equal("127.0.0.5", rs.Fields("Adres").Value)
        rs.Close()
        ' Adding a line also adds column L1 to zaloga. State 1 (open) shows that selecting it
        ' works.
        rs.Open("SELECT [L1] FROM zaloga", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Assert.Equal(1, rs.State)
        rs.Close()
        con.Close()
        ' Klawisz_usun_linie removes the last line, which leaves one row.
        k.Klawisz_usun_linie.PerformClick()
        Assert.Equal(1, k.Parametr.RowCount)
        k.Close()
    End Sub

    <Fact>
    Public Sub WierszPokazujeModelIZapisaneParametry()
        ZTerminalem("E1", "", Sub(k)
            ' The model string "E1" is shown as DS-2410, and its own frame becomes visible.
            Assert.Equal("DS-2410", k.Parametr.Rows(0).Cells("Urzadzenie").Value)
            Assert.True(k.Frame2410.Visible)
            Assert.False(k.DS2410_nieuprawnione.Checked)
            k.DS2410_nieuprawnione.Checked = True
            k.txt2410_IP1.Text = "10"
            k.Klawisz_Zapisz.PerformClick()
            k.Close()
            ' A new Konfiguracja must read the saved checkbox and field back from the database.
            k = New Konfiguracja
            k.Show()
            KliknijWiersz(k)
            Assert.True(k.DS2410_nieuprawnione.Checked)
            Assert.Equal("10", k.txt2410_IP1.Text)
            ' AdresPROG is set to the terminal's address before Klawisz_Zmien_IP, which should end
            ' in the message "Polecenie zostało wykonane".
            SaveSetting("Zalvanix", "Properties", "AdresPROG", "127.0.0.2")
            k.Klawisz_Zmien_IP.PerformClick()
            Assert.Contains("Polecenie zostało wykonane", Komunikaty)
            k.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub E4ZapisujeParametryZeSwojejRamki()
        ZTerminalem("E4", "", Sub(k)
            k.Klawisz_Zapisz.PerformClick()
            Dim con As New ConnectionClass
            con.Open(string_bazy)
            Dim rs As New RecordsetClass
            rs.Open("gate", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            ' The six characters from position 3 of Frame2440's caption must equal Par1, Par2 and
            ' Par3 joined, so Zapisz reads the parameters from that frame.
            Assert.Equal(Mid(k.Frame2440.Text, 3, 6), rs.Fields("Par1").Value & rs.Fields("Par2").Value & rs.Fields("Par3").Value)
            rs.Close()
            con.Close()
            k.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub Linia1NieJestMylonaZLinia10()
        Dim t = Terminal("E1")
        Try
            NowaBaza()
            Uruchom().Close()
            ' Num 10 is inserted first, so ordered by Lp it comes before Num 1, and grid row 1 is
            ' the Num 1 gate at the terminal's address.
            Wpisz("gate", "Num", "10", "Nazwa", "Dziesiata", "Adres", "127.0.0.3", "Port", "1007")
            Wpisz("gate", "Num", "1", "Nazwa", "Pierwsza", "Adres", "127.0.0.2", "Port", "1007")
            Dim k As New Konfiguracja
            k.Show()
            k.Parametr.CurrentCell = k.Parametr.Rows(1).Cells(0)
            Klik(k.Parametr)
            Assert.Equal("DS-2410", k.Parametr.Rows(1).Cells("Urzadzenie").Value)
            k.Nazwa_urzadzenia.Text = "Brama"
            k.Klawisz_Zapisz.PerformClick()
            k.Close()
            Dim con As New ConnectionClass
            con.Open(string_bazy)
            Dim rs As New RecordsetClass
            rs.Open("SELECT * FROM gate ORDER BY Lp", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
            Assert.Equal("Dziesiata", rs.Fields("Nazwa").Value)
            rs.MoveNext()
            Assert.Equal("Brama", rs.Fields("Nazwa").Value)
            rs.Close()
            con.Close()
        Finally
            t.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub SprawdzWszystkiePiszeWWierszuBramy()
        ' Gate 1 stands in row 0: Sprawdź wszystkie gives its events in that row.
        Dim t = Terminal("E1")
        Try
            NowaBaza()
            Uruchom().Close()
            Wpisz("gate", "Num", "1", "Nazwa", "Brama", "Typ", "E1", "Adres", "127.0.0.2", "Port", "1007")
            ' An empty events file gives "0" in row 0, the gate's row.
            Assert.Equal("0", Sprawdz("Zdarzen"))
        Finally
            t.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UstawiaWybranyCzasIZegarKomputera()
        ZTerminalem("E3", "", Sub(k)
            k.Taka_data.Value = New Date(2021, 5, 3)
            ' Clicking the row again makes the grid read the terminal's date and time back after
            ' they were set.
            k.Klawisz_Ustaw_ten_czas.PerformClick()
            KliknijWiersz(k)
            Assert.Equal("03-05-2021", k.Parametr.Rows(0).Cells("Data").Value)
            Assert.Equal("23:58", k.Parametr.Rows(0).Cells("Godzina").Value)
            k.Klawisz_Ustaw_czas.PerformClick()
            ' Klawisz_Ustaw_czas sets the terminal from the computer's clock, so the date read
            ' back is today's.
            Assert.Equal(Format(Now, "dd-MM-yyyy"), k.Parametr.Rows(0).Cells("Data").Value)
            k.Close()
        End Sub)
    End Sub

    ' The day's file of read records.
    Private Shared Function PlikDnia() As String
        ' The path is built from today's date. On 15 March 2024, for example, it ends in
        ' "\Rptxt\20240315.txt".
        Return FolderPlikow & "\Rptxt\" & Format(Now, "yyyyMMdd") & ".txt"
    End Function

    ' Runs Sprawdź wszystkie in Zdarzenia and returns a cell of the first row.
    Private Shared Function Sprawdz(Kolumna As String) As Object
        ' Each call opens a new Zdarzenia and reads the cell before closing it.
        Dim z As New Zdarzenia
        z.Show()
        z.Klawisz_Sprawdz.PerformClick()
        Sprawdz = z.Parametr.Rows(0).Cells(Kolumna).Value
        z.Close()
    End Function

    <Fact>
    Public Sub KasujeKartyIZdarzenia()
        ZTerminalem("E2F", "2024-03-15 07:45 0012AB34 00" & vbLf & "F 2024-03-14 16:00 0012AB34 01", Sub(k)
            ' Both records count, the plain line and the one starting with "F", which gives "2".
            Assert.Equal("2", Sprawdz("Zdarzen"))
            ' After kasowanie kart the terminal answers with "Polecenie wykonane". After kasowanie
            ' zdarzeń a new Sprawdź wszystkie finds none.
            k.DS2420_kasowanie_kart.PerformClick()
            Assert.Contains("Polecenie wykonane", Komunikaty)
            k.DS2420_kasowanie_zdarzen.PerformClick()
            ' After Klawisz_Zdarzenia... see below
            Assert.Equal("0", Sprawdz("Zdarzen"))
            k.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub CzytaZdarzeniaDoRptxtIKasujeTerminal()
        Dim Plik = ""
        ' Fifteen "F" lines timed 16:00 to 16:14 plus two plain lines make 17 records, and each
        ' becomes one line in the day's file.
        For i = 0 To 14
            Plik &= "F 2024-03-14 16:" & Format(i, "00") & " 0012AB34 01" & vbLf
        Next
        ZTerminalem("E3F", Plik & "2024-03-15 07:45 0012AB34 00 1" & vbLf & "2024-03-15 15:50 00C0FFEE 01", Sub(k)
            k.Close()
            Dim z As New Zdarzenia
            z.Show()
            z.Klawisz_Czytaj.PerformClick()
            Dim Zapisane = IO.File.ReadAllLines(PlikDnia)
            Assert.Equal(17, Zapisane.Length)
            ' Only the first written line is checked, and only by its prefix.
            Assert.StartsWith("ECE3000000010012AB3400000024031507450000", Zapisane(0))
            ' After reading, the row shows OK and the terminal has no events left.
            Assert.Equal("OK", z.Parametr.Rows(0).Cells("Status").Value)
            Assert.Equal("0", z.Parametr.Rows(0).Cells("Zdarzen").Value)
            z.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub ImportTrxPrzerwanyNieMowiOImporcie()
        NowaBaza()
        Uruchom().Close()
        ' Mono's form of the file dialog, closed unanswered.
        DoZamkniecia.Add("DialogForm")
        Dim z As New Zdarzenia
        z.Show()
        z.Klawisz_Import.PerformClick()
        z.Close()
        ' Only the closed dialog is recorded, so cancelling the import shows no message about an
        ' import.
        Assert.Equal({"okno:DialogForm"}, Komunikaty.ToArray())
    End Sub

    <Fact>
    Public Sub CzytaWybranaLinieZFlashPonizej16()
        ZTerminalem("E3F", "F 2024-03-14 16:00 0012AB34 01" & vbLf & "2024-03-15 07:45 0012AB34 00 1", Sub(k)
            k.Close()
            Dim z As New Zdarzenia
            z.Show()
            ' With row 0 selected only that gate is read. Its "F" line and its plain line give two
            ' written lines.
            z.Parametr.CurrentCell = z.Parametr.Rows(0).Cells(0)
            Klik(z.Parametr)
            z.Klawisz_Czytaj.PerformClick()
            Assert.Equal(2, IO.File.ReadAllLines(PlikDnia).Length)
            z.Close()
        End Sub)
    End Sub

    <Fact>
    Public Sub CzytaFlashGdyRamJestPusty()
        ' The test runs once without a selected row and once with row 0 selected. Each run starts
        ' a new terminal and folder through ZTerminalem, and each time the single "F" record must
        ' be the only line.
        For Each Wybrana In {False, True}
            ZTerminalem("E3F", "F 2024-03-14 16:00 0012AB34 01", Sub(k)
                k.Close()
                Dim z As New Zdarzenia
                z.Show()
                If Wybrana Then
                    z.Parametr.CurrentCell = z.Parametr.Rows(0).Cells(0)
                    Klik(z.Parametr)
                End If
                z.Klawisz_Czytaj.PerformClick()
                Assert.Single(IO.File.ReadAllLines(PlikDnia))
                z.Close()
            End Sub)
        Next
    End Sub

    <Fact>
    Public Sub NieudanyOdczytZostawiaZdarzeniaWTerminalu()
        ZTerminalem("E3", "2024-03-15 07:45 0012AB34 00 1", Sub(k)
            k.Close()
            Dim z As New Zdarzenia
            z.Show()
            ' Without the database Czytaj wszystkie ends at once.
            BezBazy(Sub() z.Klawisz_Czytaj.PerformClick())
            ' A folder in place of the day's file: the record can't be written.
            IO.Directory.CreateDirectory(PlikDnia)
            ' This read cannot write its record because a folder stands where the day's file
            ' should be.
            z.Klawisz_Czytaj.PerformClick()
            z.Close()
            ' The event count is still "1", so a failed read leaves the record in the terminal.
            Assert.Equal("1", Sprawdz("Zdarzen"))
        End Sub)
    End Sub

    <Fact>
    Public Sub TerminalBezOdpowiedziMaBlad()
        ' Nothing answers at 127.0.0.3 (a bound socket, so the program does not hear its own frames).
        Dim Gluchy As New Net.Sockets.UdpClient(New Net.IPEndPoint(Net.IPAddress.Parse("127.0.0.3"), 1007))
        Try
            Dim k = Konfiguracja("127.0.0.3")
            k.Close()
            Dim con As New ConnectionClass
            con.Open(string_bazy)
            Dim rs As New RecordsetClass
            rs.Open("gate", con, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            ' Gate has one row here, and Typ is set on it to "E3".
            rs.Fields("Typ").Value = "E3"
            rs.Update()
            rs.Close()
            con.Close()
            ' A terminal that gives no answer is shown with Status "ERR".
            Assert.Equal("ERR", Sprawdz("Status"))
        Finally
            ' The socket is closed even when the test fails, which frees the address and port for
            ' later tests.
            Gluchy.Close()
        End Try
    End Sub
End Class
