' Stand-in for the RCP network terminals (device), for tests and trying the program here.
' Uruchomienie: mono Terminal.exe <adres, np. 127.0.0.2> <port, np. 1007> [E1|E2|E3|E4, z F na końcu = z pamięcią FLASH, np. E3F] [plik zdarzeń]
' Plik zdarzeń, jedno zdarzenie w linii:  [F] yyyy-MM-dd HH:mm <karta 8 lub 14 cyfr hex> <kod zdarzenia hex> [przejście 0-7]
'   F na początku = zdarzenie w pamięci FLASH (terminal ma wtedy FLASH), bez F = w RAM; puste linie i linie od # są pomijane.
'   Przykład: 2024-03-15 07:45 0012AB34 00 1
' Odczyt 0x58: adres / 16 = numer rekordu RAM; 0x59 tak samo z pamięci FLASH.
Module Terminal
    Dim Model As Byte = &HE3
    Dim JestFlash As Boolean
    Dim Zegar As Date = Date.Now, ZegarUstawiony As Date = Date.Now
    Dim Parametry(19) As Byte
    Dim Wersja() As Byte = {0, 0, 0, 0, 0, 1}
    Dim Karty As New Dictionary(Of Integer, Byte())
    Dim PamiecRAM As New List(Of Byte()), PamiecFLASH As New List(Of Byte())
    Dim NowyAdres(5) As Byte

    Sub Main(ByVal args() As String)
        If args.Length < 2 Then
            Console.WriteLine("mono Terminal.exe <adres> <port> [E1|E2|E3|E4][F] [plik zdarzeń]")
            Exit Sub
        End If
        If args.Length > 2 Then
            Model = Convert.ToByte(Mid(args(2), 1, 2), 16)
            JestFlash = UCase(args(2)).EndsWith("F")
        End If
        If args.Length > 3 Then Wczytaj_zdarzenia(args(3))
        Dim Gniazdo As New UdpClient()
        ' Program wiąże port na wszystkich adresach, więc oba gniazda muszą pozwalać na wspólny port.
        Gniazdo.Client.SetSocketOption(SocketOptionLevel.Socket, SocketOptionName.ReuseAddress, True)
        Gniazdo.Client.Bind(New IPEndPoint(IPAddress.Parse(args(0)), CInt(args(1))))
        Console.WriteLine("Terminal {0:X2}{1} na {2}:{3}, zdarzeń RAM {4}, FLASH {5}", Model, If(JestFlash, " z FLASH", ""), args(0), args(1), PamiecRAM.Count, PamiecFLASH.Count)
        Do
            Dim Nadawca As IPEndPoint = Nothing
            Dim Ramka() As Byte
            Try
                Ramka = Gniazdo.Receive(Nadawca)
            Catch ex As SocketException
                Continue Do
            End Try
            If Ramka.Length <> 25 OrElse CCITT(Ramka) <> Ramka(23) * 256 + Ramka(24) Then
                Console.WriteLine("{0:HH:mm:ss.fff} {1}  zła ramka ({2} B): {3}", Date.Now, Nadawca, Ramka.Length, BitConverter.ToString(Ramka))
                Continue Do
            End If
            Dim Opis As String = ""
            Dim Odp() As Byte = Odpowiedz(Ramka, Opis)
            Console.WriteLine("{0:HH:mm:ss.fff} {1}  {2:X2} {3}", Date.Now, Nadawca, Ramka(2), Opis)
            If Odp Is Nothing Then Continue Do
            Dim c As Integer = CCITT(Odp)
            Odp(23) = c >> 8 : Odp(24) = c And 255
            ' Program czyści bufor odbioru tuż po wysłaniu, więc odpowiedź idzie z opóźnieniem.
            Thread.Sleep(30)
            Gniazdo.Send(Odp, 25, Nadawca)
        Loop
    End Sub

    Function Odpowiedz(ByVal r() As Byte, ByRef Opis As String) As Byte()
        Dim o(24) As Byte
        o(0) = &HEB
        Select Case r(2)
            Case &H50
                Opis = "test"
            Case &H51
                Try
                    Zegar = New Date(2000 + ZBCD(r(10)), ZBCD(r(9)), ZBCD(r(8)), ZBCD(r(6)), ZBCD(r(5)), ZBCD(r(4)))
                    ZegarUstawiony = Date.Now
                    Opis = "ustaw zegar " & Zegar.ToString("yyyy-MM-dd HH:mm:ss")
                Catch ex As ArgumentException
                    Opis = "ustaw zegar: zła data " & BitConverter.ToString(r, 4, 7)
                End Try
            Case &H52
                Array.Copy(r, 3, Parametry, 0, 20)
                Opis = "zapis parametrów " & BitConverter.ToString(Parametry)
                Return Ramka_parametrow()
            Case &H53
                Opis = "odczyt parametrów"
                Return Ramka_parametrow()
            Case &H54
                Opis = "kasowanie RAM (" & PamiecRAM.Count & " zdarzeń)"
                PamiecRAM.Clear()
            Case &H55
                Opis = "kasowanie kart (" & Karty.Count & ")"
                Karty.Clear()
            Case &H61
                Opis = "kasowanie FLASH (" & PamiecFLASH.Count & " zdarzeń)"
                PamiecFLASH.Clear()
            Case &H56, &H57
                Dim Miejsce As Integer = r(4) * 256 + r(5)
                If r(2) = &H56 Then
                    Dim Zapis(11) As Byte
                    Array.Copy(r, 6, Zapis, 0, 12)
                    Karty(Miejsce) = Zapis
                End If
                o(3) = r(4) : o(4) = r(5)
                If Karty.ContainsKey(Miejsce) Then Array.Copy(Karty(Miejsce), 0, o, 5, 12)
                Opis = If(r(2) = &H56, "zapis", "odczyt") & " karty " & Miejsce & ": " & BitConverter.ToString(o, 5, 12)
                Return o
            Case &H58, &H59
                Dim Lista As List(Of Byte()) = If(r(2) = &H58, PamiecRAM, PamiecFLASH)
                Dim Nr As Integer = (r(4) * 65536 + r(5) * 256 + r(6)) \ 16
                If Nr < Lista.Count Then
                    o = CType(Lista(Nr).Clone(), Byte())
                    o(4) = r(3)
                Else
                    o(0) = &HEC : o(1) = Model
                End If
                Opis = "zdarzenie " & If(r(2) = &H58, "RAM ", "FLASH ") & Nr & ": " & BitConverter.ToString(o, 0, 23)
                Return o
            Case &H3
                Array.Copy(r, 9, NowyAdres, 0, 4)
                NowyAdres(4) = r(16) : NowyAdres(5) = r(17)
                Opis = String.Format("ustaw IP {0}.{1}.{2}.{3} port {4}", r(9), r(10), r(11), r(12), r(16) * 256 + r(17))
                Dim Naglowek() As Byte = {&HEB, &HEE, 1, 2, 3, 4, 5, 6, 7, 8, 9, &H10, &H11}
                Array.Copy(Naglowek, o, 13)
                Array.Copy(NowyAdres, 0, o, 13, 6)
                Return o
            Case Else
                Opis = "nieznane polecenie, bez odpowiedzi"
                Return Nothing
        End Select
        ' Ramka stanu (jak na test 0x50) potwierdza też 0x51, 0x54, 0x55 i 0x61.
        Dim t As Date = Teraz()
        o(1) = Model
        If JestFlash Then o(2) = 1 : o(3) = &H64 : o(4) = &H10
        o(5) = BCD(t.Year Mod 100) : o(6) = BCD(t.Month) : o(7) = BCD(t.Day) : o(8) = BCD(t.Hour) : o(9) = BCD(t.Minute)
        Wpisz_licznik(o, 11, PamiecRAM.Count * 16)
        Array.Copy(Wersja, 0, o, 14, 6)
        Wpisz_licznik(o, 20, PamiecFLASH.Count * 16)
        Return o
    End Function

    Function Ramka_parametrow() As Byte()
        Dim o(24) As Byte
        o(0) = &HEB : o(1) = &HAB : o(2) = &HCD
        Array.Copy(Parametry, 0, o, 3, 20)
        Return o
    End Function

    Sub Wpisz_licznik(ByVal o() As Byte, ByVal Od As Integer, ByVal n As Integer)
        o(Od) = (n >> 16) And 255 : o(Od + 1) = (n >> 8) And 255 : o(Od + 2) = n And 255
    End Sub

    Function Teraz() As Date
        Return Zegar + (Date.Now - ZegarUstawiony)
    End Function

    Sub Wczytaj_zdarzenia(ByVal Plik As String)
        For Each Linia As String In File.ReadAllLines(Plik)
            Dim p() As String = Linia.Split(New Char() {" "c, ControlChars.Tab}, StringSplitOptions.RemoveEmptyEntries)
            If p.Length = 0 OrElse p(0).StartsWith("#") Then Continue For
            Dim Lista As List(Of Byte()) = PamiecRAM
            If UCase(p(0)) = "F" Then
                Lista = PamiecFLASH : JestFlash = True
                p = p.Skip(1).ToArray()
            End If
            Dim t As Date = Date.ParseExact(p(0) & " " & p(1), "yyyy-MM-dd HH:mm", CultureInfo.InvariantCulture)
            Dim Karta As String = p(2).PadRight(14, "0"c)
            Dim z(24) As Byte
            z(0) = &HEC : z(1) = Model
            If p.Length > 4 Then z(5) = CByte(p(4))
            For i As Integer = 0 To 6
                z(6 + i) = Convert.ToByte(Karta.Substring(i * 2, 2), 16)
            Next
            z(13) = BCD(t.Year Mod 100) : z(14) = BCD(t.Month) : z(15) = BCD(t.Day) : z(16) = BCD(t.Hour) : z(17) = BCD(t.Minute)
            z(19) = Convert.ToByte(p(3), 16)
            Lista.Add(z)
        Next
    End Sub

    ' CRC jak LICZENIE_CCITT_* programu: wielomian 1021, start FFFF, bajty 1-23 i dwa bajty zerowe.
    Function CCITT(ByVal r() As Byte) As Integer
        Dim c As Integer = &HFFFF
        For i As Integer = 0 To 24
            Dim b As Integer = If(i < 23, r(i), 0)
            For j As Integer = 7 To 0 Step -1
                Dim Gora As Boolean = (c And &H8000) <> 0
                c = ((c << 1) Or ((b >> j) And 1)) And &HFFFF
                If Gora Then c = c Xor &H1021
            Next
        Next
        Return c
    End Function

    Function BCD(ByVal n As Integer) As Byte
        Return (n \ 10) * 16 + n Mod 10
    End Function

    Function ZBCD(ByVal b As Byte) As Integer
        Return (b >> 4) * 10 + (b And 15)
    End Function
End Module
