' Sends a 25-byte parameter frame to a device over UDP and checks the CRC of its reply, retrying
' on mismatch. X_Wpisz_parametry_uzytkownika builds the frame from the header EB BB 52, the shared
' values Par1–Par20 and a CRC from LICZENIE_CCITT_ZALVANIX, then sends it to AdresBR:PortBR. A
' Receivedata thread runs in the background while the method polls the shared string Przyszlo_LAN
' for the reply. The reply is decoded into the shared Od fields and checksummed the same way.
' Dec_Hex and Hex_Dec convert every byte between its value and a two-digit uppercase hex string in
' both directions.
Namespace RCP
Partial Public Class Konfiguracja
    Inherits Form


    Private Sub X_Wpisz_parametry_uzytkownika()
        Dim BytesSend() As Byte
        ' Any failing statement is skipped and the next one runs, so the method never raises to
        ' its caller; a failure surfaces only as a missing or bad reply.
        On Error Resume Next
        Zmienne_publiczne.Client.Close()
        ' The new client is bound locally to PortBR, the same port the frame is sent to.
        Zmienne_publiczne.Client = New System.Net.Sockets.UdpClient(PortBR)
        Blad_Odczytu_Danych = "nie"
        ' The string "4" converts to 4, the number of retries left after the first attempt, so at
        ' most five frames are sent.
        Dim PPP As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"
