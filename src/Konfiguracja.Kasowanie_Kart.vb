' Sends a 25-character command frame over UDP to AdresBR:PortBR and waits for a 25-character reply
' whose checksum matches, making up to five attempts. Both the outgoing and incoming checksums
' come from LICZENIE_CCITT_ZALVANIX, which reads the hex string in LiczbaCCITTdoPoliczenia and
' leaves its result in CRC_H and CRC_L. The reply is read from the shared Przyszlo_LAN buffer,
' polled on the UI thread while a background Receivedata thread runs. Success shows a message box;
' failure after the last attempt sets Blad_Odczytu_Danych to "tak". The Tasma progress bar tracks
' the retries.
Imports System.Threading

Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Control flow uses labels: NowaPetla starts one attempt, TerazWyskok checks the reply, and
    ''' JestOK ends the method.
    ''' </summary>
    Private Sub X_Kasowanie_Kart()
        ' Any runtime error skips to the next statement, so a failed parse, socket call or send
        ' does not abort the retry loop.
        On Error Resume Next

        Client.Close()
        ' The socket is rebuilt on PortBR before each run, so the reply is expected on the same
        ' port the command is sent to.
        Client = New System.Net.Sockets.UdpClient(PortBR)
        Blad_Odczytu_Danych = "nie"

        Dim sendBytes() As Byte
        Dim LicznikPetlaOdczytuDanych As Integer
        ' The counter starts at 4 and the attempt that finds it at 0 is the last one, giving five
        ' attempts in all (4, 3, 2, 1, 0).
        LicznikPetlaOdczytuDanych = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

