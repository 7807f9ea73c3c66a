' Checks the cards stored in a recorder against the staff table, and sends one card record with
' its permission bytes to the recorder over UDP. The click handler walks the zaloga rows ordered
' by Lp. For each row it maps Lp to a two-byte memory address in the shared AdrHI/AdrLO fields,
' fills the shared Karta field and calls X_Co_na_adresie, then compares the returned Od hex
' strings with Karta. X_Wpisz_na_adresie reads the same shared Ktora, AdrHI, AdrLO, Karta and
' Uprawnienia fields to build a 25-byte frame, and fills the Od fields from the reply, retrying
' until its checksum matches. Both run under On Error Resume Next, so a failing statement is
' skipped rather than raised.
Imports System.Text
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Namespace RCP
Partial Public Class Zaloga
    Inherits System.Windows.Forms.Form


    'Program sprawdza karty w rejestratorze
    Private Sub Klawisz_sprawdz_karty_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_sprawdz_karty.Click
        Dim Tak As Integer

        ' Because errors are skipped, a failed Open of the connection is caught only through the
        ' Poz.State test below.
        On Error Resume Next
        Koniec = "nie"
        ' Ktora must be in 0..250 before any recorder is queried; otherwise the user is told to
        ' pick a line and nothing else runs.
        If Ktora >= 0 And Ktora <= 250 Then
            'trwa ustalanie numeru rejestratora
        Else
            MsgBox("Proszę wskazać linię", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        Tak = MsgBox("Czy chcesz sprawdzić zgodność zapisów w pamięci rejestratora i bazie programu?", MsgBoxStyle.OkCancel, "Zalvanix")
        ' MsgBox returns 1 for the OK button of an OkCancel box; Cancel leaves everything
        ' unchanged.
        If Tak = 1 Then

            ' Wpisywany_rekord shows the Lp being checked and Wpisywany_blad counts mismatches
            ' from "0". Both are refreshed by hand because the loop runs on the UI thread without
            ' yielding.
            Wpisywany_rekord.Enabled = True
            Wpisywany_rekord.Text = ""
            Wpisywany_rekord.Refresh()
            Wpisywany_rekord.Visible = True

            Wpisywany_blad.Enabled = True
            Wpisywany_blad.Text = "0"
            Wpisywany_blad.Visible = True
            Wpisywany_blad.BackColor = Color.White
            Wpisywany_blad.Refresh()

            Dim Egzemplarz_polaczenia_z_baza As New ADODB.Connection
            Dim Poz As ADODB.Recordset

            Egzemplarz_polaczenia_z_baza.Open(string_bazy)
            Dim zapytanie_SQL As String = "SELECT * FROM zaloga ORDER BY Lp"
            Poz = New ADODB.Recordset
            Poz.ActiveConnection = Egzemplarz_polaczenia_z_baza
            ' Cursor type 3 and lock type 3 are ADO's static cursor and optimistic locking; state
            ' 1 below means the recordset opened.
            Poz.Open(zapytanie_SQL, Egzemplarz_polaczenia_z_baza, 3, 3)
            If Poz.State <> 1 Then
                MsgBox("Nie można odczytać bazy danych", vbCritical, "Zalvanix")
                Egzemplarz_polaczenia_z_baza.Close()
                Exit Sub
            End If

            Do Until Poz.EOF

                ' Example: Lp 300 gives AdrLO = 299 Mod 256 = 43 and AdrHI = 299 \ 256 = 1, so Lp
                ' 1 maps to address 0 and the following Lp values to the next slots.
                Autonumer = Poz.Fields.Item("Lp").Value
                AdrLO = (Autonumer - 1) Mod 256
                AdrHI = (Autonumer - 1) \ 256

                'wpisana karta w karcie ma 8 cyfr po dodaniu poprzedzającego zera lub 4 - i po tym w dalszym działaniu programu się rozpoznaje
                If "A" & Poz.Fields.Item("NumKarty").Value = "A" Then 'Jest ZERO
                    ' An empty NumKarty is compared as "FFFFFFFF", so a slot without a card is
                    ' expected to read back as four FF bytes.
                    Karta = "FFFFFFFF"
                Else 'Są same cyfry bez zera
                    Karta = Poz.Fields.Item("NumKarty").Value
                End If
                ' Uprawnienia is the same for every row and is not compared here; it stays in the
                ' shared field that X_Wpisz_na_adresie splits into four bytes.
                Uprawnienia = "7F0024FF"

                'zbieranie danych z karty i wysłanie do bazy
                'Odczyt karty
                Wpisywany_rekord.Text = Autonumer
                Wpisywany_rekord.Refresh()

                'numer na pamięć
                AdrLO = (Autonumer - 1) Mod 256 'numer bajtu mniej znaczącego na pamięci
                AdrHI = (Autonumer - 1) \ 256 'numer bajtu bardziej znaczącego na pamięci

                'pobieranie od rejestratora zawartości pamięci pod tym adresem
                X_Co_na_adresie()
                ' Bytes 6-9 of the reply are compared first, matching an 8-character card.
                ' Example: Karta "12345678" matches when Od6A..Od9A concatenate to the same text.
                If Od6A & Od7A & Od8A & Od9A = Karta Then
                    'rekord bez błędu
                Else 'niezgodnosc dla Od6A & Od7A & Od8A
                    'Sprawdzenie czy nie ma niezgodności po zamianie teoretycznie sekwencji bajtów w jeden ciąg
                    If Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A = Karta Then
                        ' A 14-character card that matches reply bytes 6-12 jumps past the error
                        ' branch.
                        GoTo Pomin_niezgodnosc_bo_sa_zgodne
                    End If
                    'odnotuj sobie błąd i pokoloruj to
                    Wpisywany_blad.Text = Wpisywany_blad.Text + 1
                    ' Text + 1 converts the shown count to a number and back, so "0" becomes "1".
                    Wpisywany_blad.BackColor = Color.Red
                    Wpisywany_blad.Refresh()
                    ' The row whose KodPrac is this Lp is marked (a dismissed employee has none).
                    For Each Wiersz As DataGridViewRow In Me.TabelaZA.Rows
                        If Wiersz.Cells("KodPrac").Value = Autonumer Then Wiersz.Selected = True : Wiersz.DefaultCellStyle.BackColor = Color.Red : Wiersz.Selected = False
                    Next
                    Me.TabelaZA.Refresh()
                End If
Pomin_niezgodnosc_bo_sa_zgodne:
                ' Both the matching path and the jump land here, so each row advances exactly
                ' once.
                Poz.MoveNext()
            Loop
            Poz.Close()
            Egzemplarz_polaczenia_z_baza.Close()

            ' The checked-cards figure is the last Lp shown in Wpisywany_rekord. It equals the
            ' number of rows only when Lp runs 1, 2, 3... without gaps.
            MsgBox("Sprawdzanie kart zostało zakończone " & vbCrLf & vbCrLf & "ilość kart sprawdzonych   " & Wpisywany_rekord.Text & vbCrLf & "ilość błędów   " & Wpisywany_blad.Text, MsgBoxStyle.Information, "Sprawdzanie wykazu kart")
        End If


    End Sub

    ''' <summary>
    ''' Needs Ktora, AdrHI, AdrLO, Karta and Uprawnienia set beforehand. It leaves the reply in the
    ''' Od fields, the last checksum in CRC_H/CRC_L, and Blad_Odczytu_Danych set to "tak" if every
    ''' attempt fails.
    ''' </summary>
    Private Sub X_Wpisz_na_adresie()
        On Error Resume Next

        ' The socket is recreated on every call and bound to local port PortBR, the same port
        ' number the frame is sent to.
        Client.Close()
        Client = New UdpClient(PortBR)

        Blad_Odczytu_Danych = "nie"

        ' Proba counts repeats: the first try plus four repeats gives at most five attempts.
        Dim Proba As Integer = "4"
        Tasma.Maximum = 4
        Tasma.Value = "0"

Powtarzaj:
        ' All Od fields are cleared at the start of each attempt, so a reply left over from an
        ' earlier attempt cannot be taken for this one.
        Od1 = 0 : Od2 = 0 : Od3 = 0 : Od4 = 0 : Od5 = 0 : Od6 = 0 : Od7 = 0 : Od8 = 0 : Od9 = 0 : Od10 = 0
        Od11 = 0 : Od12 = 0 : Od13 = 0 : Od14 = 0 : Od15 = 0 : Od16 = 0 : Od17 = 0 : Od18 = 0 : Od19 = 0 : Od20 = 0
        Od21 = 0 : Od22 = 0 : Od23 = 0 : Od24 = 0 : Od25 = 0
        Od1A = "" : Od2A = "" : Od3A = "" : Od4A = "" : Od5A = "" : Od6A = "" : Od7A = "" : Od8A = "" : Od9A = "" : Od10A = ""
        Od11A = "" : Od12A = "" : Od13A = "" : Od14A = "" : Od15A = "" : Od16A = "" : Od17A = "" : Od18A = "" : Od19A = "" : Od20A = ""
        Od21A = "" : Od22A = "" : Od23A = "" : Od24A = "" : Od25A = ""

        'ZAMIANY NA HEX
        Dim Bajt1 As String = "EB"
        ' Frame layout: bytes 1-3 fixed header, byte 4 recorder number, bytes 5-6 address high
        ' then low, bytes 7-14 card, bytes 15-18 permissions, bytes 19-23 zero, bytes 24-25
        ' checksum.
        Dim Bajt2 As String = "BB"
        Dim Bajt3 As String = "56"
        Dim Bajt4 As String = Dec_Hex(Ktora)
        Dim Bajt5 As String = Dec_Hex(AdrHI)
        Dim Bajt6 As String = Dec_Hex(AdrLO)
        Dim Bajt7 As String
        Dim Bajt8 As String
        Dim Bajt9 As String
        Dim Bajt10 As String
        Dim Bajt11 As String
        Dim Bajt12 As String
        Dim Bajt13 As String
        Dim Bajt14 As String
        Dim Bajt15 As String
        Dim Bajt16 As String
        Dim Bajt17 As String
        Dim Bajt18 As String
        Dim Bajt19 As String
        Dim Bajt20 As String
        Dim Bajt21 As String
        Dim Bajt22 As String
        Dim Bajt23 As String
        Dim Bajt24 As String 'po CCITT
        Dim Bajt25 As String 'po CCITT

        'rozbijanie Karta na bajty
        If Len(Karta) = 8 Then
            ' An 8-character card fills bytes 7-10 and pads bytes 11-14 with 00. A 14-character
            ' card fills bytes 7-13 and pads byte 14. Any other length, including empty, sends
            ' eight FF bytes.
            Bajt7 = Mid(Karta, 1, 2)
            Bajt8 = Mid(Karta, 3, 2)
            Bajt9 = Mid(Karta, 5, 2)
            Bajt10 = Mid(Karta, 7, 2)
            Bajt11 = "00"
            Bajt12 = "00"
            Bajt13 = "00"
            Bajt14 = "00"
        Else
            If Len(Karta) = 14 Then
                Bajt7 = Mid(Karta, 1, 2)
                Bajt8 = Mid(Karta, 3, 2)
                Bajt9 = Mid(Karta, 5, 2)
                Bajt10 = Mid(Karta, 7, 2)
                Bajt11 = Mid(Karta, 9, 2)
                Bajt12 = Mid(Karta, 11, 2)
                Bajt13 = Mid(Karta, 13, 2)
                Bajt14 = "00"
            Else
                Bajt7 = "FF" : Bajt8 = "FF" : Bajt9 = "FF" : Bajt10 = "FF" : Bajt11 = "FF" : Bajt12 = "FF" : Bajt13 = "FF" : Bajt14 = "FF"
            End If
        End If

        'rozbijanie Uprawnienia na cztery bajty
        Bajt15 = Mid(Uprawnienia, 1, 2)
        ' Uprawnienia is split as eight hex digits; "7F0024FF" gives bytes 15-18 of 7F, 00, 24 and
        ' FF.
        Bajt16 = Mid(Uprawnienia, 3, 2)
        Bajt17 = Mid(Uprawnienia, 5, 2)
        Bajt18 = Mid(Uprawnienia, 7, 2)

        ' The checksum bytes are still 00 while the CRC is computed over all 25 bytes; they are
        ' replaced by CRC_H and CRC_L afterwards.
        Bajt19 = "00" : Bajt20 = "00" : Bajt21 = "00" : Bajt22 = "00" : Bajt23 = "00" : Bajt24 = "00" : Bajt25 = "00"
        LiczbaCCITTdoPoliczenia = Bajt1 & Bajt2 & Bajt3 & Bajt4 & Bajt5 & Bajt6 & Bajt7 & Bajt8 & Bajt9 & Bajt10 & Bajt11 & Bajt12 & Bajt13 & Bajt14 & Bajt15 & Bajt16 & Bajt17 & Bajt18 & Bajt19 & Bajt20 & Bajt21 & Bajt22 & Bajt23 & Bajt24 & Bajt25

        ' LICZENIE_CCITT_ZALVANIX reads LiczbaCCITTdoPoliczenia and leaves its result in CRC_H and
        ' CRC_L.
        LICZENIE_CCITT_ZALVANIX()

        Bajt24 = Dec_Hex(CRC_H)
        Bajt25 = Dec_Hex(CRC_L)

        Me.Refresh()
        Tasma.Value = 2

        Dim AsciiS As String
        ' Chr and Encoding.Default both follow the system ANSI code page, so each value from 0 to
        ' 255 becomes a single byte in Buff_ASCII.
        AsciiS = Chr(Hex_Dec(Bajt1)) & Chr(Hex_Dec(Bajt2)) & Chr(Hex_Dec(Bajt3)) & Chr(Hex_Dec(Bajt4)) & Chr(Hex_Dec(Bajt5)) & Chr(Hex_Dec(Bajt6)) & Chr(Hex_Dec(Bajt7)) & Chr(Hex_Dec(Bajt8)) & Chr(Hex_Dec(Bajt9)) & Chr(Hex_Dec(Bajt10)) & Chr(Hex_Dec(Bajt11)) & Chr(Hex_Dec(Bajt12)) & Chr(Hex_Dec(Bajt13)) & Chr(Hex_Dec(Bajt14)) & Chr(Hex_Dec(Bajt15)) & Chr(Hex_Dec(Bajt16)) & Chr(Hex_Dec(Bajt17)) & Chr(Hex_Dec(Bajt18)) & Chr(Hex_Dec(Bajt19)) & Chr(Hex_Dec(Bajt20)) & Chr(Hex_Dec(Bajt21)) & Chr(Hex_Dec(Bajt22)) & Chr(Hex_Dec(Bajt23)) & Chr(Hex_Dec(Bajt24)) & Chr(Hex_Dec(Bajt25))

        Przyszlo_LAN = ""
        Dim EndPointBR As IPEndPoint = New IPEndPoint(IPAddress.Parse(AdresBR), PortBR)
        ' Przyszlo_LAN is cleared before the Receivedata thread starts, and the wait loop below
        ' polls it. As a background thread it cannot keep the process alive.
        Dim ReceivingUdpClientBR As Thread = New Thread(AddressOf Receivedata)

        ReceivingUdpClientBR.IsBackground = True
        ReceivingUdpClientBR.Start()

        Dim Buff_ASCII As Byte() = System.Text.Encoding.Default.GetBytes(AsciiS)
        Client.Send(Buff_ASCII, Buff_ASCII.Length, EndPointBR)
        CzasStart = DateAndTime.Timer

        ' Waits at most 2 seconds per attempt, calling DoEvents so the form keeps handling
        ' messages while polling.
        Do While Sekundy_od(CzasStart) < 2 'odczekanie na sekundy zadane powyżej
            Application.DoEvents()

            ' Parsing waits for at least 25 characters, and the reply must start with the same EB
            ' byte as the request.
            If Len(Przyszlo_LAN) > 24 Then 'bo przecież jest też ten ciąg EB
                If Hex(Asc(Mid(Przyszlo_LAN, 1, 1))) = "EB" Then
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

                    ' The reply's checksum is recomputed over its first 23 bytes with 0000 in
                    ' place of bytes 24-25, the same way the request's CRC was built.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()

                    Exit Do
                End If
            End If
        Loop

        'sprawdzenie CCITT
        If Od24A & Od25A = Dec_Hex(CRC_H) & Dec_Hex(CRC_L) Then
            GoTo Ten_rekord_zawiera_kmplet_poprawny
        End If

        ' When the received bytes 24-25 differ from the recomputed CRC, the attempt is repeated
        ' after 500 ms. Example: after the first failure Proba becomes 3 and the bar shows 4 - 3 =
        ' 1. When the fifth attempt fails, Proba is already 0 and Blad_Odczytu_Danych becomes
        ' "tak".
        If Proba <> 0 Then
            Proba = Proba - 1
            Tasma.Value = Tasma.Maximum - Proba
            Sleep(500)
            GoTo Powtarzaj
        Else
            Blad_Odczytu_Danych = "tak"
        End If

Ten_rekord_zawiera_kmplet_poprawny:

        ' The progress bar is reset after both success and final failure.
        Tasma.Value = 0

    End Sub

End Class
End Namespace
