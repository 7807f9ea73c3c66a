' Event handlers for the line (device) section of the configuration form: preparing a new line
' entry, deleting the last stored line, setting a device's clock, cancelling input, and writing a
' new IP address into a controller over UDP. They share form-level state. Polecenie holds the
' current input mode. Ktora holds the selected line, with "999" meaning none. Od1..Od25 and
' Od1A..Od25A hold the last reply from a device. Przyszlo_LAN is filled by the Receivedata thread
' while the IP change waits for an answer. The IP change builds a 25-byte frame with a CCITT
' checksum, sends it, polls for a reply for two seconds and checks it against a fixed
' acknowledgement pattern.
Option Strict Off
Option Explicit On

Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form
#Region "Pobieranie -   Zapisanie -  Kasowanie - aktualizacja - odstęp"


    ''' <summary>
    ''' Puts the form into add-line mode: it clears and highlights the name and IP fields, hides the
    ''' other frames and shows a prompt panel asking the user to type a name and an IP and then
    ''' press Zapisz.
    ''' </summary>
    Private Sub Klawisz_Dodaj_linie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Dodaj_linie.Click
        ' Every handler here runs under On Error Resume Next, so a failing step is skipped and the
        ' handler carries on with the next statement.
        On Error Resume Next
        txt_IP.BackColor = Color.Yellow
        Nazwa_urzadzenia.BackColor = Color.Yellow
        ' Polecenie is reset first and set to "dodaj linie" only as the last step, so add-line
        ' mode is marked only once the form has been prepared.
        Polecenie = "nic"
        txt_IP.Text = ""
        Frame2410.Visible = False
        Frame2430.Visible = False
        Nazwa_urzadzenia.Text = ""
        Me.Refresh()
        Me.Refresh()
        Informacja.Visible = True
        Informacja.Size = New System.Drawing.Point(304, 524)
        Informacja.Location = New System.Drawing.Point(528, 155)
        boxInformacja.Text = "Proszę:" & vbNewLine & vbNewLine & "  - wpisać nazwę " & vbNewLine & vbNewLine & "  - wpisać adres IP" & vbNewLine & vbNewLine & "  - nacisnąć klawisz Zapisz"
        Polecenie = "dodaj linie"
    End Sub

    ''' <summary>
    ''' Deletes the line with the highest Lp from the gate table after the user confirms, then
    ''' redraws the line names from the database.
    ''' </summary>
    Private Sub Klawisz_usun_linie_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_usun_linie.Click
        On Error Resume Next
        Frame2410.Visible = False
        Frame2430.Visible = False
        Dim wybor As Integer = 0
        wybor = MsgBox("Czy chcesz usunąc ostatnią linię", MsgBoxStyle.OkCancel, "Zalvanix")
        ' MsgBox returns 1 for OK, so Cancel or closing the box leaves the table untouched.
        If wybor <> 1 Then Exit Sub
        Dim sql_przegladanie_zapytanie As String

        sql_przegladanie_zapytanie = "SELECT * FROM gate ORDER By Lp"
        Dim Connection As New ADODB.Connection
        Connection.Open(string_bazy)
        Dim recordsetprzegladanie As ADODB.Recordset
        recordsetprzegladanie = New ADODB.Recordset
        recordsetprzegladanie.ActiveConnection = Connection
        ' A static cursor with optimistic locking gives an updatable recordset, which Delete
        ' needs. Ordering by Lp makes MoveLast land on the highest-numbered line.
        recordsetprzegladanie.Open(sql_przegladanie_zapytanie, Connection, ADODB.CursorTypeEnum.adOpenStatic, ADODB.LockTypeEnum.adLockOptimistic)
        recordsetprzegladanie.MoveLast()
        recordsetprzegladanie.Delete(ADODB.AffectEnum.adAffectCurrent)
        recordsetprzegladanie.Close()
        Connection.Close()
        ' Runs even if an earlier step failed, for example on an empty table, so the displayed
        ' list always matches the database afterwards.
        Wpisz_nazwy_bramek()
    End Sub

    ''' <summary>
    ''' Sends the set-time command to the selected line and then a line test, and writes the
    ''' device's reply into the current grid row.
    ''' </summary>
    Private Sub Klawisz_Ustaw_czas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustaw_czas.Click
        On Error Resume Next

        ' Ktora between 0 and 250 means a line is selected. The value "999" set after each command
        ' fails this test, so the user must pick a line again before the next command.
        If Ktora >= 0 And Ktora <= 250 Then
        Else
            MsgBox("Proszę wskazać linie", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' Only device types E1 to E4 are handled. Any other type gets an error message instead of
        ' a command.
        If TypBR = "E1" Or TypBR = "E2" Or TypBR = "E3" Or TypBR = "E4" Then
            X_Ustaw_Czas() ' czas
            ' Waits 300 ms between the time command and the line test, so the two exchanges do not
            ' overlap on the device.
            Sleep(300)
            X_Test_linii() ' Test Linii
            Tasma.Value = 0
        Else
            MsgBox("program nie obsługuje tego urządzenia", MsgBoxStyle.Critical, "Zalvanix")
        End If
        ' A reply that starts with byte EB counts as an answer. Its bytes 8, 7 and 6 are shown as
        ' day-month-20year, and bytes 9 and 10 as hour:minute. Without an answer the row's status,
        ' date and hour are blanked and the selection is kept.
        If Od1A = "EB" Then
            Parametr.CurrentRow.Cells("Status").Value = "OK"
            Parametr.CurrentRow.Cells("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A
            Parametr.CurrentRow.Cells("Godzina").Value = Od9A & ":" & Od10A
        Else
            Parametr.CurrentRow.Cells("Status").Value = ""
            Parametr.CurrentRow.Cells("Data").Value = ""
            Parametr.CurrentRow.Cells("Godzina").Value = ""
            Exit Sub
        End If
        Frame2410.Visible = False
        Frame2430.Visible = False
        Frame2440.Visible = False
        Ktora = "999"
    End Sub

    ''' <summary>
    ''' Leaves any input mode: it hides the IP-change button and prompt panel, clears and
    ''' un-highlights the name and IP fields, and sets Polecenie back to "nic".
    ''' </summary>
    Private Sub Klawisz_Anuluj_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Anuluj.Click
        On Error Resume Next
        Klawisz_Zmien_IP.Visible = False
        txt_IP.BackColor = Color.White
        Nazwa_urzadzenia.BackColor = Color.White
        Informacja.Visible = False
        Polecenie = "nic"
        Nazwa_urzadzenia.Text = ""
        Nazwa_urzadzenia.Refresh()
        txt_IP.Text = ""
        Frame2410.Visible = False
        Frame2430.Visible = False
        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.White
    End Sub


    ''' <summary>
    ''' Sends the typed IP address and port to a controller whose jumper is in the PROG position,
    ''' and reports whether the controller acknowledged the change.
    ''' </summary>
    Private Sub Klawisz_Zmien_IP_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zmien_IP.Click
        On Error Resume Next
        ' The UDP client is closed and rebound to local port 1007 before each attempt, so the
        ' reply is received on a fresh socket bound to that port.
        Client.Close()
        Client = New UdpClient(1007)
        Dim i As Integer
        Dim IP1 As String
        Dim IP2 As String
        Dim IP3 As String
        Dim IP4 As String
        Dim resoult As String
        ' The typed address must be at least 8 characters long, otherwise the command is refused
        ' and the line selection is cleared.
        If Len(txt_IP.Text) > 7 Then
        Else
            MsgBox("proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Ktora = "999"
            Exit Sub
        End If

        Dim adresARP As IPAddress = Nothing
        ' If the text parses as an IP address, the arp tool is run to delete any cached entry for
        ' it, so the new address is resolved afresh.
        If IPAddress.TryParse(txt_IP.Text, adresARP) Then Process.Start("arp", "-d " & adresARP.ToString())

        If Len(txt_IP.Text) > 7 Then
            resoult = MsgBox("Czy zwora na płytce jest w pozycji PROG ?", MsgBoxStyle.OkCancel, "Zalvanix")
            ' MsgBox returns 2 for Cancel, so the user can stop here if the jumper is not set.
            If resoult = "2" Then Exit Sub
        Else
            MsgBox("Proszę wpisać adres IP", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If
        IP1 = ""
        IP2 = ""
        IP3 = ""
        IP4 = ""
        Dim dioda As Integer
        i = 1
        dioda = 1
        Do While i < 16
            If dioda = 1 Then
                If (Mid(txt_IP.Text, i, 1)) = "." Then
                    dioda = dioda + 1
                Else
                    IP1 = IP1 + (Mid(txt_IP.Text, i, 1))
                End If
            Else
                If dioda = 2 Then
                    If (Mid(txt_IP.Text, i, 1)) = "." Then
                        dioda = dioda + 1
                    Else
                        IP2 = IP2 + (Mid(txt_IP.Text, i, 1))
                    End If
                Else
                    If dioda = 3 Then
                        If (Mid(txt_IP.Text, i, 1)) = "." Then
                            dioda = dioda + 1
                        Else
                            IP3 = IP3 + (Mid(txt_IP.Text, i, 1))
                        End If
                    Else
                        If dioda = 4 Then
                            If (Mid(txt_IP.Text, i, 1)) = "." Then
                                dioda = dioda + 1
                            Else
                                IP4 = IP4 + (Mid(txt_IP.Text, i, 1))
                            End If
                        End If
                    End If
                End If
            End If
            i = i + 1
        Loop
        ' The frame goes to the programming address (setting AdresPROG, default 192.168.0.100) on
        ' port 1007, not to the typed address, which only travels inside the frame as po1A to po4A.
        AdresBR = GetSetting("Zalvanix", "Properties", "AdresPROG", "192.168.0.100")
        ' Ktora "0" becomes byte 4 of the frame.
        Ktora = "0"
        ' The reply fields are cleared before sending, so if no answer arrives within the timeout,
        ' the final acknowledgement check fails instead of matching an earlier reply.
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

        Dim po1A As String
        Dim po2A As String
        Dim po3A As String
        Dim po4A As String
        Dim po5A As String
        Dim po6A As String
        Dim po7A As String
        Dim po8A As String
        Dim po9A As String
        Dim po10A As String

        Dim Pytanie1A As String
        Dim Pytanie2A As String
        Dim Pytanie3A As String
        Dim Pytanie4A As String
        Dim Pytanie5A As String
        Dim Pytanie6A As String
        Dim Pytanie7A As String
        Dim Pytanie8A As String
        Dim Pytanie9A As String
        Dim Pytanie10A As String
        Dim Pytanie11A As String
        Dim Pytanie12A As String
        Dim Pytanie13A As String
        Dim Pytanie14A As String
        Dim Pytanie15A As String

        Dim dane_wysylanie As String

        ' Frame layout, 25 bytes in order: EB BB 03, the Ktora byte, five zero bytes, four IP
        ' octets, the producer byte, two reserve bytes, two port bytes, one zero byte, four zero
        ' bytes, then the CRC high and low bytes.
        Pytanie1A = "EB"
        Pytanie2A = "BB"
        Pytanie3A = "03"

        Pytanie4A = Dec_Hex(Ktora)  ' numer PORTU
        Pytanie5A = "00"
        Pytanie6A = "00"
        Pytanie7A = "00"
        Pytanie8A = "00"
        Pytanie9A = "00"
        po1A = Dec_Hex(IP1)
        po2A = Dec_Hex(IP2)
        po3A = Dec_Hex(IP3)
        po4A = Dec_Hex(IP4)
        po5A = "00" ' Producent
        po6A = "00" ' Rezerwa
        po7A = "00" ' Rezerwa
        Dim port As String
        Dim PORT1 As String
        Dim PORT2 As String

        PORT1 = ""
        PORT2 = ""
        ' The port is converted to hex and left-padded to four digits when Hex gives two or three.
        ' For example, 1007 gives "3EF", which becomes "03EF", so PORT1 is "03" and PORT2 is "EF".
        port = Hex(txt_Port.Text)

        If Len(port) = 3 Then
            port = "0" & port
        Else
            If Len(port) = 2 Then port = "00" & port

        End If
        PORT1 = Mid(port, 1, 2)
        PORT2 = Mid(port, 3, 2)

        po8A = PORT1 ' nr portu
        po9A = PORT2
        po10A = "00"
        Pytanie10A = "00"
        Pytanie11A = "00" ' rezerwa
        Pytanie12A = "00"
        Pytanie13A = "00"
        Pytanie14A = "00" ' suma
        Pytanie15A = "00"
        ' The checksum is computed over the whole frame with its last two bytes set to "00". The
        ' CRC_H and CRC_L results then replace those two bytes.
        LiczbaCCITTdoPoliczenia = Pytanie1A & Pytanie2A & Pytanie3A & Pytanie4A & Pytanie5A & Pytanie6A & Pytanie7A & Pytanie8A & Pytanie9A & po1A & po2A & po3A & po4A & po5A & po6A & po7A & po8A & po9A & po10A & Pytanie10A & Pytanie11A & Pytanie12A & Pytanie13A & Pytanie14A & Pytanie15A
        LICZENIE_CCITT_ZALVANIX()
        Pytanie14A = Dec_Hex(CRC_H)
        Pytanie15A = Dec_Hex(CRC_L)

        ' Each two-digit hex string becomes one character, and Encoding.Default then turns the 25
        ' characters into the datagram bytes.
        dane_wysylanie = Chr(Hex_Dec(Pytanie1A)) & Chr(Hex_Dec(Pytanie2A)) & Chr(Hex_Dec(Pytanie3A)) & Chr(Hex_Dec(Pytanie4A)) & Chr(Hex_Dec(Pytanie5A)) & Chr(Hex_Dec(Pytanie6A)) & Chr(Hex_Dec(Pytanie7A)) & Chr(Hex_Dec(Pytanie8A)) & Chr(Hex_Dec(Pytanie9A)) & Chr(Hex_Dec(po1A)) & Chr(Hex_Dec(po2A)) & Chr(Hex_Dec(po3A)) & Chr(Hex_Dec(po4A)) & Chr(Hex_Dec(po5A)) & Chr(Hex_Dec(po6A)) & Chr(Hex_Dec(po7A)) & Chr(Hex_Dec(po8A)) & Chr(Hex_Dec(po9A)) & Chr(Hex_Dec(po10A)) & Chr(Hex_Dec(Pytanie10A)) & Chr(Hex_Dec(Pytanie11A)) & Chr(Hex_Dec(Pytanie12A)) & Chr(Hex_Dec(Pytanie13A)) & Chr(Hex_Dec(Pytanie14A)) & Chr(Hex_Dec(Pytanie15A))

        ' Przyszlo_LAN is emptied and the receive thread is started before the send, so an early
        ' reply is caught and not confused with older data.
        Przyszlo_LAN = ""
        Dim RemoteIP As IPEndPoint
        RemoteIP = New IPEndPoint(IPAddress.Parse(AdresBR), 1007)
        Dim receiveThread As Thread = New Thread(AddressOf Receivedata)
        receiveThread.IsBackground = True
        receiveThread.Start()
        Dim data As Byte()
        data = System.Text.Encoding.Default.GetBytes(dane_wysylanie)
        Client.Send(data, data.Length, RemoteIP)

        CzasStart = DateAndTime.Timer

        ' Polls for up to two seconds, calling Application.DoEvents so the form stays responsive
        ' while the background thread fills Przyszlo_LAN.
        Do While Sekundy_od(CzasStart) < 2
            Application.DoEvents()

            ' A full reply needs at least 25 characters, and its first character must be EB.
            If Len(Przyszlo_LAN) > 24 Then

                If Hex(Asc(Mid(Przyszlo_LAN, 1, 2))) = "EB" Then

                    ' Each of the 25 reply characters is stored both as a hex string (OdNA) and as
                    ' a number (OdN).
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
                    ' The checksum is recomputed over reply bytes 1 to 23, with "0000" in place of
                    ' the two CRC bytes.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    Exit Do
                End If
            End If
        Loop

        ' The controller confirms the change by answering with the fixed pattern EB EE 01 02 … 11
        ' in its first 13 bytes. Any other reply, or none, is reported as a failure.
        If Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A = "EBEE0102030405060708091011" Then
            MsgBox("Polecenie zostało wykonane", MsgBoxStyle.Information, "Zalvanix")
        Else
            MsgBox("Adres IP nie został wpisany do sterownika", MsgBoxStyle.Critical, "Zalvanix")
        End If

        ' The line selection is cleared whatever the outcome.
        Ktora = "999"


    End Sub

#End Region

End Class
End Namespace
