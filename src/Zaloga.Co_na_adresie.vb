' Queries a device over UDP for the data at one address and checks the reply with a 16-bit CRC.
' X_Co_na_adresie builds a 25-byte request from Ktora, AdrHI and AdrLO and gets its CRC from
' LICZENIE_CCITT_ZALVANIX. It sends the request to AdresBR:PortBR and starts Receivedata on a
' background thread, which stores the reply in Przyszlo_LAN. The UI thread polls that field,
' decodes the reply into the Od fields and retries when the CRC does not match.
' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and CRC_L,
' so callers set and read those fields around each call.
Imports System.IO.Ports
Imports System.Net
Imports System.Net.Sockets
Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form

Private Sub X_Co_na_adresie()
' Any runtime error is skipped and execution goes on with the next line, so a failed parse, send
' or close never stops the method.
On Error Resume Next
' Closing the old socket makes a Receivedata thread still blocked from an earlier call fail its
' Receive and end.
Client.Close()
Client = New UdpClient(PortBR)
Blad_Odczytu_Danych = "nie"
Dim sendByte As Byte()
' Retries after the first attempt, so the request is sent at most five times, with Proby at 4, 3,
' 2, 1 and 0.
Dim Proby As Integer = "4"
Tasma.Maximum = 4
Tasma.Value = "0"
JeszczeRaz:
' Reply fields are cleared on each attempt, so values from a failed try are not checked again.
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
Dim bajt1, bajt2, bajt3, bajt4, bajt21, bajt22, bajt23, bajt24, bajt25 As String
bajt1 = "EB"                       'Nagłówek
bajt2 = "BB"                        'Nagłówek
bajt3 = "57"
bajt4 = Dec_Hex(Ktora)
Dim bajt5, bajt6, bajt7, bajt8, bajt9, bajt10, bajt11, bajt12, bajt13, bajt14, bajt15, bajt16, bajt17, bajt18, bajt19, bajt20 As String
bajt5 = Dec_Hex(AdrHI)
bajt6 = Dec_Hex(AdrLO)
bajt7 = "00"
bajt8 = "00"
bajt9 = "00"
bajt10 = "00"
bajt11 = "00"
bajt12 = "00"
bajt13 = "00"
bajt14 = "00"
bajt15 = "00"
bajt16 = "00"
bajt17 = "00"
bajt18 = "00"
bajt19 = "00"
bajt20 = "00"
bajt21 = "00"
bajt22 = "00"
bajt23 = "00"
bajt24 = "00"
bajt25 = "00"
' Bytes 24 and 25 are still "00" here because the CRC routine needs 16 zero bits appended; its
' result then replaces them.
LiczbaCCITTdoPoliczenia = bajt1 & bajt2 & bajt3 & bajt4 & bajt5 & bajt6 & bajt7 & bajt8 & bajt9 & bajt10 & bajt11 & bajt12 & bajt13 & bajt14 & bajt15 & bajt16 & bajt17 & bajt18 & bajt19 & bajt20 & bajt21 & bajt22 & bajt23 & bajt24 & bajt25
Call LICZENIE_CCITT_ZALVANIX()
bajt24 = Dec_Hex(CRC_H)
bajt25 = Dec_Hex(CRC_L)
Me.Refresh()
Tasma.Value = 2
Dim Cos As String
Cos = Chr(Hex_Dec(bajt1)) & Chr(Hex_Dec(bajt2)) & Chr(Hex_Dec(bajt3)) & Chr(Hex_Dec(bajt4)) & Chr(Hex_Dec(bajt5)) & Chr(Hex_Dec(bajt6)) & Chr(Hex_Dec(bajt7)) & Chr(Hex_Dec(bajt8)) & Chr(Hex_Dec(bajt9)) & Chr(Hex_Dec(bajt10)) & Chr(Hex_Dec(bajt11)) & Chr(Hex_Dec(bajt12)) & Chr(Hex_Dec(bajt13)) & Chr(Hex_Dec(bajt14)) & Chr(Hex_Dec(bajt15)) & Chr(Hex_Dec(bajt16)) & Chr(Hex_Dec(bajt17)) & Chr(Hex_Dec(bajt18)) & Chr(Hex_Dec(bajt19)) & Chr(Hex_Dec(bajt20)) & Chr(Hex_Dec(bajt21)) & Chr(Hex_Dec(bajt22)) & Chr(Hex_Dec(bajt23)) & Chr(Hex_Dec(bajt24)) & Chr(Hex_Dec(bajt25))
' Cleared before the receiver starts, so the poll below sees only this attempt's reply.
Przyszlo_LAN = ""
Dim adres As New System.Net.IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)
' The receiver starts before the send so that a fast reply is not missed.
Dim t As New System.Threading.Thread(AddressOf Receivedata)
t.IsBackground = True
t.Start()
sendByte = System.Text.Encoding.Default.GetBytes(Cos)
Client.Send(sendByte, sendByte.Length, adres)
CzasStart = DateAndTime.Timer
' Waits up to two seconds, keeping the form responsive, for a reply of at least 25 characters that
' begins with 0xEB.
Do While Sekundy_od(CzasStart) < 2
    Application.DoEvents()
    If Len(Przyszlo_LAN) > 24 Then
        If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then

            Od1A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 1, 1)))                  '0xEB   -  b1
            Od2A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 2, 1)))                  '0xBB   -  b2
            Od3A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 3, 1)))                  '0x57   -  b3
            Od4A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 4, 1)))                  '0x00   -  b4
            Od5A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 5, 1)))                  '0x00   -  b5
            Od6A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 6, 1)))                  '0x00   -  b6
            Od7A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 7, 1)))                  '0x00   -  b7
            Od8A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 8, 1)))                  '0x00   -  b8
            Od9A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 9, 1)))                  '0x00   -  b9
            Od10A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 10, 1)))                  '0x00   -  b10
            Od11A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 11, 1)))                  '0x00   -  b11
            Od12A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 12, 1)))                  '0x00   -  b12
            Od13A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 13, 1)))                  '0x00   -  b13
            Od14A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 14, 1)))                  '0x00   -  b14
            Od15A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 15, 1)))                  '0x00   -  b15
            Od16A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 16, 1)))                  '0x00   -  b16
            Od17A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 17, 1)))                  '0x00   -  b17
            Od18A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 18, 1)))                  '0x00   -  b18
            Od19A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 19, 1)))                  '0x00   -  b19
            Od20A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 20, 1)))                  '0x00   -  b20
            Od21A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 21, 1)))                  '0x00   -  b21
            Od22A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 22, 1)))                  '0x00   -  b22
            Od23A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 23, 1)))                  '0x00   -  b23
            Od24A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 24, 1)))                  '0x00   -  b24
            Od25A = Dec_Hex(Asc(Mid(Przyszlo_LAN, 25, 1)))                  '0x00   -  b25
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
            ' The CRC is recomputed over reply bytes 1 to 23 with two zero bytes in place of the
            ' received CRC, the same layout as the request, so a valid reply's bytes 24 and 25
            ' equal CRC_H and CRC_L.
            LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
            Call LICZENIE_CCITT_ZALVANIX()
            Exit Do
        End If
    End If

