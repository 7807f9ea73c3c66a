' Sends a flash event-erase command frame to the device at AdresBR over UDP and waits for a reply
' with a valid checksum, retrying when it does not get one. Each attempt builds a 25-byte frame:
' EB BB 61, the Dec_Hex string of Ktora, zero padding, and two checksum bytes from
' LICZENIE_CCITT_ELARM. It sends the frame and polls the shared string Przyszlo_LAN for about two
' seconds. A reply is accepted when it starts with EB and its last two bytes match a checksum
' recomputed over its first 23 bytes. The Tasma progress bar counts the retries, and
' Blad_Odczytu_Danych reports failure.
Imports System.Threading
Imports System.Net.Sockets
Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form



    'Kasowanie zdarzen w pamieci FLASH
    Private Sub X_Kasowanie_Zdarzen_FLASH()
        ' Any runtime error, such as a failed send or a short reply, skips to the next statement,
        ' so the retry logic decides the outcome.
        On Error Resume Next

        ' The socket is closed and bound again on PortBR before every erase, so each run starts
        ' with a fresh client.
        Client.Close()
        Client = New UdpClient(PortBR)

        ' The flag becomes "tak" only after every retry is used up.
        Blad_Odczytu_Danych = "nie"
        Dim Odczyt() As Byte
        ' Proby counts the retries left after the first attempt, so there are at most five sends
        ' in total.
        Dim Proby As Integer : Proby = 4
        Tasma.Maximum = 4
        Tasma.Value = "0"
        Do
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0
            Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
            Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0
            Od16 = 0 : Od17 = 0 : Od18 = 0 : Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = ""
            Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Przyszlo_LAN = ""

            Dim Rozkaz_FLASH_P1 As String = "EB"
            Dim Rozkaz_FLASH_P2 As String = "BB"
            Dim Rozkaz_FLASH_P3 As String = "61"  'rozkaz kasowania zdarzen
            Dim Rozkaz_FLASH_P4 As String = Dec_Hex(Ktora)

            Dim Rozkaz_FLASH_P5 As String = "00"
            Dim Rozkaz_FLASH_P6 As String = "00"
            Dim Rozkaz_FLASH_P7 As String = "00"
            Dim Rozkaz_FLASH_P8 As String = "00"
            Dim Rozkaz_FLASH_P9 As String = "00"

            Dim Dane1 As String = "00" 'dane do zapisania
            Dim Dane2 As String = "00"
            Dim Dane3 As String = "00"
            Dim Dane4 As String = "00"
            Dim Dane5 As String = "00"
            Dim Dane6 As String = "00"
            Dim Dane7 As String = "00"
            Dim Dane8 As String = "00"
            Dim Dane9 As String = "00"
            Dim Dane10 As String = "00"
            Dim Dane11 As String = "00"

            Dim Rozkaz_FLASH_P10 As String = "00"
            Dim Rozkaz_FLASH_P11 As String = "00"
            Dim Rozkaz_FLASH_P12 As String = "00"

            Dim CRC_H_FLASH As String = "00"
            Dim CRC_L_FLASH As String = "00"

            ' The checksum input holds all 25 byte positions, with the two checksum slots still at
            ' "00".
            LiczbaCCITTdoPoliczenia = Rozkaz_FLASH_P1 & Rozkaz_FLASH_P2 & Rozkaz_FLASH_P3 & Rozkaz_FLASH_P4 & Rozkaz_FLASH_P5 & Rozkaz_FLASH_P6 & Rozkaz_FLASH_P7 & Rozkaz_FLASH_P8 & Rozkaz_FLASH_P9 & Dane1 & Dane2 & Dane3 & Dane4 & Dane5 & Dane6 & Dane7 & Dane8 & Dane9 & Dane10 & Dane11 & Rozkaz_FLASH_P10 & Rozkaz_FLASH_P11 & Rozkaz_FLASH_P12 & CRC_H_FLASH & CRC_L_FLASH
            LICZENIE_CCITT_ELARM()

            ' CRC_H and CRC_L are shared fields that LICZENIE_CCITT_ELARM leaves behind; they are
            ' turned back into hex strings for the last two frame bytes.
            CRC_H_FLASH = Dec_Hex(CRC_H) 'liczenie sumy kontrolnej
            CRC_L_FLASH = Dec_Hex(CRC_L)

            Refresh()
            Dim Wysylana_Ramka As String
            ' Each two-character hex string becomes one character, so the frame is 25 characters
            ' long.
            Wysylana_Ramka = Chr(Hex_Dec(Rozkaz_FLASH_P1)) + Chr((Hex_Dec(Rozkaz_FLASH_P2))) + Chr(Hex_Dec(Rozkaz_FLASH_P3)) + Chr((Hex_Dec(Rozkaz_FLASH_P4))) + Chr(Hex_Dec(Rozkaz_FLASH_P5)) + Chr((Hex_Dec(Rozkaz_FLASH_P6))) + Chr(Hex_Dec(Rozkaz_FLASH_P7)) + Chr((Hex_Dec(Rozkaz_FLASH_P8))) + Chr(Hex_Dec(Rozkaz_FLASH_P9)) + Chr((Hex_Dec(Dane1))) + Chr(Hex_Dec(Dane2)) + Chr((Hex_Dec(Dane3))) + Chr(Hex_Dec(Dane4)) + Chr((Hex_Dec(Dane5))) + Chr(Hex_Dec(Dane6)) + Chr((Hex_Dec(Dane7))) + Chr(Hex_Dec(Dane8)) + Chr((Hex_Dec(Dane9))) + Chr(Hex_Dec(Dane10)) + Chr((Hex_Dec(Dane11))) + Chr(Hex_Dec(Rozkaz_FLASH_P10)) + Chr((Hex_Dec(Rozkaz_FLASH_P11))) + Chr(Hex_Dec(Rozkaz_FLASH_P12)) + Chr((Hex_Dec(CRC_H_FLASH))) + Chr(Hex_Dec(CRC_L_FLASH))
            Dim wysylka As New Net.IPEndPoint(Net.IPAddress.Parse(AdresBR), PortBR)

            ' A new background receive thread starts on every attempt, before the send.
            Dim ReceiveThread As New System.Threading.Thread(AddressOf Receivedata)
            ReceiveThread.IsBackground = True
            ReceiveThread.Start()

            ' Encoding.Default turns each character back into one byte, matching the code page Chr
            ' used.
            Odczyt = System.Text.Encoding.Default.GetBytes(Wysylana_Ramka) ' wyslanie
            ' Clearing the buffer right before the send ensures that any reply seen later belongs
            ' to this attempt.
            Przyszlo_LAN = ""
            Client.Send(Odczyt, Odczyt.Length, wysylka)
            CzasStart = CInt(DateAndTime.Timer)
            ' CzasStart is whole seconds from Timer, so the wait can be a little shorter or longer
            ' than two seconds.
            Do While Sekundy_od(CzasStart) < 2
                Application.DoEvents()

                ' More than 24 characters means a full 25-byte reply is there.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Asc reads only the first character of the two taken by Mid, so this checks
                    ' that the first byte is EB.
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then

                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) : Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) : Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) : Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) : Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) : Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1))) : Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) : Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) : Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) : Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) : Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) : Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1))) : Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) : Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))) : Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) : Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) : Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) : Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1))) : Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) : Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) : Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1))) : Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) : Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) : Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1))) : Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                        Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A) : Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A) : Od6 = Hex_Dec(Od6A) : Od7 = Hex_Dec(Od7A) : Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A) : Od10 = Hex_Dec(Od10A) : Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A) : Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A) : Od15 = Hex_Dec(Od15A) : Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A) : Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A) : Od21 = Hex_Dec(Od21A) : Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A) : Od25 = Hex_Dec(Od25A)

                        ' The reply checksum is recomputed over bytes 1 to 23 plus two zero bytes,
                        ' the same layout the outgoing frame used.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"

                        LICZENIE_CCITT_ELARM()

                        Exit Do
                    End If
                End If
            Loop
            ' When the wait times out, CRC_H and CRC_L still hold the values from the last
            ' computation, so a match depends on the stored reply bytes.
            If Od24A & Od25A = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                Exit Do
            Else
                ' With Proby at 4, four failures bring it down to 0, and the fifth failure sets
                ' the error.
                If Proby = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Do
                End If
                Proby = Proby - 1
                ' The bar shows the failures so far: after the first failure Proby is 3 and the
                ' bar is 4 - 3 = 1.
                Tasma.Value = Tasma.Maximum - Proby
                Sleep(500)
            End If
        Loop
        ' The bar is cleared on success and on failure alike.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
