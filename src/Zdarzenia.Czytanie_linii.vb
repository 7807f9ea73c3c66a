Imports System.Net
Imports System.Net.Sockets
Imports System.Threading

Namespace RCP
Partial Public Class Zdarzenia
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reads records one by one until the end marker is seen, the address limit is reached,
    ''' retries run out or a record can't be written. The last two set Blad_Odczytu_Danych to "tak".
    ''' </summary>
    Private Sub X_Czytanie_linii_RAM(Optional ByVal Rozkaz As String = "58")
        ' With On Error Resume Next, any failing statement is skipped and the read goes on, so
        ' closing a client that was never opened does not stop it. Each read rebuilds the UDP
        ' client bound to PortBR, and the request is later sent from that client.
        On Error Resume Next
        Zmienne_publiczne.Client.Close()
        Zmienne_publiczne.Client = New UdpClient(PortBR)
        Tasma.Maximum = 11
        Tasma.Value = 0
        '*****************************************************************************************************************
        Dim OdczytanychJuz, PozostaloDoOdczytania As Integer
        Dim strDisp As String
        Dim Wysylane() As Byte
        Dim RemoteEndPoint As IPEndPoint
        Dim ReceivingTHREAD As Thread
        '****************************************************************
        OdczytanychJuz = 0 : PozostaloDoOdczytania = 10 : Blad_Odczytu_Danych = "nie"
        ' LadowaniRazy holds the retries left for the current record, and Tasma shows how many
        ' have been used. A record gets 11 attempts: the first try plus 10 retries, and the next
        ' failure after LadowaniRazy reaches 0 is an error.
        Dim LadowaniRazy As Integer = 10

        Tasma.Maximum = LadowaniRazy : Tasma.Value = CStr(0)
        ' The address starts at 0:0:0 on every call, so each read begins with the first record.
        Adres_HHI = CStr(0) : Adres_HI = CStr(0) : Adres_LO = CStr(0)
        ' This loop ends only through Exit Sub.
        While 1 = 1
            '****************************************************************************************************
            Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0 : Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
            '****************************************************************************************************
            Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = "" : Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = ""
            ' Przyszlo_LAN is emptied before each request, so the length test in the wait loop
            ' only sees text that arrives after this send.
            Przyszlo_LAN = ""
            '****************************************************************************************************
            Dim S, DT, L, C, A0, A1, A2, NK, NK1, NK2, D1, D2, D3, D4, D5, D6, D7, D8, D9, D10, D11, D12, D13, CH, CL As String
            ' The request is 25 bytes, each held as two-character hex text: two fixed bytes, the
            ' command from Rozkaz, the controller number Ktora, three address bytes, ten zero data
            ' bytes and two checksum bytes. The checksum bytes are zero while the checksum is
            ' computed.
            S = "EB"
            DT = "BB"
            L = Rozkaz
            C = Dec_Hex(Ktora)
            A0 = Dec_Hex(Adres_HHI)
            A1 = Dec_Hex(Adres_HI)
            A2 = Dec_Hex(Adres_LO)
            NK1 = "00"
            NK2 = "00"
            NK = "00"
            D1 = "00"
            D2 = "00"
            D3 = "00"
            D4 = "00"
            D5 = "00"
            D6 = "00"
            D7 = "00"
            D8 = "00"
            D9 = "00"
            D10 = "00"
            D11 = "00"
            D12 = "00"
            D13 = "00"
            CH = "00"
            CL = "00"
            '****************************************************************************************************
            Me.LiczbaCCITTdoPoliczenia = S & DT & L & C & A0 & A1 & A2 & NK1 & NK2 & NK & D1 & D2 & D3 & D4 & D5 & D6 & D7 & D8 & D9 & D10 & D11 & D12 & D13 & CH & CL
            LICZENIE_CCITT_ELARM()
            CH = Dec_Hex(CRC_H)
            CL = Dec_Hex(CRC_L)
            Me.Refresh()
            '****************************************************************************************************
            strDisp = Chr(Hex_Dec(S)) & Chr(Hex_Dec(DT)) & Chr(Hex_Dec(L)) & Chr(Hex_Dec(C)) & Chr(Hex_Dec(A0)) & Chr(Hex_Dec(A1)) & Chr(Hex_Dec(A2)) & Chr(Hex_Dec(NK1)) & Chr(Hex_Dec(NK2)) & Chr(Hex_Dec(NK)) & Chr(Hex_Dec(D1)) & Chr(Hex_Dec(D2)) & Chr(Hex_Dec(D3)) & Chr(Hex_Dec(D4)) & Chr(Hex_Dec(D5)) & Chr(Hex_Dec(D6)) & Chr(Hex_Dec(D7)) & Chr(Hex_Dec(D8)) & Chr(Hex_Dec(D9)) & Chr(Hex_Dec(D10)) & Chr(Hex_Dec(D11)) & Chr(Hex_Dec(D12)) & Chr(Hex_Dec(D13)) & Chr(Hex_Dec(CH)) & Chr(Hex_Dec(CL))
            RemoteEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
            ' The receiving thread is started before the frame is sent.
            ReceivingTHREAD = New Thread(AddressOf Receivedata)
            ' A background thread does not keep the process running after the form closes.
            ReceivingTHREAD.IsBackground = True
            ReceivingTHREAD.Start()
            Wysylane = System.Text.Encoding.Default.GetBytes(strDisp)
            Client.Send(Wysylane, Wysylane.Length, RemoteEndPoint)
            CzasStart = DateAndTime.Timer
            '****************************************
            While Sekundy_od(CzasStart) < 2
                Application.DoEvents()
                ' A full answer is at least 25 characters and starts with byte EC. The request
                ' starts with EB.
                If Len(Przyszlo_LAN) > 24 Then
                    ' Mid takes two characters, but Asc uses only the first, so only byte 1 of the
                    ' answer is tested. Characters past the 25th are ignored.
                    If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EC" Then
                        ' Each answer byte is stored twice: as two-digit hex text in Od1A to
                        ' Od25A, and below as a number in Od1 to Od25.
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
                        ' ***********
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

                        ' The answer's checksum is computed the same way as the request's: over
                        ' its first 23 bytes with two zero bytes in place of the checksum. It is
                        ' then compared with bytes 24 and 25.
                        Me.LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                        LICZENIE_CCITT_ELARM()
                        ' Leaving the loop here means CRC_H and CRC_L now hold the answer's
                        ' checksum instead of the request's, which is what the test below
                        ' compares.
                        Exit While
                    End If
                End If
            End While
            '****************************************************************************************************
            If Not (Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                If LadowaniRazy = 0 Then
                    Blad_Odczytu_Danych = "tak"
                    Exit Sub
                Else
                    LadowaniRazy = LadowaniRazy - 1
                    Tasma.Value = (Tasma.Maximum - LadowaniRazy)
                    Sleep(1000)
                End If
            Else
                '***************************************
                Tasma.Value = 0
                LadowaniRazy = 10
                '***************************************

                If Mid(Od2A, 1, 1) = "E" And Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A = "00000000000000" And OdczytanychJuz >= CInt(Me.DoOdczytania.Text) Then Exit Sub
                OdczytanychJuz = OdczytanychJuz + 1
                ' The caller and X_Czytanie_linii_FLASH read the count back from Odczytanych.
                Me.Odczytanych.Text = (OdczytanychJuz) : Me.Odczytanych.Refresh()
                ' The full record is shown as 50 hex characters, the same text written to both
                ' files below.
                Me.txtRekord.Text = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A : Me.txtRekord.Refresh()
                ' Each record is appended to the daily file and to tmp.txt. Each file is closed
                ' after every line. A record that could not be written ends the read as an error,
                ' so the caller does not clear the events.
                Err.Clear()
                ' The daily file is named from DataDzisiejsza inside the Rptxt folder under
                ' FolderPlikow.
                FileOpen(1, FolderPlikow & "\Rptxt\" & DataDzisiejsza & ".txt", OpenMode.Append)
                PrintLine(1, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
                FileClose(1)
                FileOpen(2, FolderPlikow & "\tmp.txt", OpenMode.Append)
                PrintLine(2, Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & Od24A & Od25A)
                FileClose(2)
                If Err.Number <> 0 Then Blad_Odczytu_Danych = "tak" : Exit Sub
                ' For other reader types, the address is never changed and the same address is
                ' sent each time.
                If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then
                    ' The reader address is three bytes, HHI:HI:LO, and moves 16 per record with
                    ' carry. For example, 0:255:240 becomes 1:0:0. RAM reading stops at 2:0:0,
                    ' which is 8192 records of 16; FLASH reading goes on to its end marker.
                    Adres_LO = Adres_LO + 16
                    If Adres_LO = 256 Then
                        Adres_HI = Adres_HI + 1 : Adres_LO = 0
                        ' Adres_HHI has no wrap of its own. FLASH reading therefore keeps raising
                        ' it until the end marker stops the loop.
                        If Adres_HI = 256 Then Adres_HHI = Adres_HHI + 1 : Adres_HI = 0
                    End If
                    If Adres_HHI = 2 And Adres_HI = 0 And Adres_LO = 0 And Rozkaz = "58" Then
                        Exit Sub
                    End If
                End If
                '***************************************
            End If
        End While
    End Sub

    ''' <summary>
    ''' Reads the FLASH records the same way as RAM, with command 59 and the FLASH count.
    ''' </summary>
    Private Sub X_Czytanie_linii_FLASH()
        ' DoOdczytania is overwritten with the flash count because the end test in the shared loop
        ' compares against DoOdczytania. Otherwise the RAM count would decide when the flash read
        ' may end.
        DoOdczytania.Text = DoOdczytaniaFlash.Text
        ' With command 59, the 2:0:0 stop does not apply, so the address keeps moving on until the
        ' end marker, a failed write or retries running out.
        X_Czytanie_linii_RAM("59")
        ' The shared loop writes its count to Odczytanych, so the count is copied to the flash
        ' label afterwards.
        OdczytanychFlash.Text = Odczytanych.Text
    End Sub

End Class
End Namespace
