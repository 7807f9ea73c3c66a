' Queries a device over UDP for 20 parameter bytes and stores them in Par1 to Par20. Each attempt
' builds a fixed 25-byte request whose last two bytes are a CRC computed by
' LICZENIE_CCITT_ZALVANIX from the hex string in LiczbaCCITTdoPoliczenia. It sends that request to
' AdresBR and then polls Przyszlo_LAN for up to two seconds for a reply starting EB AB CD. The
' reply's CRC is recomputed the same way and compared with its last two bytes. Up to five attempts
' are made, with Tasma showing progress and Blad_Odczytu_Danych set to "tak" when all of them
' fail.
Imports System.Net.Sockets
Imports System.Net

Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form


    Private Sub X_Sprawdz_parametry_uzytkownika()

        ' On Error Resume Next

        Client.Close()
        ' Closing the old client first releases local port PortBR so the new UdpClient can bind to
        ' it; the same number is also used as the destination port below.
        Client = New UdpClient(PortBR)

        ' Reset on every call; it becomes "tak" only when the retry counter runs out.
        Blad_Odczytu_Danych = "nie"

        ' Retries left after the current attempt; starting at 4 allows at most five sends, because
        ' the failure exit fires only when the counter is already 0.
        Dim BRETOCRC_L As Integer = "4"

        ' One step per failed attempt, so the bar reaches 4 just before the fifth and last send.
        Tasma.Maximum = 4
        Tasma.Value = "0"

        Dim sdata As Byte()
        Do
            ' Clears Od1 to Od18, their hex forms and the receive buffer before each attempt, so
            ' text from an earlier attempt is not parsed again.
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Przyszlo_LAN = ""


            ' Request layout: three fixed header bytes, STER taken from Ktora, nineteen zero data
            ' bytes and two CRC bytes, 25 bytes in all.
            Dim instag As String = "EB"
            Dim intadr1 As String = "BB"
            Dim intadr2 As String = "53"
            Dim STER As String = Dec_Hex(Ktora)
            Dim D1 As String = "00"
            Dim D2 As String = "00"
            Dim D3 As String = "00"
            Dim D4 As String = "00"
            Dim D5 As String = "00"

            Dim B1 As String = "00"
            Dim B2 As String = "00"
            Dim B3 As String = "00"
            Dim B4 As String = "00"
            Dim B5 As String = "00"
            Dim B6 As String = "00"
            Dim B7 As String = "00"
            Dim B8 As String = "00"
            Dim B9 As String = "00"
            Dim B10 As String = "00"
            Dim B11 As String = "00"
            Dim B12 As String = "00"
            Dim B13 As String = "00"
            Dim B14 As String = "00"
            Dim CE As String = "00"
            Dim CO As String = "00"

            ' CE and CO are still "00" here, so the CRC covers the 23 leading bytes followed by
            ' two zero bytes; the reply check uses the same layout.
            LiczbaCCITTdoPoliczenia = instag & intadr1 & intadr2 & STER & D1 & D2 & D3 & D4 & D5 & B1 & B2 & B3 & B4 & B5 & B6 & B7 & B8 & B9 & B10 & B11 & B12 & B13 & B14 & CE & CO

            LICZENIE_CCITT_ZALVANIX()

            ' CE and CO come from CRC_H and CRC_L, so these lines must follow
            ' LICZENIE_CCITT_ZALVANIX and come before stringdata is built.
            CE = Dec_Hex(CRC_H)
            CO = Dec_Hex(CRC_L)

            Me.Refresh()
            ' Each hex pair becomes one character, for example "EB" becomes Chr(235), giving the
            ' 25-character payload of the datagram.
            Dim stringdata As String = Chr(Hex_Dec(instag)) & Chr(Hex_Dec(intadr1)) & Chr(Hex_Dec(intadr2)) & Chr(Hex_Dec(STER)) & Chr(Hex_Dec(D1)) & Chr(Hex_Dec(D2)) & Chr(Hex_Dec(D3)) & Chr(Hex_Dec(D4)) & Chr(Hex_Dec(D5)) & Chr(Hex_Dec(B1)) & Chr(Hex_Dec(B2)) & Chr(Hex_Dec(B3)) & Chr(Hex_Dec(B4)) & Chr(Hex_Dec(B5)) & Chr(Hex_Dec(B6)) & Chr(Hex_Dec(B7)) & Chr(Hex_Dec(B8)) & Chr(Hex_Dec(B9)) & Chr(Hex_Dec(B10)) & Chr(Hex_Dec(B11)) & Chr(Hex_Dec(B12)) & Chr(Hex_Dec(B13)) & Chr(Hex_Dec(B14)) & Chr(Hex_Dec(CE)) & Chr(Hex_Dec(CO))

            Dim RE As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
            ' A new background thread is started on every attempt, before the request is sent;
            ' being a background thread, it does not keep the process alive.
            Dim receiveThread As New System.Threading.Thread(AddressOf Receivedata)
            receiveThread.IsBackground = True
            receiveThread.Start()

            sdata = System.Text.Encoding.Default.GetBytes(stringdata)
            Przyszlo_LAN = ""
            Client.Send(sdata, sdata.Length, RE)

            CzasStart = DateAndTime.Timer
            ' Waits up to two seconds while DoEvents keeps the form responsive and Przyszlo_LAN,
            ' cleared just before sending, is checked on each pass.
            Do While Sekundy_od(CzasStart) < 2
                Application.DoEvents()
                ' A reply needs at least 25 characters and the EB AB CD header; anything shorter
                ' or with another header is ignored until the timeout.
                If Len(Przyszlo_LAN) > 24 Then
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" And Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) = "AB" And Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) = "CD" Then

                        Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) '235
                        Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) '171
                        Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) '205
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

                        Od1 = Hex_Dec(Od1A) '235
                        Od2 = Hex_Dec(Od2A) '171
                        Od3 = Hex_Dec(Od3A) '205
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
                        ' Recomputes the CRC over reply bytes 1 to 23 plus two zero bytes,
                        ' mirroring how the request CRC was formed, so it can be compared with
                        ' reply bytes 24 and 25.
                        LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ZALVANIX()


                        Exit Do

                    End If

                End If
            Loop

            ' Only a CRC match accepts the reply; bytes 4 to 23 become Par1 to Par20, and the
            ' retry loop ends.
            If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
                Par1 = Od4A
                Par2 = Od5A
                Par3 = Od6A
                Par4 = Od7A
                Par5 = Od8A
                Par6 = Od9A
                Par7 = Od10A
                Par8 = Od11A
                Par9 = Od12A
                Par10 = Od13A
                Par11 = Od14A
                Par12 = Od15A
                Par13 = Od16A
                Par14 = Od17A
                Par15 = Od18A
                Par16 = Od19A
                Par17 = Od20A
                Par18 = Od21A
                Par19 = Od22A
                Par20 = Od23A
                Exit Do


            End If

            ' Trace: failed attempts one to four leave the counter at 3, 2, 1 and 0; after a fifth
            ' failure it is already 0, so the error flag is set.
            If BRETOCRC_L = 0 Then
                Blad_Odczytu_Danych = "tak"
                Exit Do
            End If
            BRETOCRC_L = BRETOCRC_L - 1
            ' Progress equals the number of failed attempts so far; for example, 4 - 3 = 1 after
            ' the first failure.
            Tasma.Value = Tasma.Maximum - BRETOCRC_L
            ' Pauses half a second before resending.
            Sleep(500)
        Loop
        ' Runs after both success and final failure, so the bar is always left empty.
        Tasma.Value = 0

    End Sub

End Class
End Namespace
