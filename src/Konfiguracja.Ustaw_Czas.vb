' Sends the PC's current clock over UDP and waits for a reply with a matching checksum, retrying
' on failure. X_Ustaw_Czas builds a 25-byte frame as a string of two-digit hex fields and runs
' LICZENIE_CCITT_ZALVANIX over it to get CRC_H and CRC_L. It then starts Receivedata on a
' background thread and sends the frame to AdresBR:PortBR. Next it polls the shared Przyszlo_LAN
' for up to two seconds, unpacks a reply into the Od and OdA fields and checks its last two bytes
' against a recomputed CRC. The outcome is left in Blad_Odczytu_Danych.
Imports System.Net.Sockets
Imports System.Net
Imports System.Text
Imports System.Threading
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Makes at most five attempts. Powtorz starts at 4 and each failed check lowers it, until
        ''' a failure at 0 sets Blad_Odczytu_Danych to "tak". A reply with a matching CRC ends the
        ''' loop with the flag left at "nie".
        ''' </summary>
        Private Sub X_Ustaw_Czas()
            ' With On Error Resume Next, a runtime error in any statement moves on to the next
            ' statement instead of leaving the routine. An example is closing a Client that is
            ' Nothing.
            On Error Resume Next
            Client.Close()
            ' The socket is bound to PortBR on each call, and the same port is also the
            ' destination of the frame.
            Client = New UdpClient(PortBR)
            Blad_Odczytu_Danych = "nie"
            Dim Data() As Byte
            Dim Powtorz As Integer = "4"
            Tasma.Maximum = 4
            Tasma.Value = "0"
            Do
                ' Cleared on every attempt so that a reply parsed in an earlier attempt cannot
                ' pass this attempt's CRC check.
                Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0
                Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
                Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0
                Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
                Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
                Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = ""
                Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
                Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = ""
                Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
                Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""

                Dim c As DateTime = DateTime.Now

                Dim dane3 As String
                Dim Prefix1 As String = "EB"
                Dim Prefix2 As String = "BB"
                Dim AdresControlera As String = "51"
                Dim NumerUrzadzenia As String = Dec_Hex(Ktora)
                ' Adding 100 keeps a leading zero: 7 seconds gives 107, and Mid from position 2
                ' takes "07", while 45 gives "45". This decimal text is later passed to Hex_Dec
                ' like the other hex fields.
                Dim Sekundy As String = Mid(c.Second + 100, 2, 2)
                Dim Minuty As String = Mid(c.Minute + 100, 2, 2)
                Dim Godziny As String = Mid(c.Hour + 100, 2, 2)
                ' DayOfWeek counts from Sunday as 0, so Sunday gives "00" and Saturday gives "06".
                Dim DzienTygodnia As String = Mid(c.DayOfWeek + 100, 2, 2)
                Dim Dzien As String = Mid(c.Day + 100, 2, 2)
                Dim Miesiac As String = Mid(c.Month + 100, 2, 2)
                ' Takes the last two digits of a four-digit year, so 2024 gives "24".
                Dim Rok As String = Mid(c.Year, 3, 2)
                Dim Licznik1 As String = "00"
                Dim Licznik2 As String = "00"
                Dim Licznik3 As String = "00"
                Dim Licznik4 As String = "00"
                Dim Licznik5 As String = "00"
                Dim Czytnik1 As String = "00"
                Dim Czytnik2 As String = "00"
                Dim Czytnik3 As String = "00"
                Dim OdebranaWartosc_W1 As String = "00"
                Dim OdebranaWartosc_W2 As String = "00"
                Dim OdebranaWartosc_W3 As String = "00"
                Dim OdebranaWartosc_W4 As String = "00"
                Dim OdebranaWartosc_W5 As String = "00"
                Dim OdebranaWartosc_W6 As String = "00"

                ' The CRC input is the whole frame as hex text with the last two fields still
                ' "00". The results then replace those two fields.
                LiczbaCCITTdoPoliczenia = Prefix1 & Prefix2 & AdresControlera & NumerUrzadzenia & Sekundy & Minuty & Godziny & DzienTygodnia & Dzien &
      Miesiac & Rok & Licznik1 & Licznik2 & Licznik3 & Licznik4 & Licznik5 &
      Czytnik1 & Czytnik2 & Czytnik3 & OdebranaWartosc_W1 & OdebranaWartosc_W2 & _
      OdebranaWartosc_W3 & OdebranaWartosc_W4 & OdebranaWartosc_W5 & OdebranaWartosc_W6

                ' Sets the shared CRC_H and CRC_L from LiczbaCCITTdoPoliczenia.
                LICZENIE_CCITT_ZALVANIX()
                OdebranaWartosc_W5 = Dec_Hex(CRC_H)
                OdebranaWartosc_W6 = Dec_Hex(CRC_L)

                Refresh()
                ' Each two-digit hex field becomes one character, giving 25 characters in the same
                ' order as the CRC input.
                dane3 = Chr(Hex_Dec(Prefix1)) & Chr(Hex_Dec(Prefix2)) & Chr(Hex_Dec(AdresControlera)) & Chr(Hex_Dec(NumerUrzadzenia)) & _
         Chr(Hex_Dec(Sekundy)) & Chr(Hex_Dec(Minuty)) & Chr(Hex_Dec(Godziny)) & Chr(Hex_Dec(DzienTygodnia)) & Chr(Hex_Dec(Dzien)) & _
         Chr(Hex_Dec(Miesiac)) & Chr(Hex_Dec(Rok)) & Chr(Hex_Dec(Licznik1)) & Chr(Hex_Dec(Licznik2)) & Chr(Hex_Dec(Licznik3)) & _
         Chr(Hex_Dec(Licznik4)) & Chr(Hex_Dec(Licznik5)) & Chr(Hex_Dec(Czytnik1)) & Chr(Hex_Dec(Czytnik2)) & Chr(Hex_Dec(Czytnik3)) & _
         Chr(Hex_Dec(OdebranaWartosc_W1)) & Chr(Hex_Dec(OdebranaWartosc_W2)) & _
         Chr(Hex_Dec(OdebranaWartosc_W3)) & Chr(Hex_Dec(OdebranaWartosc_W4)) & Chr(Hex_Dec(OdebranaWartosc_W5)) & _
         Chr(Hex_Dec(OdebranaWartosc_W6))

                ' Cleared before the receive thread starts, so the wait loop sees only data that
                ' arrives after this send.
                Przyszlo_LAN = ""

                Dim sendPoint3 As New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)

                Dim receiveThread As New Thread(New ThreadStart(AddressOf Receivedata))

                receiveThread.IsBackground = True

                receiveThread.Start()

                ' Encoding.Default maps the characters to bytes through the system's ANSI code
                ' page.
                Data = System.Text.Encoding.Default.GetBytes(dane3)
                Client.Send(Data, Data.Length, sendPoint3)
                CzasStart = DateAndTime.Timer
                ' Waits up to two seconds. DoEvents keeps the form responsive while the background
                ' thread runs.
                While Sekundy_od(CzasStart) < 2
                    Application.DoEvents()
                    ' A reply needs at least 25 characters and EB as its first byte. Anything else
                    ' keeps the loop waiting until the time runs out.
                    If (Len(Przyszlo_LAN)) > 24 Then
                        If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
                            Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) : Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1))) : Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1))) : Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1))) : Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1))) : Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1))) : Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))
                            Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1))) : Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1))) : Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1))) : Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1))) : Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1))) : Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1))) : Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))
                            Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1))) : Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1))) : Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1))) : Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1))) : Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1))) : Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1))) : Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))
                            Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1))) : Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1))) : Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1))) : Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))

                            Od1 = Hex_Dec(Od1A) : Od2 = Hex_Dec(Od2A) : Od3 = Hex_Dec(Od3A) : Od4 = Hex_Dec(Od4A) : Od5 = Hex_Dec(Od5A) : Od6 = Hex_Dec(Od6A) : Od7 = Hex_Dec(Od7A)
                            Od8 = Hex_Dec(Od8A) : Od9 = Hex_Dec(Od9A) : Od10 = Hex_Dec(Od10A) : Od11 = Hex_Dec(Od11A) : Od12 = Hex_Dec(Od12A) : Od13 = Hex_Dec(Od13A) : Od14 = Hex_Dec(Od14A)
                            Od15 = Hex_Dec(Od15A) : Od16 = Hex_Dec(Od16A) : Od17 = Hex_Dec(Od17A) : Od18 = Hex_Dec(Od18A) : Od19 = Hex_Dec(Od19A) : Od20 = Hex_Dec(Od20A) : Od21 = Hex_Dec(Od21A)
                            Od22 = Hex_Dec(Od22A) : Od23 = Hex_Dec(Od23A) : Od24 = Hex_Dec(Od24A) : Od25 = Hex_Dec(Od25A)

                            ' The reply's CRC is recomputed the same way as the request's: its
                            ' first 23 bytes, followed by "0000" in place of the two CRC bytes.
                            LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & _
                                                     Od8A & Od9A & Od10A & Od11A & Od12A & _
                                                     Od13A & Od14A & Od15A & Od16A & Od17A & _
                                                     Od18A & Od19A & Od20A & Od21A & Od22A & _
                                                     Od23A & "0000"

                            LICZENIE_CCITT_ZALVANIX()

                            Exit While
                        End If
                    End If
                End While

                ' Compares the reply's last two bytes with the recomputed CRC. If no valid reply
                ' arrived, Od24A and Od25A are still the empty strings set at the start of the
                ' attempt.
                If (Od24A & Od25A) <> (Dec_Hex(CRC_H) & Dec_Hex(CRC_L)) Then
                    If Powtorz = 0 Then
                        Blad_Odczytu_Danych = "tak" : Exit Do
                    Else
                        Powtorz = Powtorz - 1
                        ' The bar shows the attempts used: after the first failure Powtorz is 3
                        ' and the bar reads 1, and after the fourth failure it reads 4. Sleep(500)
                        ' is called before the frame is rebuilt and resent.
                        Tasma.Value = Tasma.Maximum - Powtorz : Sleep(500)
                    End If
                Else
                    Exit Do
                End If

            Loop
            ' Resets the progress bar, whether the loop ended on success or on error.
            Tasma.Value = "0"
        End Sub
    End Class
End Namespace
