' Sends the PC's current date and time to a device over UDP as a 25-byte frame with a CCITT
' checksum. It then waits for a 25-byte reply and checks that reply's checksum, resending up to
' four more times if the check fails. The method shares form-level state with the rest of the
' class: the UDP client, Przyszlo_LAN (cleared before each send and polled while a background
' Receivedata thread runs), the Od fields holding the reply, CRC_H and CRC_L from
' LICZENIE_CCITT_ELARM, and Blad_Odczytu_Danych. Progress is shown on the Tasma bar.
Imports ADODB
Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub X_Ustaw_Czas()
        ' Every runtime error below is skipped and execution moves to the next statement, so a
        ' failed Close, Send or conversion does not end the retry loop.
        On Error Resume Next
        Client.Close()
        ' Reopens the client bound to PortBR, the same port used as the destination in RemoteEP.
        Client = New System.Net.Sockets.UdpClient(PortBR)
        ' Set to "nie" here and changed to "tak" only when the last permitted attempt also fails
        ' its checksum.
        Blad_Odczytu_Danych = "nie"
        Dim DaneDoWyslania As Byte()
        Dim ilePetli As Integer
        ' ilePetli counts remaining retries: attempts run at 4, 3, 2, 1 and 0, five sends in
        ' total, and the bar maximum matches the four retries.
        ilePetli = 4
        Tasma.Maximum = 4
        Tasma.Value = 0
        Do

            Dim WyslaneDane As String
            ' Clearing the reply fields each attempt stops bytes from an earlier reply from being
            ' compared again after a timeout.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
            Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
            Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
            Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
            Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""
            Dim TIME_NOW_DATE As Date
            TIME_NOW_DATE = Date.Now
            Dim EB, Sekunda, Minuta, Godzina, Dzien_Tyg, Dzien, Miesiac, Rok, BB, Rozkaz_Q As String
            Dim Opcja, CCITT_H, CCITT_L As String
            Dim Od1B, Od2B, Od3B, Od4B, Od5B, Od6B, Od7B, Od8B, Od9B, Od10B, Od11B, Od12B As String
            EB = "EB"
            BB = "BB"
            Rozkaz_Q = "51"
            Opcja = Dec_Hex(Ktora)
            ' Each field is two decimal digits later sent as if they were hex, so the byte carries
            ' BCD: second 7 gives Mid("107",2,2) = "07", sent as 0x07, and second 45 is sent as
            ' 0x45. The +100 forces the leading zero, and DayOfWeek gives 0 for Sunday.
            Sekunda = Mid(TIME_NOW_DATE.Second + 100, 2, 2)
            Minuta = Mid(TIME_NOW_DATE.Minute + 100, 2, 2)
            Godzina = Mid(TIME_NOW_DATE.Hour + 100, 2, 2)
            Dzien_Tyg = Mid(TIME_NOW_DATE.DayOfWeek + 100, 2, 2)
            Dzien = Mid(TIME_NOW_DATE.Day + 100, 2, 2)
            Miesiac = Mid(TIME_NOW_DATE.Month + 100, 2, 2)
            ' Last two digits of the year, e.g. 2024 gives "24".
            Rok = Mid(TIME_NOW_DATE.Year, 3, 2)

            ' The twelve zero filler bytes and the two zero checksum placeholders make 25 bytes: 4
            ' header, 7 time and 12 filler bytes, then 2 checksum bytes.
            Od1B = "00" : Od2B = "00" : Od3B = "00" : Od4B = "00" : Od5B = "00" : Od6B = "00" : Od7B = "00" : Od8B = "00" : Od9B = "00" : Od10B = "00"
            Od11B = "00" : Od12B = "00" : CCITT_H = "00" : CCITT_L = "00"
            ' The checksum routine works on this hex string, with the CRC bytes written as 00, and
            ' leaves its result in CRC_H and CRC_L.
            LiczbaCCITTdoPoliczenia = EB & BB & Rozkaz_Q & Opcja _
                & Sekunda & Minuta & Godzina & Dzien_Tyg & Dzien _
                & Miesiac & Rok & Od1B & Od2B & Od3B & Od4B & Od5B & Od6B & Od7B & Od8B _
                & Od9B & Od10B & Od11B & Od12B & CCITT_H & CCITT_L
            Call LICZENIE_CCITT_ELARM()
            CCITT_H = Dec_Hex(CRC_H)
            CCITT_L = Dec_Hex(CRC_L)
            Call Me.Refresh()
            ' Each two-digit hex pair becomes one character, and Encoding.Default below turns them
            ' back into bytes using the system ANSI code page.
            WyslaneDane = Chr(Hex_Dec(EB)) & Chr(Hex_Dec(BB)) & Chr(Hex_Dec(Rozkaz_Q)) & _
                Chr(Hex_Dec(Opcja)) & Chr(Hex_Dec(Sekunda)) & Chr(Hex_Dec(Minuta)) _
                & Chr(Hex_Dec(Godzina)) & Chr(Hex_Dec(Dzien_Tyg)) & Chr(Hex_Dec(Dzien)) & Chr(Hex_Dec(Miesiac)) _
                & Chr(Hex_Dec(Rok)) & Chr(Hex_Dec(Od1B)) & Chr(Hex_Dec(Od2B)) & Chr(Hex_Dec(Od3B)) & Chr(Hex_Dec(Od4B)) & Chr(Hex_Dec(Od5B)) & Chr(Hex_Dec(Od6B)) & Chr(Hex_Dec(Od7B)) & Chr(Hex_Dec(Od8B)) _
                & Chr(Hex_Dec(Od9B)) & Chr(Hex_Dec(Od10B)) & Chr(Hex_Dec(Od11B)) & Chr(Hex_Dec(Od12B)) & Chr(Hex_Dec(CCITT_H)) & Chr(Hex_Dec(CCITT_L))

            ' Cleared before sending, so the wait loop only sees data arriving after this frame.
            Przyszlo_LAN = ""

            Dim RemoteEP As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
            ' A new background receive thread is started on every attempt, before the send.
            Dim ReceiveThread As New System.Threading.Thread(AddressOf Receivedata)
            ReceiveThread.IsBackground = True
            ReceiveThread.Start()

            DaneDoWyslania = System.Text.Encoding.Default.GetBytes(WyslaneDane)
            Client.Send(DaneDoWyslania, DaneDoWyslania.Length, RemoteEP)
            ' Marks the send time in Timer seconds to start the two-second reply window.
            CzasStart = DateAndTime.Timer

            ' DoEvents keeps the form responsive while polling. The loop ends after 2 seconds, or
            ' when a reply of at least 25 characters arrives whose first byte is EB.
            Do Until Sekundy_od(CzasStart) >= 2
                System.Windows.Forms.Application.DoEvents()

                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then

                        ' Each of the first 25 reply characters is kept as hex text in the OdNA
                        ' fields and converted back to a number in the matching OdN fields.
                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                        Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))
                        Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))
                        Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                        Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                        Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))
                        Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                        Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))
                        Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))
                        Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                        Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))
                        Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                        Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                        Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))
                        Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))
                        Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                        Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))
                        Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))
                        Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                        Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))
                        Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))
                        Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                        Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                        Od1 = Hex_Dec(Od1A)
                        Od2 = Hex_Dec(Od2A)
                        Od3 = Hex_Dec(Od3A)
                        Od4 = Hex_Dec(Od4A)
                        Od5 = Hex_Dec(Od5A)
                        Od6 = Hex_Dec(Od6A)
                        Od7 = Hex_Dec(Od7A)
                        Od8 = Hex_Dec(Od8A)
                        Od9 = Hex_Dec(Od9A)
                        Od10 = Hex_Dec(Od10A)
                        Od11 = Hex_Dec(Od11A)
                        Od12 = Hex_Dec(Od12A)
                        Od13 = Hex_Dec(Od13A)
                        Od14 = Hex_Dec(Od14A)
                        Od15 = Hex_Dec(Od15A)
                        Od16 = Hex_Dec(Od16A)
                        Od17 = Hex_Dec(Od17A)
                        Od18 = Hex_Dec(Od18A)
                        Od19 = Hex_Dec(Od19A)
                        Od20 = Hex_Dec(Od20A)
                        Od21 = Hex_Dec(Od21A)
                        Od22 = Hex_Dec(Od22A)
                        Od23 = Hex_Dec(Od23A)
                        Od24 = Hex_Dec(Od24A)
                        Od25 = Hex_Dec(Od25A)

                        ' Recomputes the checksum over the first 23 reply bytes, with 0000 in
                        ' place of the received CRC, the same way the outgoing frame was
                        ' checksummed.
                        LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"

                        Call LICZENIE_CCITT_ELARM()


                        Exit Do
                    End If
                End If
            Loop


            ' A reply is accepted when its last two bytes match the recomputed CRC_H and CRC_L.
            ' With no reply, Od24A and Od25A are still empty from the reset.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Exit Do
            Else
                ' Checking before the decrement lets the attempt at ilePetli 0 run, and a failure
                ' of that attempt sets the error flag.
                If ilePetli = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
                ilePetli = ilePetli - 1
                ' After the first failure ilePetli is 3 and the bar shows 1 of 4. The bar reaches
                ' 4 before the final attempt.
                Tasma.Value = Tasma.Maximum - ilePetli
                Sleep(500)
            End If
        Loop
        ' The bar is cleared whether the time was confirmed or the retries ran out.
        Tasma.Value = 0

    End Sub

End Class
End Namespace
