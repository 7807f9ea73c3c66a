' Sends a fixed 25-byte command frame by UDP to AdresBR:PortBR, waits for a 25-byte reply whose
' last two bytes match a CCITT checksum, and retries if they don't. Both the frame and the reply
' are handled as strings of two-digit hex text. LICZENIE_CCITT_ZALVANIX reads
' LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and CRC_L, so that field must be set
' before each call and the result read straight after. Reply bytes go into the shared Od fields,
' as text in OdNA and as numbers in OdN. Tasma shows retry progress, and Blad_Odczytu_Danych
' becomes "tak" only when the retries run out.
Imports System.Security.Cryptography
Imports System.Text
Imports ADODB
Imports System.Net.Sockets
Imports System.Net
Imports System.IO.Ports


Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub X_Kasowanie_Zdarzen_RAM()
        ' Any failing step, such as Parse of a bad address or Asc on an empty string, continues
        ' with the next line instead of leaving the sub.
        On Error Resume Next
        Client.Close()
        ' The client is closed and recreated, bound to the local PortBR, which is the same port
        ' number the frame is sent to.
        Client = New UdpClient(PortBR)
        Blad_Odczytu_Danych = "nie"
        Dim SendBytes As String, plik2_num2 As Integer
        Dim dane As Byte()
        ' plik2_num2 counts the retries left. It goes 4, then 3, 2, 1, 0 after failures, so up to
        ' five sends happen before the error flag is set. Tasma.Maximum of 4 matches the four
        ' retries.
        plik2_num2 = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
