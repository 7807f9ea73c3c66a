' Sends a fixed 25-byte request frame over UDP to AdresBR:PortBR and checks the reply's CCITT
' checksum, retrying until the checksum matches or the attempts run out. X_Test_linii builds the
' frame as a hex string, has LICZENIE_CCITT_ELARM derive CRC_H and CRC_L from
' LiczbaCCITTdoPoliczenia, then sends the bytes. After starting Receivedata it polls Przyszlo_LAN
' for the reply and splits it into the shared Od1A..Od25A hex strings and Od1..Od25 numbers.
' Blad_Odczytu_Danych becomes "tak" only when every attempt fails, and the Tasma progress bar
' shows how far the retries have gone.
Imports System.Threading.Thread
Imports System.Net
Imports System.Net.Sockets
Imports System.IO.Ports
Imports Microsoft.Win32
Imports System.IO.StreamReader
Imports System.Text
Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form


    Private Sub X_Test_linii()
        ' On Error Resume Next
        Zmienne_publiczne.Client.Close()
        ' The old client is closed first so that the new one can bind locally to PortBR without
        ' the port still being held.
        Zmienne_publiczne.Client = New UdpClient(PortBR)

        ' Stays "nie" unless the retry budget below is used up.
        Blad_Odczytu_Danych = "nie"

        Dim Licznik As Integer
        ' Retry counter: starting at 4 gives five sends in total, the first plus four retries.
        Licznik = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

        'pobieranie statusu wejsc
