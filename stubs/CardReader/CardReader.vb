' Stand-in for the serial card reader (device): answers the query EB BB 9B with the card number given at start.
' Uruchomienie: socat pty,raw,echo=0,link=/tmp/ttyRCP0 pty,raw,echo=0,link=/tmp/ttyRCP1 &  mono CardReader.exe /tmp/ttyRCP1 <karta 8 cyfr hex>
' Program czyta kartę z drugiego końca (/tmp/ttyRCP0, port czytnika w Konfiguracji).
Module CardReader
    Sub Main(ByVal args() As String)
        If args.Length < 2 OrElse args(1).Length <> 8 Then
            Console.WriteLine("mono CardReader.exe <port, np. /tmp/ttyRCP1> <karta 8 cyfr hex>")
            Exit Sub
        End If
        Dim Odp(7) As Byte
        Odp(0) = &HEB : Odp(1) = &HBB
        For i As Integer = 0 To 3
            Odp(2 + i) = Convert.ToByte(args(1).Substring(i * 2, 2), 16)
        Next
        Dim Port As New SerialPort(args(0), 9600, Parity.None, 8, StopBits.One)
        Port.Open()
        Console.WriteLine("Czytnik kart na {0}, karta {1}", args(0), UCase(args(1)))
        Dim Ramka(7) As Byte, n As Integer = 0
        Do
            Ramka(n) = CByte(Port.ReadByte())
            ' Ramka zaczyna się od EB; inne bajty przed nią są pomijane.
            If Ramka(0) = &HEB Then n += 1
            If n = 8 Then
                n = 0
                If Ramka(1) = &HBB AndAlso Ramka(2) = &H9B Then
                    Port.Write(Odp, 0, 8)
                    Console.WriteLine("{0:HH:mm:ss.fff} odczyt karty: {1}", Date.Now, BitConverter.ToString(Odp))
                Else
                    Console.WriteLine("{0:HH:mm:ss.fff} nieznana ramka: {1}", Date.Now, BitConverter.ToString(Ramka))
                End If
            End If
        Loop
    End Sub
End Module