PONOWNIE:
        ' Each retry comes back here, clears the first eighteen reply values and the receive text,
        ' and rebuilds the whole frame.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
        Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Przyszlo_LAN = ""

        Dim do_wyslania1, do_wyslania2, do_wyslania3, do_wyslania4, do_wyslania5, do_wyslania6, do_wyslania7, do_wyslania8, do_wyslania9, do_wyslania10 As String
        Dim do_wyslania11, do_wyslania12, do_wyslania13, do_wyslania14, do_wyslania15 As String
        Dim do_wyslania16, CRC_Do_Wyslania_1, CRC_Do_Wyslania_2, CRC_Do_Wyslania_3, CRC_Do_Wyslania_4, CRC_Do_Wyslania_5, CRC_Do_Wyslania_6, CRC_Do_Wyslania_7 As String
        Dim CRC_Do_Wyslania_8, CRC_Do_Wyslania_9 As String

        ' The frame is EB BB 54, then the Ktora byte, then zero bytes up to 25 in all; the last
        ' two zero bytes are placeholders for the checksum.
        do_wyslania1 = "EB" 'od 1 do 25
        do_wyslania2 = "BB"
        do_wyslania3 = "54"
        do_wyslania4 = Dec_Hex(Ktora)
        do_wyslania5 = "00"
        do_wyslania6 = "00"
        do_wyslania7 = "00"
        do_wyslania8 = "00"
        do_wyslania9 = "00"
        do_wyslania10 = "00"
        do_wyslania11 = "00"
        do_wyslania12 = "00"
        do_wyslania13 = "00"
        do_wyslania14 = "00"
        do_wyslania15 = "00"
        do_wyslania16 = "00"
        CRC_Do_Wyslania_1 = "00"
        CRC_Do_Wyslania_2 = "00"
        CRC_Do_Wyslania_3 = "00"
        CRC_Do_Wyslania_4 = "00"
        CRC_Do_Wyslania_5 = "00"
        CRC_Do_Wyslania_6 = "00"
        CRC_Do_Wyslania_7 = "00"
        CRC_Do_Wyslania_8 = "00"
        CRC_Do_Wyslania_9 = "00"
        ' The checksum is computed over all 25 bytes as 50 hex characters, with bytes 24 and 25
        ' still 00, and the result is then written into those two positions.
        LiczbaCCITTdoPoliczenia = do_wyslania1 + do_wyslania2 + do_wyslania3 + do_wyslania4 + do_wyslania5 + do_wyslania6 + do_wyslania7 + do_wyslania8 + _
          do_wyslania9 + do_wyslania10 + do_wyslania11 + do_wyslania12 + do_wyslania13 + do_wyslania14 + do_wyslania15 + do_wyslania16 + _
          CRC_Do_Wyslania_1 + CRC_Do_Wyslania_2 + CRC_Do_Wyslania_3 + CRC_Do_Wyslania_4 + CRC_Do_Wyslania_5 + CRC_Do_Wyslania_6 + _
          CRC_Do_Wyslania_7 + CRC_Do_Wyslania_8 + CRC_Do_Wyslania_9
        LICZENIE_CCITT_ZALVANIX()
        CRC_Do_Wyslania_8 = Dec_Hex(CRC_H)
        CRC_Do_Wyslania_9 = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Each hex pair becomes one character through Hex_Dec and Chr; Encoding.Default then turns
        ' the string into the bytes that are sent.
        SendBytes = Chr(Hex_Dec(do_wyslania1)) + Chr(Hex_Dec(do_wyslania2)) + Chr(Hex_Dec(do_wyslania3)) + _
                Chr(Hex_Dec(do_wyslania4)) + Chr(Hex_Dec(do_wyslania5)) + _
                Chr(Hex_Dec(do_wyslania6)) + Chr(Hex_Dec(do_wyslania7)) + Chr(Hex_Dec(do_wyslania8)) + Chr(Hex_Dec(do_wyslania9)) + _
                Chr(Hex_Dec(do_wyslania10)) + Chr(Hex_Dec(do_wyslania11)) + Chr(Hex_Dec(do_wyslania12)) + Chr(Hex_Dec(do_wyslania13)) + _
                Chr(Hex_Dec(do_wyslania14)) + Chr(Hex_Dec(do_wyslania15)) + Chr(Hex_Dec(do_wyslania16)) + Chr(Hex_Dec(CRC_Do_Wyslania_1)) + _
                Chr(Hex_Dec(CRC_Do_Wyslania_2)) + Chr(Hex_Dec(CRC_Do_Wyslania_3)) + Chr(Hex_Dec(CRC_Do_Wyslania_4)) + Chr(Hex_Dec(CRC_Do_Wyslania_5)) + _
                Chr(Hex_Dec(CRC_Do_Wyslania_6)) + Chr(Hex_Dec(CRC_Do_Wyslania_7)) + Chr(Hex_Dec(CRC_Do_Wyslania_8)) + _
                Chr(Hex_Dec(CRC_Do_Wyslania_9))

        Dim IPEndPoint As IPEndPoint
        IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
        ' The receiver thread starts before Send so it is already running when the reply arrives;
        ' IsBackground stops it from keeping the process alive.
        Dim ARC As New System.Threading.Thread(New System.Threading.ThreadStart(AddressOf Receivedata))
        ARC.IsBackground = True
        ARC.Start()
        dane = System.Text.Encoding.Default.GetBytes(SendBytes)
        ' Clearing the text right before Send drops anything received before this attempt.
        Przyszlo_LAN = ""
        Client.Send(dane, dane.Length, IPEndPoint)
        CzasStart = Microsoft.VisualBasic.DateAndTime.Timer
        ' Polls for up to 2 seconds, with DoEvents keeping the form responsive. A reply is
        ' accepted once more than 24 characters are present and the first one is 0xEB.
        While Sekundy_od(CzasStart) < 2
            System.Windows.Forms.Application.DoEvents()
            If Len(Przyszlo_LAN) > 24 Then
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then

                    ' The first 25 characters are split into per-byte hex text and numeric values.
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

                    ' The reply checksum is recomputed over bytes 1 to 23 with 0000 in place of
                    ' bytes 24 and 25, the same way the sent frame's checksum was made.
                    LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + _
                        Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + _
                        Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"

                    LICZENIE_CCITT_ZALVANIX()
                    GoTo X_Kasowanie_Zdarzen_1
                End If
            End If
        End While
' Reached after a reply is parsed or after the wait ends. Success means received bytes 24 and 25
' equal CRC_H and CRC_L as hex text.
X_Kasowanie_Zdarzen_1:
        If ((Od24A & Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L))) Then
            GoTo X_Kasowanie_Zdarzen_2
        End If
        ' With no retries left, the error flag is set. Otherwise one retry is used, and 4 becoming
        ' 3 moves Tasma to 1; after a half-second pause the frame is rebuilt and sent again.
        If plik2_num2 = 0 Then
            Blad_Odczytu_Danych = "tak"
            GoTo X_Kasowanie_Zdarzen_2
        End If
        plik2_num2 = (plik2_num2 - 1) : Tasma.Value = Tasma.Maximum - plik2_num2
        Sleep(500) '500 = 0,5 sek
        GoTo PONOWNIE
X_Kasowanie_Zdarzen_2:
        ' Progress is reset whether the command succeeded or failed.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