wyslij:
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0
        Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = ""
        Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
        Przyszlo_LAN = ""


        'wyslanie komendy o wejsciach I ODBIOR

        Dim RemoteIpEndPointX As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        Dim threadx As System.Threading.Thread
        ' A new background receiver thread is started on every pass through wyslij; IsBackground
        ' keeps it from holding the process open at exit.
        threadx = New System.Threading.Thread(AddressOf Receivedata)
        threadx.IsBackground = True
        threadx.Start()

        Dim send_buffer_byte As Byte()
        Const Adres1 = "EB"
        Const SYNCHR = "BB"
        Const Adres2 = "50"

        ' RKT is the only byte of the request that varies; it comes from Ktora.
        Dim RKT As String = Dec_Hex(Ktora)
        Const WYS123 = "00"
        Const WYS456 = "00"
        Const WYS789 = "00"
        Const WYS101112 = "00"
        Const WYS131415 = "00"
        Const WYS161718 = "00"
        Const WYS192021 = "00"
        Const WYS222324 = "00"
        Const WYS252627 = "00"
        Const WYS282930 = "00"
        Const WYS313233 = "00"
        Const WYS343536 = "00"
        Const WYS373839 = "00"
        Const WYS404142 = "00"
        Const WYS434445 = "00"
        Const WYS464748 = "00"
        Const WYS495051 = "00"
        Const WYS525354 = "00"
        Const WYS555657 = "00"
        ' The checksum bytes are "00" while the CRC is computed, so the checksum covers the frame
        ' with zeros in its own two positions.
        Dim CRC_HEX As String = "00"
        Dim CRC_LEX As String = "00"

        LiczbaCCITTdoPoliczenia = Adres1 + SYNCHR + Adres2 + RKT + WYS123 + WYS456 + WYS789 + WYS101112 + WYS131415 + WYS161718 + WYS192021 + WYS222324 + WYS252627 + WYS282930 + _
       WYS313233 + WYS343536 + WYS373839 + WYS404142 + WYS434445 + WYS464748 + WYS495051 + WYS525354 + WYS555657 + CRC_HEX + CRC_LEX

        ' The result is read back from CRC_H and CRC_L and then replaces the placeholders.
        LICZENIE_CCITT_ELARM()
        CRC_HEX = Dec_Hex(CRC_H)
        CRC_LEX = Dec_Hex(CRC_L)

        Me.Refresh()

        ' Each hex pair becomes one character: EB BB 50, RKT, 19 zero bytes and two CRC bytes, 25
        ' in all.
        Dim SEND_STR As String = Chr(Hex_Dec(Adres1)) & Chr(Hex_Dec(SYNCHR)) & Chr(Hex_Dec(Adres2)) & Chr(Hex_Dec(RKT)) & Chr(Hex_Dec(WYS123)) & Chr(Hex_Dec(WYS456)) & Chr(Hex_Dec(WYS789)) & Chr(Hex_Dec(WYS101112)) & Chr(Hex_Dec(WYS131415)) & Chr(Hex_Dec(WYS161718)) & Chr(Hex_Dec(WYS192021)) & Chr(Hex_Dec(WYS222324)) & Chr(Hex_Dec(WYS252627)) & Chr(Hex_Dec(WYS282930)) & _
        Chr(Hex_Dec(WYS313233)) & Chr(Hex_Dec(WYS343536)) & Chr(Hex_Dec(WYS373839)) & Chr(Hex_Dec(WYS404142)) & Chr(Hex_Dec(WYS434445)) & Chr(Hex_Dec(WYS464748)) & Chr(Hex_Dec(WYS495051)) & Chr(Hex_Dec(WYS525354)) & Chr(Hex_Dec(WYS555657)) & Chr(Hex_Dec(CRC_HEX)) & Chr(Hex_Dec(CRC_LEX))



        ' Chr and Encoding.Default both work through the system ANSI code page, so each character
        ' maps back to one byte of the frame.
        send_buffer_byte = Encoding.Default.GetBytes(SEND_STR)

        ' Cleared right before sending so that text from an earlier reply cannot pass as the
        ' answer to this request.
        Przyszlo_LAN = ""
        Zmienne_publiczne.Client.Send(send_buffer_byte, send_buffer_byte.Length, RemoteIpEndPointX)

        CzasStart = DateAndTime.Timer
        ' The UI thread polls for up to two seconds; DoEvents keeps the form responsive meanwhile.
        While Sekundy_od(CzasStart) < 2
            System.Windows.Forms.Application.DoEvents()
            If Len(Przyszlo_LAN) > 24 Then
                ' Mid returns two characters but Asc reads only the first, so this tests that the
                ' first byte is 0xEB.
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then
                    Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) : Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) : Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))
                    Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) : Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) : Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))
                    Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1))) : Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) : Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))
                    Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) : Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) : Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))
                    Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) : Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1))) : Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))
                    Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) : Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) : Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))
                    Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) : Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) : Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                    Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) : Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) : Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))
                    Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))
                    Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A)
                    Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A) : Od6 = Hex_Dec(Od6A)
                    Od7 = Hex_Dec(Od7A) : Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A)
                    Od10 = Hex_Dec(Od10A) : Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A)
                    Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A) : Od15 = Hex_Dec(Od15A)
                    Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A)
                    Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A) : Od21 = Hex_Dec(Od21A)
                    Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A)
                    Od25 = Hex_Dec(Od25A)
                    ' Bytes 1 to 23 plus "0000" are hashed exactly like the outgoing frame, so
                    ' bytes 24 and 25 should equal the new CRC_H and CRC_L.
                    LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"
                    LICZENIE_CCITT_ELARM()
                    Exit While
                End If
            End If
        End While

        ' On a timeout the CRC was not recomputed, so CRC_H and CRC_L still hold the request's
        ' checksum.
        If (Od24A + Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
            GoTo koniec
        End If

        If Licznik = 0 Then
            Blad_Odczytu_Danych = "tak"
            GoTo koniec
        End If
        Licznik -= 1
        ' Progress after failed sends 1 to 4: Licznik 3,2,1,0 gives values 1,2,3,4.
        Tasma.Value = Tasma.Maximum - Licznik
        ' Blocks the UI thread for 500 ms before resending.
        Sleep(500)
        GoTo wyslij

koniec:
        Tasma.Value = 0
    End Sub

End Class
End Namespace
