' Sends one 25-byte command frame over UDP to the device at AdresBR:PortBR and waits for a 25-byte
' reply whose last two bytes match a CCITT checksum, retrying on failure. The frame is built as
' two-digit hex text and checksummed by LICZENIE_CCITT_ELARM through the shared
' LiczbaCCITTdoPoliczenia and CRC_H/CRC_L fields. It is then turned into raw bytes. A background
' Receivedata thread fills Przyszlo_LAN, which this method polls for up to 2 seconds while
' DoEvents keeps the form responsive. The reply is left in Od1..Od25 as numbers and Od1A..Od25A as
' hex text, and Blad_Odczytu_Danych becomes "tak" once every attempt has failed.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text

Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    Private Sub X_Kasowanie_Zdarzen_RAM()

        ' Any runtime error, such as a failed Send or a reply string that is too short, is skipped
        ' and execution continues at the next statement.
        On Error Resume Next
        Client.Close()
        ' Binding the client to PortBR as its local port lets replies sent back to that port reach
        ' the receive thread.
        Client = New UdpClient(PortBR)
        ' Clears the error flag so an earlier failure does not carry over; only the
        ' retries-exhausted path sets it again.
        Blad_Odczytu_Danych = "nie"
        Dim LiczbaProb As Integer
        Dim Datagram As Byte()

        ' Four retries after the first try give up to five attempts in all, and the progress bar's
        ' maximum matches the retry count.
        LiczbaProb = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
poczatek_probowania:

        ' The reply fields are cleared on every attempt so values from an earlier attempt are not
        ' taken as this attempt's reply.
        Od1 = 0
        Od2 = 0
        Od3 = 0
        Od4 = 0
        Od5 = 0
        Od6 = 0
        Od7 = 0
        Od8 = 0
        Od9 = 0
        Od10 = 0
        Od11 = 0
        Od12 = 0
        Od13 = 0
        Od14 = 0
        Od15 = 0
        Od16 = 0
        Od17 = 0
        Od18 = 0
        Od19 = 0
        Od20 = 0
        Od21 = 0
        Od22 = 0
        Od23 = 0
        Od24 = 0
        Od25 = 0
        Od1A = ""
        Od2A = ""
        Od3A = ""
        Od4A = ""
        Od5A = ""
        Od6A = ""
        Od7A = ""
        Od8A = ""
        Od9A = ""
        Od10A = ""
        Od11A = ""
        Od12A = ""
        Od13A = ""
        Od14A = ""
        Od15A = ""
        Od16A = ""
        Od17A = ""
        Od18A = ""
        Od19A = ""
        Od20A = ""
        Od21A = ""
        Od22A = ""
        Od23A = ""
        Od24A = ""
        Od25A = ""

        Przyszlo_LAN = ""
        Dim ClientThread As Thread
        Dim ClientIPEndPoint As IPEndPoint

        Dim R1, R2, R3, R4, R5, R6, R7, R8, R9, R10, R11, R12, R13, R14, R15, R16, R17, R18, R19, R20, R21, R22, R23, R24, R25 As String
        R1 = "EB"
        R2 = "BB"
        R3 = "54"
        ' Byte 4 carries Ktora as two hex digits. Bytes 5 to 25 are zero, and bytes 24 and 25 hold
        ' the checksum's place.
        R4 = Dec_Hex(Ktora)
        R5 = "00"
        R6 = "00"
        R7 = "00"
        R8 = "00"
        R9 = "00"
        R10 = "00"
        R11 = "00"
        R12 = "00"
        R13 = "00"
        R14 = "00"
        R15 = "00"
        R16 = "00"
        R17 = "00"
        R18 = "00"
        R19 = "00"
        R20 = "00"
        R21 = "00"
        R22 = "00"
        R23 = "00"
        R24 = "00"
        R25 = "00"
        ' The checksum is computed over all 25 bytes while the last two are still "00", and those
        ' two are then replaced by CRC_H and CRC_L.
        LiczbaCCITTdoPoliczenia = R1 & R2 & R3 & R4 & R5 & R6 & R7 & R8 & R9 & R10 & R11 & R12 & R13 & R14 & R15 & R16 & R17 & R18 & R19 & R20 & R21 & R22 & R23 & R24 & R25
        LICZENIE_CCITT_ELARM()
        R24 = Dec_Hex(CRC_H)
        R25 = Dec_Hex(CRC_L)
        Refresh()
        Dim NowaRamka As String
        ' Each hex pair becomes one character so the encoding below gives one byte per pair.
        NowaRamka = Chr(Hex_Dec(R1)) & Chr(Hex_Dec(R2)) & Chr(Hex_Dec(R3)) & Chr(Hex_Dec(R4)) & Chr(Hex_Dec(R5)) & Chr(Hex_Dec(R6)) & Chr(Hex_Dec(R7)) & Chr(Hex_Dec(R8)) & Chr(Hex_Dec(R9)) & Chr(Hex_Dec(R10)) & Chr(Hex_Dec(R11)) & Chr(Hex_Dec(R12)) & Chr(Hex_Dec(R13)) & Chr(Hex_Dec(R14)) & Chr(Hex_Dec(R15)) & Chr(Hex_Dec(R16)) & Chr(Hex_Dec(R17)) & Chr(Hex_Dec(R18)) & Chr(Hex_Dec(R19)) & Chr(Hex_Dec(R20)) & Chr(Hex_Dec(R21)) & Chr(Hex_Dec(R22)) & Chr(Hex_Dec(R23)) & Chr(Hex_Dec(R24)) & Chr(Hex_Dec(R25))
        ClientIPEndPoint = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        ' The receiver starts before the send so a fast reply is not missed; each retry starts
        ' another such thread.
        ClientThread = New Thread(AddressOf Receivedata)
        ClientThread.IsBackground = True
        ClientThread.Start()
        Datagram = Encoding.Default.GetBytes(NowaRamka)

        Przyszlo_LAN = ""
        Client.Send(Datagram, Datagram.Length, ClientIPEndPoint)
        ' CzasStart marks the moment of sending; the wait below ends once Sekundy_od reports 2 or
        ' more.
        CzasStart = DateAndTime.Timer
poczekanie11:
        If Sekundy_od(CzasStart) < 2 Then
            Application.DoEvents()
            ' A reply is examined only when at least 25 characters have arrived and the first one
            ' is the EB header byte; otherwise polling continues.
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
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
                    ' Follows the same rule as the request: the first 23 reply bytes plus a zeroed
                    ' checksum slot. CRC_H and CRC_L then become the value the reply should carry.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ELARM()
                Else
                    GoTo poczekanie11
                End If
            Else
                GoTo poczekanie11
            End If
        End If

        ' On a match the method simply ends. If the 2-second wait ran out with no reply, CRC_H and
        ' CRC_L still hold the request's checksum and the reply fields are still empty.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
        Else
            If LiczbaProb = 0 Then
                Blad_Odczytu_Danych = "tak"

                GoTo jest20B
            Else
                LiczbaProb = LiczbaProb - 1
                ' For example, after the first failure LiczbaProb is 3, so the bar shows 4 - 3 =
                ' 1; after the fourth failure it shows 4.
                Tasma.Value = Tasma.Maximum - LiczbaProb
                Sleep(500)
                GoTo poczatek_probowania
            End If
        End If
jest20B:
        ' The progress bar is reset on both the success path and the give-up path.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