' Each retry jumps back here, rebuilds the frame from the unchanged Par values, starts another
' receive thread and sends again.
PonownyOdczyt:
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0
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
        Dim AA1 As String, AA2 As String, AA3 As String, AA4 As String, AA5 As String, AA6 As String, AA7 As String, AA8 As String, AA9 As String, AA10 As String
        Dim AA11 As String, AA12 As String, AA13 As String, AA14 As String, AA15 As String, AA16 As String, AA17 As String, AA18 As String, AA19 As String, AA20 As String
        Dim AA21 As String, AA22 As String, AA23 As String, AA24 As String, AA25 As String
        Dim ThreadProcesEvents As System.Threading.Thread
        Dim EP As System.Net.IPEndPoint
        ' Each byte is held as a two-digit hex string; the last two are zero placeholders so the
        ' CRC is computed over the frame with an empty checksum field.
        AA1 = "EB" : AA2 = "BB" : AA3 = "52"
        AA4 = Par1 : AA5 = Par2 : AA6 = Par3 : AA7 = Par4 : AA8 = Par5 : AA9 = Par6 : AA10 = Par7 : AA11 = Par8 : AA12 = Par9 : AA13 = Par10 : AA14 = Par11 : AA15 = Par12 : AA16 = Par13 : AA17 = Par14 : AA18 = Par15 : AA19 = Par16 : AA20 = Par17 : AA21 = Par18 : AA22 = Par19 : AA23 = Par20
        AA24 = "00" : AA25 = "00"
        LiczbaCCITTdoPoliczenia = AA1 & AA2 & AA3 & AA4 & AA5 & AA6 & AA7 & AA8 & AA9 & AA10 & AA11 & AA12 & AA13 & AA14 & AA15 & AA16 & AA17 & AA18 & AA19 & AA20 & AA21 & AA22 & AA23 & AA24 & AA25
        ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and
        ' CRC_L, which then replace the placeholders.
        LICZENIE_CCITT_ZALVANIX()
        AA24 = Dec_Hex(CRC_H)
        AA25 = Dec_Hex(CRC_L)
        Me.Refresh()
        ' Hex_Dec turns each pair into its value, for example "EB" to 235, Chr makes one character
        ' with that code, and GetBytes turns the 25 characters into the datagram.
        BytesSend = System.Text.Encoding.Default.GetBytes(Chr(Hex_Dec(AA1)) & Chr(Hex_Dec(AA2)) & Chr(Hex_Dec(AA3)) & Chr(Hex_Dec(AA4)) & Chr(Hex_Dec(AA5)) & Chr(Hex_Dec(AA6)) & Chr(Hex_Dec(AA7)) & Chr(Hex_Dec(AA8)) & Chr(Hex_Dec(AA9)) & Chr(Hex_Dec(AA10)) & Chr(Hex_Dec(AA11)) & Chr(Hex_Dec(AA12)) & Chr(Hex_Dec(AA13)) & Chr(Hex_Dec(AA14)) & Chr(Hex_Dec(AA15)) & Chr(Hex_Dec(AA16)) & Chr(Hex_Dec(AA17)) & Chr(Hex_Dec(AA18)) & Chr(Hex_Dec(AA19)) & Chr(Hex_Dec(AA20)) & Chr(Hex_Dec(AA21)) & Chr(Hex_Dec(AA22)) & Chr(Hex_Dec(AA23)) & Chr(Hex_Dec(AA24)) & Chr(Hex_Dec(AA25)))
        EP = New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
        ' The receive thread is started before the send, and as a background thread it does not
        ' keep the process alive.
        ThreadProcesEvents = New System.Threading.Thread(AddressOf Receivedata)
        ThreadProcesEvents.IsBackground = True
        ThreadProcesEvents.Start()
        Przyszlo_LAN = ""
        Zmienne_publiczne.Client.Send(BytesSend, BytesSend.Length, EP)
        CzasStart = DateAndTime.Timer
        ' Waits up to two seconds, pumping window messages so the form stays responsive while
        ' Przyszlo_LAN is filled elsewhere.
        Do While Sekundy_od(CzasStart) < 2
            Application.DoEvents()
            If Len(Przyszlo_LAN) > 24 Then
                ' Mid returns two characters but Asc reads only the first, so this checks that the
                ' reply begins with byte EB.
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
                    ' The reply's first 23 bytes plus "0000" are checksummed exactly as the
                    ' request was, so CRC_H and CRC_L become the value bytes 24 and 25 should
                    ' hold.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop
        ' Compares hex text, for example received "1A05" against CRC_H 26 and CRC_L 5, which also
        ' give "1A05".
        If Od24A & Od25A <> Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            ' PPP counts 4, 3, 2, 1, 0 across mismatches; only a mismatch with none left sets the
            ' error flag.
            If PPP = 0 Then
                Blad_Odczytu_Danych = "tak"
            Else
                PPP = PPP - 1
                ' The bar shows the attempt number: 1 after the first mismatch, 4 after the
                ' fourth.
                Tasma.Value = Tasma.Maximum - PPP
                Sleep(500)    'ilosc milisekund przed nastepnym obiegiem
                GoTo PonownyOdczyt
            End If
        End If

        ' The bar is reset whether the exchange succeeded or failed.
        Tasma.Value = 0
    End Sub


    ''' <summary>
    ''' Pads Hex output to at least two digits, for example 10 gives "A" and then "0A"; values above
    ''' 255 give three or more digits unchanged.
    ''' </summary>
    Public Function Dec_Hex(ByVal Znak As Object) As Object
        On Error Resume Next
        Dec_Hex = Hex(Znak)
        If Len(Dec_Hex) < 2 Then
            Dec_Hex = "0" & Dec_Hex
        End If
    End Function

    ''' <summary>
    ''' Converts a hex string of up to two uppercase digits to a number, returned as a Short; only
    ''' the first two characters of a longer string are used.
    ''' </summary>
    Public Function Hex_Dec(ByVal Znak As Object) As Object
        Dim Hex_Dec_1 As Short
        Dim Hex_Dec_2 As String, W As String
        On Error Resume Next
        Hex_Dec_1 = 0
        ' For two or more characters, the first is the high digit and the second the low, for
        ' example "EB" gives 14 * 16 + 11 = 235 and "3F" gives 3 * 16 + 15 = 63.
        If Len(Znak) > 1 Then
            W = Mid(CStr(Znak), 1, 1)
            ' Only uppercase A–F are mapped, and digits stay as text for CDbl; if a character does
            ' not convert, the failing line is skipped and the result stays 0.
            If W = "A" Then
                W = 10
            ElseIf W = "B" Then
                W = 11
            ElseIf W = "C" Then
                W = 12
            ElseIf W = "D" Then
                W = 13
            ElseIf W = "E" Then
                W = 14
            ElseIf W = "F" Then
                W = 15
            End If
            Hex_Dec_2 = Mid(CStr(Znak), 2, 1)
            If Hex_Dec_2 = "A" Then
                Hex_Dec_2 = 10
            ElseIf Hex_Dec_2 = "B" Then
                Hex_Dec_2 = 11
            ElseIf Hex_Dec_2 = "C" Then
                Hex_Dec_2 = 12
            ElseIf Hex_Dec_2 = "D" Then
                Hex_Dec_2 = 13
            ElseIf Hex_Dec_2 = "E" Then
                Hex_Dec_2 = 14
            ElseIf Hex_Dec_2 = "F" Then
                Hex_Dec_2 = 15
            End If
            Hex_Dec_1 = CShort(CDbl(W) * 16 + CDbl(Hex_Dec_2))
        Else
            If Len(Znak) = 1 Then
                Hex_Dec_2 = CStr(Znak)
                If Hex_Dec_2 = "A" Then
                    Hex_Dec_2 = 10
                ElseIf Hex_Dec_2 = "B" Then
                    Hex_Dec_2 = 11
                ElseIf Hex_Dec_2 = "C" Then
                    Hex_Dec_2 = 12
                ElseIf Hex_Dec_2 = "D" Then
                    Hex_Dec_2 = 13
                ElseIf Hex_Dec_2 = "E" Then
                    Hex_Dec_2 = 14
                ElseIf Hex_Dec_2 = "F" Then
                    Hex_Dec_2 = 15
                End If
                Hex_Dec_1 = CShort(Hex_Dec_2)
            Else
                ' An empty string gives 0, as does the initial value on every path that does not
                ' assign.
                If Len(Znak) = 0 Then
                    Hex_Dec_1 = 0
                End If
            End If
        End If
        Hex_Dec = Hex_Dec_1
    End Function
End Class
End Namespace
