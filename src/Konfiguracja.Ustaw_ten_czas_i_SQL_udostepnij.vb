' Handles two buttons on the configuration form. The first builds a 25-field time-setting frame
' from the chosen date, hour and minute, adds a checksum from LICZENIE_CCITT_ZALVANIX, and sends
' the frame over UDP to AdresBR. It then polls Przyszlo_LAN, filled by the Receivedata thread, for
' up to two seconds, stores the reply's bytes in Od1–Od25 and sets Blad_Odczytu_Danych when the
' reply's checksum does not match. The second checks that the zalvanix database exists, then
' creates a Windows login, a database user for it and grants on ten tables, in that order.
Imports System.Threading
Imports System.Net
Imports System.Net.Sockets
Imports System.Text
Imports System.Drawing.Drawing2D

Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Klawisz_Ustaw_ten_czas_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Ustaw_ten_czas.Click
        ' With On Error Resume Next every failing line is skipped, including Close on a client
        ' never opened, so the click never raises an error. A bad AdresBR or a failed send is
        ' reported before the wait.
        On Error Resume Next
        ' The old client is dropped and a new one is bound locally to PortBR, the same port number
        ' the frame is sent to below.
        Client.Close()
        Err.Clear()
        Client = New UdpClient(PortBR)
        Przyszlo_LAN = ""
        Blad_Odczytu_Danych = "nie"

        Dim tt As Integer = "0"
        Tasma.Maximum = 11
        Tasma.Value = "0"
        ' The reply fields are cleared first, so a run that gets no valid reply leaves zeros and
        ' empty strings rather than the previous reply's values.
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

        ' Each date part is padded to two digits by adding 100 and keeping characters 2–3. For
        ' example, Wednesday (DayOfWeek 3) gives 103, so "03"; day 7 gives "07"; year 2024 keeps
        ' characters 3–4, so "24".
        Dim Taka_data_Laczona As Date = Taka_data.Value
        'ustawianie daty i czasu
        Dim GE_A As String = "EB"
        Dim RE_A As String = "BB"
        Dim CO_A As String = "51"
        Dim HC_A As String = Dec_Hex(Ktora)
        Dim LE_A As String = "00"
        ' Minute and hour keep the text typed in the boxes, which must be two characters for the
        ' frame to keep its layout. Like every field here, they go through Hex_Dec as they stand,
        ' with no decimal conversion first.
        Dim Minuta_A As String = Taka_minuta.Text
        Dim Godzina_A As String = Taka_godzina.Text
        Dim DW_A As String = Mid(Taka_data_Laczona.DayOfWeek + 100, 2, 2)
        Dim DD_A As String = Mid((Taka_data_Laczona.Day) + 100, 2, 2)
        Dim MM_A As String = Mid(Taka_data_Laczona.Month + 100, 2, 2)
        Dim YY_A As String = Mid(Taka_data_Laczona.Year, 3, 2)

        ' The unused frame fields are sent as "00". EX24 and EX25 are also "00" while the checksum
        ' is computed and are overwritten only afterwards.
        Dim EX2 As String = "00"
        Dim EX3 As String = "00"
        Dim EX4 As String = "00"
        Dim EX5 As String = "00"
        Dim EX6 As String = "00"
        Dim EX7 As String = "00"
        Dim EX8 As String = "00"
        Dim EX9 As String = "00"

        Dim EX20 As String = "00"
        Dim EX21 As String = "00"
        Dim EX22 As String = "00"
        Dim EX23 As String = "00"
        Dim EX24 As String = "00"
        Dim EX25 As String = "00"

        ' The checksum input is the hex text of all 25 fields, with the two checksum fields still
        ' "00". The reply check below rebuilds its input the same way.
        LiczbaCCITTdoPoliczenia = GE_A & RE_A & CO_A & HC_A & LE_A & Minuta_A & Godzina_A & DW_A & DD_A & MM_A & YY_A & EX2 & EX3 & EX4 & EX5 & EX6 & EX7 & EX8 & EX9 & EX20 & EX21 & EX22 & EX23 & EX24 & EX25
        LICZENIE_CCITT_ZALVANIX()

        ' CRC_H and CRC_L come from LICZENIE_CCITT_ZALVANIX, so these lines must stay after that
        ' call.
        EX24 = Dec_Hex(CRC_H)
        EX25 = Dec_Hex(CRC_L)

        ' Repaints the form before the blocking send and wait.
        Me.Refresh()

        ' Each two-character field becomes one character through Hex_Dec and Chr, giving a
        ' 25-character command whose last two characters are the checksum.
        Dim Polecenie As String = Chr(Hex_Dec(GE_A)) & Chr(Hex_Dec(RE_A)) & Chr(Hex_Dec(CO_A)) & Chr(Hex_Dec(HC_A)) & Chr(Hex_Dec(LE_A)) & Chr(Hex_Dec(Minuta_A)) & Chr(Hex_Dec(Godzina_A)) & Chr(Hex_Dec(DW_A)) & Chr(Hex_Dec(DD_A)) & Chr(Hex_Dec(MM_A)) & Chr(Hex_Dec(YY_A)) & Chr(Hex_Dec(EX2)) & Chr(Hex_Dec(EX3)) & Chr(Hex_Dec(EX4)) & Chr(Hex_Dec(EX5)) & Chr(Hex_Dec(EX6)) & Chr(Hex_Dec(EX7)) & Chr(Hex_Dec(EX8)) & Chr(Hex_Dec(EX9)) & Chr(Hex_Dec(EX20)) & Chr(Hex_Dec(EX21)) & Chr(Hex_Dec(EX22)) & Chr(Hex_Dec(EX23)) & Chr(Hex_Dec(EX24)) & Chr(Hex_Dec(EX25))
        Przyszlo_LAN = ""
        Dim IPEndPoint As IPEndPoint = New IPEndPoint(System.Net.IPAddress.Parse(AdresBR), PortBR)

        ' The receiver thread is started before the send, so a reply that comes back at once can
        ' already land in Przyszlo_LAN. As a background thread, it does not keep the program alive
        ' at exit.
        Dim Odbior_W As Threading.Thread = New Threading.Thread(New Threading.ThreadStart(AddressOf Receivedata))
        Odbior_W.IsBackground = True
        Odbior_W.Start()

        Dim DataToSend() As Byte

        DataToSend = System.Text.Encoding.Default.GetBytes(Polecenie)
        ' The whole command goes out as a single datagram to AdresBR on PortBR.
        Client.Send(DataToSend, DataToSend.Length, IPEndPoint)
        If Err.Number <> 0 Then
            MsgBox("Nie udało się wysłać polecenia do terminala", MsgBoxStyle.Critical, "Zalvanix")
            Exit Sub
        End If

        ' CzasStart holds whole seconds from Timer, and the loop runs until Sekundy_od reports two
        ' seconds from that point.
        CzasStart = CInt(Microsoft.VisualBasic.DateAndTime.Timer)

        Do While Sekundy_od(CzasStart) < 2
            ' DoEvents keeps the form responsive while this loop waits on the receiver thread.
            Application.DoEvents()

            ' A reply is only examined once at least 25 characters have arrived. Any characters
            ' past the 25th are not read.
            If Len(Przyszlo_LAN) > 24 Then

                ' A reply is parsed only when its first character matches the first field of the
                ' command. Otherwise the loop keeps waiting until the two seconds pass.
                If (Hex$(Asc(Mid(Przyszlo_LAN, 1, 1)))) = "EB" Then

                    ' Each reply character is stored twice: as hex text in OdNA for the checksum
                    ' input, and as a number in OdN for the comparison.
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

                    ' The reply checksum covers the first 23 fields plus "0000" in place of the
                    ' two checksum fields, mirroring how the outgoing frame was checked.
                    LiczbaCCITTdoPoliczenia = Od1A & Od2A & Od3A & Od4A & Od5A & Od6A & Od7A & Od8A & Od9A & Od10A & Od11A & Od12A & Od13A & Od14A & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A & Od21A & Od22A & Od23A & "0000"
                    LICZENIE_CCITT_ZALVANIX()
                    ' The reply is flagged when either received checksum byte differs from CRC_H
                    ' or CRC_L. If no matching reply arrives, Blad_Odczytu_Danych keeps the "nie"
                    ' set at the start.
                    If Od24 <> CRC_H Or Od25 <> CRC_L Then
                        Blad_Odczytu_Danych = "tak"
                    End If
                    Exit Do
                End If
            End If
        Loop
        ' Tasma is reset whether the loop ended on a reply or on the timeout.
        Tasma.Value = 0
    End Sub

    Private Sub Klawisz_SQL_udostepnij_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_SQL_udostepnij.Click
        ' Any failing step is skipped, such as CREATE LOGIN for an existing login. A rerun for the
        ' same account still reaches the user and the grants, and the final message tells whether
        ' the grants were given.
        On Error Resume Next
        ' The account setup runs only when FolderPlikow starts with "C". Both name boxes must be
        ' non-empty before any SQL is sent.
        If Mid(FolderPlikow, 1, 1) = "C" Then
            If SQL_nazwa_komputera.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę komputera", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If SQL_nazwa_uzytkownika.TextLength < 1 Then
                MsgBox("Proszę wpisać nazwę użytkownika", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            Dim Jakalogin As String = "nie"
            Dim WieleLogin As SqlClient.SqlConnection
            '---------SprawdzSQL---------sprawdza czy istnieje zalvanix
            WieleLogin = New SqlClient.SqlConnection("Server=" & Lokalizacja_bazy & ";DataBase=;Integrated Security=SSPI;")
            Dim WieleLoginDis As New SqlClient.SqlCommand("SELECT * FROM master..sysdatabases WHERE Name = 'zalvanix'", WieleLogin)
            WieleLogin.Open()
            ' The query runs twice. Only the reader's result sets Jakalogin, and one returned row
            ' is enough.
            WieleLoginDis.ExecuteNonQuery()
            Dim DataReader4 As SqlClient.SqlDataReader = WieleLoginDis.ExecuteReader
            If DataReader4.Read = True Then
                Jakalogin = "tak"
            End If
            DataReader4.Dispose()
            WieleLoginDis.Dispose()
            WieleLogin.Close()
            '-------------SprawdzSQL-----------

            If Jakalogin <> "tak" Then
                MsgBox("Baza danych nie jest zainstalowana na tym komputerze", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            Dim Nazwa_konta As String = Replace(SQL_nazwa_komputera.Text & "\" & SQL_nazwa_uzytkownika.Text, "]", "]]")
            ' The login must exist on the server before a zalvanix user can be created FOR LOGIN
            ' it, and the user before the grants.
            Dim Zapytanie_tekst_1 As String = "CREATE LOGIN [" & Nazwa_konta & "] FROM WINDOWS WITH DEFAULT_DATABASE=[master], DEFAULT_LANGUAGE=[polski]"
            Dim ZapytanieCon_0 As SqlClient.SqlConnection
            ZapytanieCon_0 = New SqlClient.SqlConnection("Server=" & Lokalizacja_bazy & ";DataBase=;Integrated Security=SSPI;")
            Dim ZapytanieCmd_0 As SqlClient.SqlCommand
            ZapytanieCmd_0 = New SqlClient.SqlCommand(Zapytanie_tekst_1, ZapytanieCon_0)
            ' The login is created at server level through the SqlClient connection, and the
            ' connection is closed before the ADODB steps.
            ZapytanieCon_0.Open()
            ZapytanieCmd_0.ExecuteNonQuery()
            ZapytanieCon_0.Close()

            ' CREATE USER acts on the current database, so this connection opens with Initial
            ' Catalog zalvanix.
            Dim SQL2 As New ADODB.Connection
            SQL2 = New ADODB.Connection
            SQL2.Open("Provider=SQLOLEDB;Data Source=" & Lokalizacja_bazy & ";Integrated Security=SSPI;Initial Catalog=zalvanix")
            SQL2.Execute("CREATE USER [" & Nazwa_konta & "] FOR LOGIN [" & Nazwa_konta & "] WITH DEFAULT_SCHEMA=[dbo]")
            SQL2.Close()

            Dim SQL3 As New ADODB.Connection
            SQL3 = New ADODB.Connection
            ' Clearing Err here means the final message reflects only the grant connection and
            ' grants. Errors from the login and user steps are not reported.
            Err.Clear()
            SQL3.Open("Provider=SQLOLEDB;Data Source=" & Lokalizacja_bazy & ";Integrated Security=SSPI;Initial Catalog=zalvanix")
            ' Full rights are granted on each of the ten tables by name, one statement per table,
            ' over a single connection.
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[Dzial] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[Fil] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[Fil2010] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[foto] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[gate] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[info] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[raport] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[szablony] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[zaloga] TO [" & Nazwa_konta & "]")
            SQL3.Execute("GRANT ALL ON [zalvanix].[dbo].[Zmi2010] TO [" & Nazwa_konta & "]")
            SQL3.Close()
            ' Err.Number holds the most recent error raised after the clear, and its description
            ' is shown. If no grant step failed, the success message is shown instead.
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")
            Else
                MsgBox("Polecenie wykonane", MsgBoxStyle.Information, "Zalvanix")
            End If
        Else
            MsgBox("Ta funkcja działa tylko na serwerze", MsgBoxStyle.Critical, "Zalvanix")
        End If
    End Sub

End Class
End Namespace