NowaPetla:


        ' The decoded reply fields are cleared at the start of every attempt, so values from an
        ' earlier reply do not carry into this one.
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
        Przyszlo_LAN = ""


        Dim myThread As Thread
        Dim epReceive As System.Net.IPEndPoint
        Dim Polecenie As String
        Dim X_Pole_Start As String = "EB"
        Dim X_Pole_Start_Dwa As String = "BB"
        Dim X_Pole_kod_funkcji_przeslanej_ramki As String = "55"
        ' This is the only field taken from outside the method, from Ktora; all later fields are
        ' zero.
        Dim X_Pole_numer_adresowanej_czynnosci As String = Dec_Hex(Ktora)
        Dim X_Pole_NULL_1 As String = "00"
        Dim X_Pole_NULL_2 As String = "00"
        Dim X_Pole_NULL_3 As String = "00"
        Dim X_Pole_NULL_4 As String = "00"
        Dim X_Pole_NULL_5 As String = "00"
        Dim X_Pole_dane_6 As String = "00"
        Dim X_Pole_dane_7 As String = "00"
        Dim X_Pole_dane_8 As String = "00"
        Dim X_Pole_dane_9 As String = "00"
        Dim X_Pole_dane_10 As String = "00"
        Dim X_Pole_dane_11 As String = "00"
        Dim X_Pole_dane_12 As String = "00"
        Dim X_Pole_dane_13 As String = "00"
        Dim X_Pole_dane_14 As String = "00"
        Dim X_Pole_dane_15 As String = "00"
        Dim X_Pole_dane_16 As String = "00"
        Dim X_Pole_dane_17 As String = "00"
        Dim X_Pole_dane_18 As String = "00"
        Dim X_Pole_dane_19 As String = "00"
        Dim Polecenie_dane_CRC_H As String = "00"
        Dim Polecenie_dane_CRC_L As String = "00"

        ' The checksum input holds the whole frame as hex text, with the two CRC fields still
        ' "00". The reply check below follows the same rule by appending "0000".
        LiczbaCCITTdoPoliczenia = X_Pole_Start + X_Pole_Start_Dwa + X_Pole_kod_funkcji_przeslanej_ramki + X_Pole_numer_adresowanej_czynnosci + X_Pole_NULL_1 + X_Pole_NULL_2 + X_Pole_NULL_3 + X_Pole_NULL_4 + X_Pole_NULL_5 + X_Pole_dane_6 + X_Pole_dane_7 + X_Pole_dane_8 + X_Pole_dane_9 + X_Pole_dane_10 + X_Pole_dane_11 + X_Pole_dane_12 + X_Pole_dane_13 + X_Pole_dane_14 + X_Pole_dane_15 + X_Pole_dane_16 + X_Pole_dane_17 + X_Pole_dane_18 + X_Pole_dane_19 + Polecenie_dane_CRC_H + Polecenie_dane_CRC_L

        Call LICZENIE_CCITT_ZALVANIX()

        ' CRC_H and CRC_L now hold the checksum that LICZENIE_CCITT_ZALVANIX computed for this
        ' frame.
        Polecenie_dane_CRC_H = Dec_Hex(CRC_H)
        Polecenie_dane_CRC_L = Dec_Hex(CRC_L)
        Me.Refresh()

        ' Each two-digit hex field becomes one character, so the 25 fields give a 25-character
        ' command with the checksum in the last two positions.
        Polecenie = Chr(Hex_Dec(X_Pole_Start)) + Chr(Hex_Dec(X_Pole_Start_Dwa)) + Chr(Hex_Dec(X_Pole_kod_funkcji_przeslanej_ramki)) + Chr(Hex_Dec(X_Pole_numer_adresowanej_czynnosci)) + Chr(Hex_Dec(X_Pole_NULL_1)) + Chr(Hex_Dec(X_Pole_NULL_2)) + Chr(Hex_Dec(X_Pole_NULL_3)) + Chr(Hex_Dec(X_Pole_NULL_4)) + Chr(Hex_Dec(X_Pole_NULL_5)) + Chr(Hex_Dec(X_Pole_dane_6)) + Chr(Hex_Dec(X_Pole_dane_7)) + Chr(Hex_Dec(X_Pole_dane_8)) + Chr(Hex_Dec(X_Pole_dane_9)) + Chr(Hex_Dec(X_Pole_dane_10)) + Chr(Hex_Dec(X_Pole_dane_11)) + Chr(Hex_Dec(X_Pole_dane_12)) + Chr(Hex_Dec(X_Pole_dane_13)) + Chr(Hex_Dec(X_Pole_dane_14)) + Chr(Hex_Dec(X_Pole_dane_15)) + Chr(Hex_Dec(X_Pole_dane_16)) + Chr(Hex_Dec(X_Pole_dane_17)) + Chr(Hex_Dec(X_Pole_dane_18)) + Chr(Hex_Dec(X_Pole_dane_19)) + Chr(Hex_Dec(Polecenie_dane_CRC_H)) + Chr(Hex_Dec(Polecenie_dane_CRC_L))

        epReceive = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        myThread = New Thread(AddressOf Receivedata)
        myThread.IsBackground = True
        ' A new background receiver thread is started on every attempt, including retries.
        myThread.Start()

        sendBytes = System.Text.Encoding.Default.GetBytes(Polecenie)
        ' The buffer is cleared before the send, so only data that arrives after it counts as the
        ' reply.
        Przyszlo_LAN = ""
        Client.Send(sendBytes, sendBytes.Length, epReceive)

        CzasStart = DateAndTime.Timer

        ' Each attempt waits at most 2 seconds, as measured by Sekundy_od from CzasStart.
        While Sekundy_od(CzasStart) < 2

            ' DoEvents keeps the form responsive and lets the shared buffer change while this loop
            ' spins on the UI thread.
            Application.DoEvents()

            ' A length above 24 means at least 25 characters, which is one full reply frame.
            If Len(Przyszlo_LAN) > 24 Then
                ' Asc reads only the first character of the two taken here, so this checks that
                ' the reply's first byte is 0xEB.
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

                    ' The reply checksum covers bytes 1 to 23 plus two zero bytes, just like the
                    ' outgoing frame; bytes 24 and 25 carry the checksum that is compared below.
                    LiczbaCCITTdoPoliczenia = Od1A + Od2A + Od3A + Od4A + Od5A + Od6A + Od7A + Od8A + Od9A + Od10A + Od11A + Od12A + Od13A + Od14A + Od15A + Od16A + Od17A + Od18A + Od19A + Od20A + Od21A + Od22A + Od23A + "0000"

                    Call LICZENIE_CCITT_ZALVANIX()

                    GoTo TerazWyskok

                End If
            End If

        End While

TerazWyskok:

        ' Both sides go through Dec_Hex, so the received checksum bytes and the computed
        ' CRC_H/CRC_L are compared in the same text form. A timeout also arrives here without a
        ' parsed reply.
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            MsgBox("Polecenie wykonane", vbOKOnly + vbInformation, "Zalvanix")
            GoTo JestOK
        End If
        ' The attempt that finds the counter at zero is the final one; its failure is recorded in
        ' Blad_Odczytu_Danych instead of retrying.
        If LicznikPetlaOdczytuDanych = 0 Then
            Blad_Odczytu_Danych = "tak"
            GoTo JestOK
        End If

        LicznikPetlaOdczytuDanych = LicznikPetlaOdczytuDanych - 1
        ' The bar shows attempts used so far: after the first failure the counter is 3, so Value =
        ' 4 − 3 = 1, and it reaches 4 before the final try.
        Tasma.Value = Tasma.Maximum - LicznikPetlaOdczytuDanych
        ' There is a 500 ms pause between attempts before the frame is rebuilt and sent again.
        Sleep(500)
        GoTo NowaPetla


JestOK:

        ' The progress bar is reset on both the success and the failure path.
        Tasma.Value = 0

    End Sub

End Class
End Namespace