Loop

If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then GoTo Koniec
If Proby = 0 Then
    Blad_Odczytu_Danych = "tak"
    GoTo Koniec
End If
Proby = Proby - 1
' The bar shows attempts used: after the first failure Proby is 3, so it reads 4 - 3 = 1.
Tasma.Value = Tasma.Maximum - Proby
Sleep(500)
GoTo JeszczeRaz

Koniec:
Tasma.Value = 0
End Sub
''' <summary>
''' CRC with polynomial 0x1021 over a hex string, register starting at 0xFFFF, each byte fed in most
''' significant bit first.
''' </summary>
Private Sub LICZENIE_CCITT_ZALVANIX()
On Error Resume Next
Dim i, j As Short
Dim DluzSumKont As Integer

CRC_H = 255
CRC_L = 255
DluzSumKont = Len(LiczbaCCITTdoPoliczenia)
' Takes two characters at a time: with 50 characters i runs 1, 3, ..., 49, covering all 25 bytes.
i = 1
Do
    Dim TerazSumKont As String
    TerazSumKont = Mid(LiczbaCCITTdoPoliczenia, (i), 2)
    TerazSumKont = Hex_Dec(TerazSumKont)
    For j = 8 To 1 Step -1
        ' XOR with 0x8810 before the left shift equals XOR with 0x1021 after it: 0x8810 shifts to
        ' 0x1020, and the inverted data bit below supplies the final 1.
        If CRC_H > 127 Then
            CRC_H = (CRC_H Xor 136)
            CRC_L = (CRC_L Xor 16)
            ' CRC_L's top bit carries into CRC_H's low bit, so the two bytes shift as one 16-bit
            ' register.
            If CRC_L > 127 Then
                CRC_H = (CRC_H * 2) Mod 256
                CRC_H = (CRC_H + 1)
            Else
                CRC_H = (CRC_H * 2) Mod 256
            End If
            If TerazSumKont > 127 Then
                CRC_L = (CRC_L * 2) Mod 256
            Else
                CRC_L = (CRC_L * 2) Mod 256
                CRC_L = (CRC_L + 1)
            End If
        Else
            ' With the top bit clear there is no reduction, and the data bit enters uninverted.
            CRC_H = (CRC_H Xor 0)
            CRC_L = (CRC_L Xor 0)
            If CRC_L > 127 Then
                CRC_H = (CRC_H * 2) Mod 256
                CRC_H = (CRC_H + 1)
            Else
                CRC_H = (CRC_H * 2) Mod 256
            End If
            If TerazSumKont > 127 Then
                CRC_L = (CRC_L * 2) Mod 256
                CRC_L = (CRC_L + 1)
            Else
                CRC_L = (CRC_L * 2) Mod 256
            End If
        End If
        ' Moves the next data bit into bit 7 for the following round.
        TerazSumKont = ((TerazSumKont * 2) Mod 256)
    Next j
    i = i + 2
Loop While i < DluzSumKont
End Sub
''' <summary>
''' Waits on the background thread for one datagram and stores it as text; if the socket is closed
''' first, the thread just ends.
''' </summary>
Private Sub Receivedata()
    Try
        Dim received As Byte() = Client.Receive(Nothing)
        Przyszlo_LAN = System.Text.Encoding.Default.GetString(received, 0, received.Length)
    Catch ex As Exception
        Exit Sub
    End Try

End Sub
End Class
End Namespace
