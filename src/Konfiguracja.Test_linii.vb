' Sends a line-test command over UDP to the device at AdresBR and waits for a valid reply, with up
' to five sends in all. Each attempt builds a 25-byte frame of EB BB 50, the hex of Ktora, zeros
' and a two-byte CRC from LICZENIE_CCITT_ZALVANIX. It then starts a background Receivedata thread,
' sends the frame and polls the shared Przyszlo_LAN text for up to two seconds. A reply starting
' with EB is split into hex strings and numbers in the Od fields, and the CRC of its first 23
' bytes is checked against its last two. The result is left in Blad_Odczytu_Danych, and progress
' is shown on Tasma.
Imports System.Threading
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports ADODB
Imports System.Data.OleDb
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub X_Test_linii()
        'nadawanie komendy testującej linię
        On Error Resume Next
        Client.Close()
        ' The socket is recreated and bound to local port PortBR, the same port the command is
        ' sent to.
        Client = New UdpClient(PortBR)

        ' Stays "nie" unless every attempt fails, in which case it becomes "tak".
        Blad_Odczytu_Danych = "nie"
        Dim Send_byte() As Byte
        ' The string "4" converts to 4. With the check below, counter values 4, 3, 2 and 1 each
        ' lead to a retry and 0 gives up, so at most five frames are sent.
        Dim Licznik As Integer = "4"

        ' A maximum of 4 matches the four retries, and each failed attempt moves the bar one step.
        Tasma.Maximum = 4
        Tasma.Value = "0"


        ' Endless loop, left only on a matching CRC or when the counter is used up.
        While 1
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
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
            Przyszlo_LAN = ""
            Dim Odbior As Thread
            Dim EP As IPEndPoint
            Dim KOMENDA_DO_WYSLANIA As String
            Dim BAJT0 As String = "EB"
            Dim BAJT1 As String = "BB"
            Dim BAJT2 As String = "50"
            Dim BAJT3 As String = Dec_Hex(Ktora)
            Dim BAJT4 As String = "00"
            Dim BAJT5 As String = "00"
            Dim BAJT6 As String = "00"
            Dim BAJT7 As String = "00"
            Dim BAJT8 As String = "00"
            Dim BAJT9 As String = "00"
            Dim BAJT10 As String = "00"
            Dim BAJT11 As String = "00"
            Dim BAJT12 As String = "00"
            Dim BAJT13 As String = "00"
            Dim BAJT14 As String = "00"
            Dim BAJT15 As String = "00"
            Dim BAJT16 As String = "00"
            Dim BAJT17 As String = "00"
            Dim BAJT18 As String = "00"
            Dim BAJT19 As String = "00"
            Dim BAJT20 As String = "00"
            Dim BAJT21 As String = "00"
            Dim BAJT22 As String = "00"
            Dim BAJT23 As String = "00"
            Dim BAJT24 As String = "00"
            ' The CRC input is the hex text of all 25 bytes with the two CRC bytes still "00".
            ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H
            ' and CRC_L, which then fill the last two bytes.
            LiczbaCCITTdoPoliczenia = BAJT0 + BAJT1 + BAJT2 + BAJT3 + BAJT4 + BAJT5 + BAJT6 + BAJT7 + BAJT8 + BAJT9 + BAJT10 + BAJT11 + BAJT12 + BAJT13 + BAJT14 + BAJT15 + BAJT16 + BAJT17 + BAJT18 + BAJT19 + BAJT20 + BAJT21 + BAJT22 + BAJT23 + BAJT24
            LICZENIE_CCITT_ZALVANIX()
            BAJT23 = Dec_Hex(CRC_H)
            BAJT24 = Dec_Hex(CRC_L)
            Me.Refresh()
            ' Each hex pair becomes one character, and Encoding.Default below turns these
            ' characters into the bytes that are sent.
            KOMENDA_DO_WYSLANIA = Chr(Hex_Dec(BAJT0)) + Chr(Hex_Dec(BAJT1)) + Chr(Hex_Dec(BAJT2)) + Chr(Hex_Dec(BAJT3)) + Chr(Hex_Dec(BAJT4)) + Chr(Hex_Dec(BAJT5)) + Chr(Hex_Dec(BAJT6)) + Chr(Hex_Dec(BAJT7)) + Chr(Hex_Dec(BAJT8)) + Chr(Hex_Dec(BAJT9)) + Chr(Hex_Dec(BAJT10)) + Chr(Hex_Dec(BAJT11)) + Chr(Hex_Dec(BAJT12)) + Chr(Hex_Dec(BAJT13)) + Chr(Hex_Dec(BAJT14)) + Chr(Hex_Dec(BAJT15)) + Chr(Hex_Dec(BAJT16)) + Chr(Hex_Dec(BAJT17)) + Chr(Hex_Dec(BAJT18)) + Chr(Hex_Dec(BAJT19)) + Chr(Hex_Dec(BAJT20)) + Chr(Hex_Dec(BAJT21)) + Chr(Hex_Dec(BAJT22)) + Chr(Hex_Dec(BAJT23)) + Chr(Hex_Dec(BAJT24))
            EP = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
            ' A new background receiver is started on each attempt, before the send, so it is
            ' already running when the reply arrives. Because it is a background thread, it does
            ' not keep the process alive.
            Odbior = New Thread(AddressOf Receivedata)
            Odbior.IsBackground = True
            Odbior.Start()
            Send_byte = System.Text.Encoding.Default.GetBytes(KOMENDA_DO_WYSLANIA)
            ' Cleared just before sending, so the poll below only tests data that comes in after
            ' this send.
            Przyszlo_LAN = ""
            Client.Send(Send_byte, Send_byte.Length, EP)
            CzasStart = CInt(DateAndTime.Timer)
            While Sekundy_od(CzasStart) < 2 'przez przynajmniej 2 sekundy ma mielic i ladowac w bufor

                ' Keeps the form responsive and repainting while this loop busy-waits on the UI
                ' thread.
                Application.DoEvents()
                ' More than 24 characters means at least a full 25-byte frame. Only the first
                ' character is tested for EB, because Asc reads just the first of the two
                ' characters Mid returns.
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
                        ' The reply's CRC is computed the same way as the command's: bytes 1 to 23
                        ' followed by "0000" in place of the received bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"

                        LICZENIE_CCITT_ZALVANIX()
                        Exit While
                    End If
                End If
            End While
            ' Both sides are built with Dec_Hex. For example, a reply whose bytes 24 and 25 are 12
            ' and 34 passes only if Dec_Hex(CRC_H) gives 12 and Dec_Hex(CRC_L) gives 34.
            If (Od24A + Od25A) = (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then Exit While
            If Licznik = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit While
            Else
                Licznik = Licznik - 1
                ' For example, after the first failure Licznik is 3, so the bar shows 4 − 3 = 1.
                Tasma.Value = Tasma.Maximum - Licznik
                Sleep(500)
            End If
        End While
        ' The bar is reset whether the test passed or failed.
        Tasma.Value = 0
    End Sub

End Class
End Namespace
