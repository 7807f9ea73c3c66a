Imports ADODB
Imports NPOI.HSSF.UserModel

Public Class ExcelTests
    ' A fresh database, Wz.xls where the program looks for it (CurrentDirectory & "\Wz.xls", literal under Mono), one start.
    Private Shared Sub Przygotuj()
        NowaBaza()
        ' File.Copy is called without overwrite, so it throws if a Wz.xls is still in the current
        ' directory when Przygotuj runs.
        IO.File.Copy(IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Wz.xls"), Environment.CurrentDirectory & "\Wz.xls")
        Uruchom().Close()
    End Sub

    ''' <summary>
    ''' Each zaloga row, in Lp order, becomes its five fields joined by "|". Two snapshots are
    ''' therefore equal only if the same employees come back in the same order with the same values.
    ''' </summary>
    Private Shared Function Pracownicy() As List(Of String)
        Dim con As New ConnectionClass, Lista As New List(Of String)
        con.Open(string_bazy)
        Dim rs As New RecordsetClass
        rs.Open("SELECT * FROM zaloga ORDER BY Lp", con, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockReadOnly)
        Do Until rs.EOF
            Lista.Add(rs("KodExportu").Value & "|" & rs("Nazwisko").Value & "|" & rs("Imie").Value & "|" & rs("Dzial").Value & "|" & rs("NumKarty").Value)
            rs.MoveNext()
        Loop
        rs.Close()
        con.Close()
        Return Lista
    End Function

    ' The sheet Arkusz1 read with NPOI: its rows that hold anything, the first Kolumn cells joined by "|".
    Private Shared Function Wiersze(Plik As String, Kolumn As Integer) As String()
        ' LastRowNum is the zero-based index of the last row, hence the +1. A missing cell inside
        ' the first Kolumn gives an empty part, so a row with cells only in columns 0 and 2
        ' becomes "a||c" when Kolumn is 3.
        Using f = IO.File.OpenRead(Plik)
            Dim s = New HSSFWorkbook(f).GetSheet("Arkusz1")
            Return Enumerable.Range(0, s.LastRowNum + 1).Select(Function(r) s.GetRow(r)).Where(Function(w) w IsNot Nothing AndAlso w.PhysicalNumberOfCells > 0) _
                .Select(Function(w) String.Join("|", Enumerable.Range(0, Kolumn).Select(Function(k) If(w.GetCell(k) Is Nothing, "", w.GetCell(k).ToString())))).ToArray()
        End Using
    End Function

    Private Shared Sub DodajDwoch()
        Wpisz("zaloga", "KodExportu", "K1", "Nazwisko", "Kowalski", "Imie", "Jan", "Dzial", "Biuro", "NumKarty", "0A1B2C3D")
        Wpisz("zaloga", "KodExportu", "K2", "Nazwisko", "Nowak", "Imie", "Anna", "Dzial", "Magazyn", "NumKarty", "11223344")
    End Sub

    <Fact>
    Public Sub EksportZapisujePracownikowDoXls()
        Przygotuj()
        DodajDwoch()
        ' The photo dialog of the card form first (cancelled): it must leave the current folder as it was.
        Dim k As New Drukowanie_karty
        k.Show()
        DoZamkniecia.Add("DialogForm")
        k.Klawisz_Pobierz.PerformClick()
        k.Close()
        Dim z = ZalogaTests.Otworz()
        ' WinForms runs Click from PerformClick only when the button can be selected, so a hidden
        ' export button would take the click without exporting.
        Assert.True(z.Klawisz_Export.Visible)
        z.Klawisz_Export.PerformClick()
        z.Close()
        ' DodajDwoch writes no KodPracownika, so S10001 and S10002 come from the program, not from
        ' the test's rows. Only the first six columns are compared.
        Assert.Equal({"KodExportu|KodPracownika|Nazwisko|Imie|Dzial|NumKarty", "K1|S10001|Kowalski|Jan|Biuro|0A1B2C3D", "K2|S10002|Nowak|Anna|Magazyn|11223344"},
                     Wiersze(FolderPlikow & "\Pracownicy.xls", 6))
    End Sub

    <Fact>
    Public Sub ImportWpisujeTychSamychPracownikow()
        Przygotuj()
        DodajDwoch()
        Dim z = ZalogaTests.Otworz()
        z.Klawisz_Export.PerformClick()
        z.Close()
        ' The path and the staff snapshot are taken before the second Przygotuj, and the file is
        ' copied back after it. Przed equal to the imported rows shows the round trip keeps all
        ' five fields in Lp order.
        Dim Plik = IO.Path.GetFullPath(FolderPlikow & "\Pracownicy.xls"), Przed = Pracownicy()
        Przygotuj()
        IO.File.Copy(Plik, FolderPlikow & "\Pracownicy.xls")
        z = ZalogaTests.Otworz()
        Odpowiedz = DialogResult.Yes
        ' The import ends with End (the program stops): the test stops the routine at the message box before it.
        DoKomunikatu("dane zostały zaimportowane", AddressOf z.Klawisz_Import.PerformClick)
        z.Close()
        Assert.Equal(Przed, Pracownicy())
    End Sub

    <Fact>
    Public Sub ImportArkuszaBezKolumnZglaszaBlad()
        Przygotuj()
        Dim b As New HSSFWorkbook, s = b.CreateSheet("Arkusz1")
        ' The sheet has only four columns: header in row 0 and one data row in row 1, each split
        ' at "|". Cell (1, 2), for example, gets "Kowalski", and Dzial and NumKarty are absent.
        For r = 0 To 1
            Dim w = s.CreateRow(r)
            For k = 0 To 3
                w.CreateCell(k).SetCellValue({"KodExportu|KodPracownika|Nazwisko|Imie", "K1|S1|Kowalski|Jan"}(r).Split("|"c)(k))
            Next
        Next
        Using f = IO.File.Create(FolderPlikow & "\Pracownicy.xls")
            b.Write(f)
        End Using
        Dim z = ZalogaTests.Otworz()
        Odpowiedz = DialogResult.Yes
        DoKomunikatu("Błąd importu danych", AddressOf z.Klawisz_Import.PerformClick)
        z.Close()
        ' DoKomunikatu gets only the start of the message, while this check needs the whole text
        ' as one element of Komunikaty.
        Assert.Contains("Błąd importu danych - proszę ponownie uruchomić program", Komunikaty)
    End Sub

    <Fact>
    Public Sub ImportOdmawiaGdyZalogaMaWiersze()
        Przygotuj()
        ' One zaloga row exists before the import of a copy of Wz.xls. Assert.Single then shows
        ' zaloga still holds exactly that one row.
        Wpisz("zaloga", "Nazwisko", "Kowalski", "Imie", "Jan", "DataZwol", "2024-01-31")
        IO.File.Copy(Environment.CurrentDirectory & "\Wz.xls", FolderPlikow & "\Pracownicy.xls")
        Dim z = ZalogaTests.Otworz()
        Odpowiedz = DialogResult.Yes
        z.Klawisz_Import.PerformClick()
        z.Close()
        Assert.Contains("Nie można importować ponieważ do programu są już wpisane dane pracowników.", Komunikaty)
        Assert.Single(Pracownicy())
    End Sub

    <Fact>
    Public Sub ListaObecnosciEksportujeDzien()
        Przygotuj()
        Wpisz("zaloga", "Nazwisko", "Kowalski", "Imie", "Jan", "Dzial", "Biuro", "RCP", "tak")
        ' The expected export turns "073010" into "07:30we" and "153020" into "15:30wy". The first
        ' four digits are hours and minutes, and the last two pick the suffix.
        Wpisz("Fil2010", "Autonumer", "1", "Data", Date.Today.ToString("yyyy-MM-dd"), "Zdarz1", "073010", "Zdarz2", "153020")
        Dim l As New ListaOb
        l.Show()
        l.ch_wszyscy_pracownicy.Checked = True
        l.Klawisz_Szukaj.PerformClick()
        Dim Plik = IO.Path.Combine(Environment.CurrentDirectory, "lista.xls")
        ' The path the save dialog of Klawisz_Export would give.
        GetType(ListaOb).GetField("Scieszka_do_XLS", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).SetValue(l, Plik)
        ' GetField and GetMethod return null when no non-public instance member has that name.
        ' Renaming Scieszka_do_XLS or Eksport_danych therefore breaks this test at run time, with
        ' a null reference, not at compile time.
        GetType(ListaOb).GetMethod("Eksport_danych", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(l, Nothing)
        l.Close()
        Assert.Equal({"Nazwisko_Imię|Nieobecność|Zapis_1|Zapis_2|Zapis_3", "Kowalski Jan||07:30we|15:30wy|"}, Wiersze(Plik, 5))
    End Sub
End Class
