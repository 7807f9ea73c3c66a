Imports ADODB.DataTypeEnum

Namespace RCP
Partial Public Class Konfiguracja
    Inherits System.Windows.Forms.Form

    Private Sub Parametr_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Parametr.Click
        ' With On Error Resume Next, any failing statement is skipped and the next one runs. If no
        ' gate record matches, or the database or the UDP port cannot be opened, the error is shown
        ' and the method ends with the grid re-enabled. Otherwise Tasma and the grid are restored
        ' at the end.
        On Error Resume Next
        ' wyczyszczenie zmiennych 
        ' Automatyczne odswiezenie danych dla zaznaczonego wiersza
        Polecenie = "nic"
        Frame2410.Visible = False
        Frame2420.Visible = False
        Frame2430.Visible = False
        Frame2440.Visible = False

        Ktora = "999"      ' ustawia zmienna jaka sytuacja SYNC 
        Tasma.Value = 0    ' Zeruje pasek postepu 
        ' The grid is disabled while one row is handled, so another click cannot start a second
        ' test and socket rebind. Every exit path re-enables it.
        Parametr.Enabled = False

        ' zaznaczenie kolorem jaki wiersz jest w trakcie obslugi

        Parametr.RowsDefaultCellStyle.SelectionBackColor = Color.Yellow
        Parametr.RowsDefaultCellStyle.SelectionForeColor = Color.Black
        Me.Parametr.Refresh()

        If Jaki_Rodzaj_programu = "RCP_DEMO" Then
            ' Demo mode leaves before any database or UDP access. The grid is re-enabled here
            ' because the end of the method is not reached.
            Parametr.Enabled = True
            Exit Sub
        End If

        ' Every reply field is reset, so values from the previously selected device cannot carry
        ' into this one. Od1A = "" keeps the EB check false unless the test sets it.
        Od1 = 0     ' numer wiersza ostatniej tabeli
        Od2 = 0     ' numer wiersza ostatniej tabeli
        Od3 = 0     ' numer wiersza ostatniej tabeli
        Od4 = 0     ' numer wiersza ostatniej tabeli
        Od5 = 0     ' numer wiersza ostatniej tabeli
        Od6 = 0     ' numer wiersza ostatniej tabeli
        Od7 = 0     ' numer wiersza ostatniej tabeli
        Od8 = 0     ' numer wiersza ostatniej tabeli
        Od9 = 0     ' numer wiersza ostatniej tabeli
        Od10 = 0    ' numer wiersza ostatniej tabeli
        Od11 = 0    ' numer wiersza ostatniej tabeli
        Od12 = 0    ' numer wiersza ostatniej tabeli
        Od13 = 0    ' numer wiersza ostatniej tabeli
        Od14 = 0    ' numer wiersza ostatniej tabeli
        Od15 = 0    ' numer wiersza ostatniej tabeli
        Od16 = 0    ' numer wiersza ostatniej tabeli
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

        Ktora = "999"      ' ustawia zmienna jaka sytuacja SYNC USB
        ' ustawienie pocztakowe zmiennych dla BR2
        AdresBR = "XX"
        ' These defaults remain in place for fields the gate record leaves empty.
        PortBR = 1007
        NazwaBR = "XX"
        StatusBR = "XX"
        TypBR = "XX"
        Dim SCPnR As Integer = 0
        Nazwa0 = ""
        Nazwa1 = ""
        Nazwa2 = ""
        Nazwa3 = ""
        Nazwa4 = ""
        Nazwa5 = ""
        Nazwa6 = ""
        Nazwa7 = ""

        ' ukrycie ramki SCP przed rozcofnieciem
        Frame2410.Visible = False
        Frame2430.Visible = False
        Me.Refresh()
        ' w Ktora powinien znalezc sie numer linii DS-a: wiersza z tabeli Parametr


        Ktora = Parametr.CurrentRow.Cells.Item("Linia").Value


        ' Ktora was preset to "999", which is outside 0–250. If reading the Linia cell fails, the
        ' whole device block is skipped and nothing is read from the database or sent over UDP.
        If Ktora >= 0 And Ktora <= 250 Then

            If Parametr.CurrentRow.Cells.Item("Status").Value = "B" Then
                Nazwa_urzadzenia.Text = Parametr.CurrentRow.Cells.Item("Nazwa").Value
                ch_Linia_zablokowana.Checked = True
            Else
                Nazwa_urzadzenia.Text = Parametr.CurrentRow.Cells.Item("Nazwa").Value
                ch_Linia_zablokowana.Checked = False
            End If

            Me.Refresh()

            ' sprawdzenie jakie urzadzenie wskazuje BR2 znajduje sie
            ' na danym porcie i adresie 
            Dim Connection As New ADODB.Connection
            Connection.Open(string_bazy)
            Dim sql As String
            ' The LIKE pattern has no wildcard, so only the record whose Num equals Ktora matches.
            sql = "SELECT * FROM gate WHERE [Num] LIKE '" & CStr(Ktora) & "' "
            Dim BazaBR As New ADODB.Recordset

            BazaBR.ActiveConnection = Connection
            ' Cursor type 3 is adOpenStatic and lock type 3 is adLockOptimistic.
            BazaBR.Open(sql, Connection, 3, 3)
            PortBR = BazaBR.Fields("Port").Value                          ' czytanie portu adresu i nazwy z bazy dla zaznaczonej linii
            ' Port and the fields below may be empty in a new line's record; the address read
            ' fails only when the database, the query or the record is missing.
            Err.Clear()
            AdresBR = BazaBR.Fields("Adres").Value
            If Err.Number <> 0 Then
                MsgBox(Err.Description)
                BazaBR.Close()
                Connection.Close()
                Parametr.Enabled = True
                Exit Sub
            End If
            NazwaBR = BazaBR.Fields("Nazwa").Value
            TypBR = BazaBR.Fields("Typ").Value

            Nazwa0 = BazaBR.Fields("Ln0").Value
            Nazwa1 = BazaBR.Fields("Ln1").Value
            Nazwa2 = BazaBR.Fields("Ln2").Value
            Nazwa3 = BazaBR.Fields("Ln3").Value
            Nazwa4 = BazaBR.Fields("Ln4").Value
            Nazwa5 = BazaBR.Fields("Ln5").Value
            Nazwa6 = BazaBR.Fields("Ln6").Value
            Nazwa7 = BazaBR.Fields("Ln7").Value
            SCPnR = BazaBR.Fields("HI").Value
            BazaBR.Close()
            BazaBR = Nothing

            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()

            ' None of the E1–E4 branches below can match unless the line test replaces this value.
            ' A row with no reply therefore gets no panel.
            Od2A = "XX"

            txt_IP.Text = AdresBR
            txt_Port.Text = CStr(PortBR)

            ' The old socket must be closed before a new UdpClient binds local port PortBR.
            ' Binding a port that is still held by an open socket fails.
            Client.Close()
            Err.Clear()
            Client = New System.Net.Sockets.UdpClient(PortBR)
            If Err.Number <> 0 Then
                MsgBox(Err.Description)
                Connection.Close()
                Parametr.Enabled = True
                Exit Sub
            End If

            Call X_Test_linii() ' sprawdzenie czy jest odpowiedz Od1A = EB

            ' Only the EB reply marks the line as reachable. The date is built as day-month-year,
            ' so Od8A = "15", Od7A = "03", Od6A = "24" gives "15-03-2024", and Od9A = "08", Od10A
            ' = "30" gives "08:30".
            If Od1A = "EB" Then
                Parametr.CurrentRow.Cells.Item("Status").Value = "OK"
                Parametr.CurrentRow.Cells.Item("Data").Value = Od8A & "-" & Od7A & "-20" & Od6A
                Parametr.CurrentRow.Cells.Item("Godzina").Value = Od9A & ":" & Od10A

                Dim Baza As New ADODB.Recordset
                Dim sql2 As String
                sql2 = "SELECT * FROM gate WHERE [Num] LIKE '" & CStr(Ktora) & "' "

                Baza.ActiveConnection = Connection
                Baza.Open(sql, Connection, 3, 3)
                ' In the database, Status is cleared and Typ is set to the model code the
                ' controller reported. The grid row shows "OK" instead.
                Baza.Fields("Status").Value = ""
                Baza.Fields("Typ").Value = Od2A
                Baza.Update()
                Baza.Close()

            Else
                ' With no reply, only the grid row is cleared. The gate record keeps its stored
                ' Status and Typ.
                Parametr.CurrentRow.Cells.Item("Status").Value = ""
                Parametr.CurrentRow.Cells.Item("Data").Value = ""
                Parametr.CurrentRow.Cells.Item("Godzina").Value = ""
                Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = ""

            End If

            Connection.Close()

            Nazwa_urzadzenia.Text = NazwaBR
            Nazwa_urzadzenia.Refresh()

            ' TypBR gets a model code again only when one of the known branches below runs.
            TypBR = "XX"
            Me.Refresh()

            ' The panel is chosen by the reported model code: E1 is DS-2410, E2 is DS-2420, E3 is
            ' DS-2430 or DS-2430W, and E4 is DS-2440. Any other code clears the row like a failed
            ' test.
            If Od2A = "E1" Then

                TypBR = "E1"
                Dim Par1 As String = Od4A

                Frame2410.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                ' This runs before any ParN is read below, so the panel shows the values as they
                ' stand after this call.
                Call X_Sprawdz_parametry_uzytkownika()
                Frame2410.Visible = True
                Frame2410.Size = New Point(300, 580)
                Frame2410.Location = New Point(528, 180)
                Frame2410.Visible = True
                Klawisz_Zmien_IP.Visible = True

                Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = "DS-2410"

                ramka_2410_przejscia.Visible = True  ' 8 przejsc  1 do 8

                ramka_2410_przejscia.Visible = True
                ' Stan LED                                       CO do BIT2400 co 1 MIN   
                DS2410_przek.Items.Clear()
                ' The relay-time list offers 1 to 9.
                For I As Integer = 1 To 9
                    DS2410_przek.Items.Add(I)
                Next I

                DS2410_przek.Text = Hex_Dec(Par2)
                If Par3 = "00" Then cbo_2410_standard.Checked = True            ' standardowe warunki zamocowania 
                '   czy przjscia nieuprawnione
                If Par4 = "AA" Then
                    DS2410_nieuprawnione.Checked = True
                Else
                    DS2410_nieuprawnione.Checked = False
                End If

                '   stan monitorowania zdarzen on line 

                If Par16 = "AA" Then
                    ch2410_zdarzenia_on_line.Checked = True
                Else
                    ch2410_zdarzenia_on_line.Checked = False
                End If

                ' określenie adresu IP ostatniego telefonu
                ramka_Par16_2410.Visible = True
                txt2410_IP1.Text = Hex_Dec(Par17)
                txt2410_IP2.Text = Hex_Dec(Par18)
                txt2410_IP3.Text = Hex_Dec(Par19)
                txt2410_IP4.Text = Hex_Dec(Par20)

                '   czytanie nazw przejścia z listy
                DS2410Ln0.Text = Nazwa0
                DS2410Ln1.Text = Nazwa1
                DS2410Ln2.Text = Nazwa2
                DS2410Ln3.Text = Nazwa3
                DS2410Ln4.Text = Nazwa4
                DS2410Ln5.Text = Nazwa5
                DS2410Ln6.Text = Nazwa6
                DS2410Ln7.Text = Nazwa7

            ElseIf Od2A = "E2" Then

                TypBR = "E2"

                Dim Par1 As String = Od4A

                Frame2420.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                Call X_Sprawdz_parametry_uzytkownika()
                Frame2420.Visible = True
                Frame2420.Size = New Point(300, 580)
                Frame2420.Location = New Point(528, 180)
                Frame2420.Visible = True
                Klawisz_Zmien_IP.Visible = True

                Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = "DS-2420"

                ' Stan LED                                       CO do BIT2400 co 1 MIN   
                DS2420_przek.Items.Clear()
                For I As Integer = 1 To 9
                    DS2420_przek.Items.Add(I)
                Next I

                DS2420_przek.Text = Hex_Dec(Par2)
                If Par3 = "00" Then cbo_2420_standard.Checked = True            ' standardowe warunki zamocowania 
                '   czy przjscia nieuprawnione
                If Par4 = "AA" Then
                    DS2420_nieuprawnione.Checked = True
                Else
                    DS2420_nieuprawnione.Checked = False
                End If

                ' Par5 = nie uzywane  

                '   stan monitorowania zdarzen on line 

                If Par16 = "AA" Then
                    ch2420_zdarzenia_on_line.Checked = True
                Else
                    ch2420_zdarzenia_on_line.Checked = False
                End If

                ' określenie adresu IP ostatniego telefonu
                ramka_Par16_2420.Visible = True
                txt2420_IP1.Text = Hex_Dec(Par17)
                txt2420_IP2.Text = Hex_Dec(Par18)
                txt2420_IP3.Text = Hex_Dec(Par19)
                txt2420_IP4.Text = Hex_Dec(Par20)

                '   czytanie nazw przejścia z listy
                DS2420Ln0.Text = Nazwa0
                DS2420Ln1.Text = Nazwa1
                DS2420Ln2.Text = Nazwa2
                DS2420Ln3.Text = Nazwa3
                DS2420Ln4.Text = Nazwa4
                DS2420Ln5.Text = Nazwa5
                DS2420Ln6.Text = Nazwa6
                DS2420Ln7.Text = Nazwa7


            ElseIf Od2A = "E3" Then

                TypBR = "E3"

                Dim Par1 As String = Od5A
                ' For E3, the sub-mode comes from Od5A, while the other models take Par1 from
                ' Od4A. "00" opens the panel without the on-line frame, and "10" opens it as
                ' DS-2430W. Any other value shows no panel, although the row status stays OK.
                Select Case Par1
                    Case "00"
                        ' praca jako rejestrator
                        Frame2430.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                        Call X_Sprawdz_parametry_uzytkownika()
                        Frame2430.Visible = True
                        Frame2430.Size = New Point(304, 576)
                        Frame2430.Location = New Point(528, 180)
                        DS2430_ramka_on_line.Visible = False
                        Klawisz_Zmien_IP.Visible = True

                        Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = "DS-2430"

                        ramka_Par2_2430.Visible = True            ' numer rejestratora i czas 
                        '   Interwał czasowy dla autoryzacji zdalnego otwarcia w sekund
                        DS2430_czas_przek.Items.Clear()
                        ' The remote-opening interval list offers 1 to 5 seconds.
                        For I As Integer = 1 To 5
                            DS2430_czas_przek.Items.Add(I)
                        Next I

                        DS2430_czas_przek.Text = Hex_Dec(Par2)
                        If Par3 = "00" Then DS2430_co_wysylac_NIC.Checked = True   ' co wysilac 
                        '   czy przejscia nieuprawnione
                        If Par4 = "AA" Then

                            DS2430_przekazniki.Checked = True      ' Par4 -> czy autodail

                        Else

                            DS2430_przekazniki.Checked = False      ' Par4 -> czy autodail

                        End If

                        If Par5 = "AA" Then DS2430_autoryz.Checked = True Else DS2430_autoryz.Checked = False
                        ' Par6 + Par7 kod rejestratora w dziesietnie
                        txt2430_numer_rejestratora.Text = "1"

                        ' Par8 - interwał czasowy w min dla testu połączenia telefonicznego
                        txt2430_powtarzaj_co.Text = "1"

                        ' Par9 - Par14 kod MAC odczytuyjac je nieco inaczej 
                        txt2430_MAC1.Text = "FF"
                        txt2430_MAC2.Text = "FF"
                        txt2430_MAC3.Text = "FF"
                        txt2430_MAC4.Text = "FF"
                        txt2430_MAC5.Text = "FF"
                        txt2430_MAC6.Text = "FF"

                        ' Par15 + Par16 port rejestratora w dziesietnie
                        txt2430_Port.Text = CStr(Hex_Dec(Par15) * 256 + Hex_Dec(Par16))

                        ' Par17 - Par20 adres IP
                        txt2430_IP1.Text = CStr(Hex_Dec(Par17))
                        txt2430_IP2.Text = CStr(Hex_Dec(Par18))
                        txt2430_IP3.Text = CStr(Hex_Dec(Par19))
                        txt2430_IP4.Text = CStr(Hex_Dec(Par20))

                    Case "10"


                        ' praca jako rejestrator
                        Frame2430.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                        Call X_Sprawdz_parametry_uzytkownika()
                        Frame2430.Visible = True
                        Frame2430.Size = New Point(304, 576)
                        Frame2430.Location = New Point(528, 180)
                        DS2430_ramka_on_line.Visible = True
                        Klawisz_Zmien_IP.Visible = True

                        Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = "DS-2430W"

                        ramka_Par2_2430.Visible = True            ' numer rejestratora i czas 
                        '   Interwał czasowy dla autoryzacji zdalnego otwarcia w sekund
                        DS2430_czas_przek.Items.Clear()
                        For I As Integer = 1 To 5
                            DS2430_czas_przek.Items.Add(I)
                        Next I

                        DS2430_czas_przek.Text = Hex_Dec(Par2)
                        ' Par3 selects one send option: "00" none, "10" WAN, "20" LAN. Any other
                        ' value leaves all three options as they were.
                        If Par3 = "00" Then
                            DS2430_co_wysylac_NIC.Checked = True   ' co wysilac 
                        Else
                            If Par3 = "10" Then
                                DS2430_wysylanie_WAN.Checked = True   ' co wysilac 
                            Else
                                If Par3 = "20" Then
                                    DS2430_wysylanie_LAN.Checked = True    ' co wysilac
                                End If
                            End If
                        End If
                        '   czy przejscia nieuprawnione
                        If Par4 = "AA" Then

                            DS2430_przekazniki.Checked = True      ' Par4 -> czy autodail

                        Else

                            DS2430_przekazniki.Checked = False      ' Par4 -> czy autodail

                        End If

                        If Par5 = "AA" Then DS2430_autoryz.Checked = True Else DS2430_autoryz.Checked = False
                        ' Par6 + Par7 kod rejestratora w dziesietnie
                        txt2430_numer_rejestratora.Text = CStr(Hex_Dec(Par6) * 256 + Hex_Dec(Par7))

                        ' Par8 - interwał czasowy w min dla testu połączenia telefonicznego
                        txt2430_powtarzaj_co.Text = CStr((Hex_Dec(Par8)))

                        ' Par9 - Par14 kod MAC odczytuyjac je nieco inaczej 
                        txt2430_MAC1.Text = CStr(Par9)
                        txt2430_MAC2.Text = CStr(Par10)
                        txt2430_MAC3.Text = CStr(Par11)
                        txt2430_MAC4.Text = CStr(Par12)
                        txt2430_MAC5.Text = CStr(Par13)
                        txt2430_MAC6.Text = CStr(Par14)

                        ' Par15 + Par16 port rejestratora w dziesietnie
                        txt2430_Port.Text = CStr(Hex_Dec(Par15) * 256 + Hex_Dec(Par16))

                        ' Par17 - Par20 adres IP
                        txt2430_IP1.Text = CStr(Hex_Dec(Par17))
                        txt2430_IP2.Text = CStr(Hex_Dec(Par18))
                        txt2430_IP3.Text = CStr(Hex_Dec(Par19))
                        txt2430_IP4.Text = CStr(Hex_Dec(Par20))

                End Select

            ElseIf Od2A = "E4" Then

                TypBR = "E4"
                Dim Par1 As String = Od4A
                Frame2440.Text = Od2A & Od3A & Od4A & Od5A & "-" & Od15A & Od16A & Od17A & Od18A & Od19A & Od20A
                Call X_Sprawdz_parametry_uzytkownika()
                Frame2440.Visible = True
                Frame2440.Size = New Point(300, 580)
                Frame2440.Location = New Point(528, 180)
                Frame2440.Visible = True
                Klawisz_Zmien_IP.Visible = True

                Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = "DS-2440"

                ramka_2440_przejscia.Visible = True  ' 8 przejsc  1 do 8

                ' Stan LED                                       CO do BIT2400 co 1 MIN   
                DS2440_przek.Items.Clear()
                For I As Integer = 1 To 9
                    DS2440_przek.Items.Add(I)
                Next I

                DS2440_przek.Text = Hex_Dec(Par2)
                If Par3 = "00" Then cbo_2440_standard.Checked = True     ' standardowe warunki zamocowania 
                '   czy przejscia nieuprawnione

                If Par5 = "AA" Then
                    DS2440_nieuprawnione.Checked = True
                Else
                    DS2440_nieuprawnione.Checked = False
                End If

                '   Par8 + Par9 = obejmuje pin pierwszego czytnika
                '   FF - pin nie jest zapisany

                If Par8 = "FF" Then
                    DS2440Ln0pin.Text = ""
                Else
                    DS2440Ln0pin.Text = Par8 & Par9
                End If

                If Par10 = "FF" Then
                    DS2440Ln1pin.Text = ""
                Else
                    DS2440Ln1pin.Text = Par10 & Par11
                End If

                If Par12 = "FF" Then
                    DS2440Ln2pin.Text = ""
                Else
                    DS2440Ln2pin.Text = Par12 & Par13
                End If

                If Par14 = "FF" Then
                    DS2440Ln3pin.Text = ""
                Else
                    DS2440Ln3pin.Text = Par14 & Par15
                End If

                '   stan monitorowania zdarzen on line 
                If Par16 = "AA" Then
                    ch2440_zdarzenia_on_line.Checked = True
                Else
                    ch2440_zdarzenia_on_line.Checked = False
                End If

                ' określenie adresu IP ostatniego telefonu
                ramka_Par16_2440.Visible = True
                txt2440_IP1.Text = Hex_Dec(Par17)
                txt2440_IP2.Text = Hex_Dec(Par18)
                txt2440_IP3.Text = Hex_Dec(Par19)
                txt2440_IP4.Text = Hex_Dec(Par20)

                '   czytanie nazw przejścia z listy
                DS2440Ln0.Text = Nazwa0
                ' DS-2440 has four passages, so only Ln0–Ln3 are filled and made visible.
                DS2440Ln0.Visible = True
                DS2440Ln1.Text = Nazwa1
                DS2440Ln1.Visible = True
                DS2440Ln2.Text = Nazwa2
                DS2440Ln2.Visible = True
                DS2440Ln3.Text = Nazwa3
                DS2440Ln3.Visible = True
            Else
                Parametr.CurrentRow.Cells.Item("Status").Value = ""
                Parametr.CurrentRow.Cells.Item("Data").Value = ""
                Parametr.CurrentRow.Cells.Item("Godzina").Value = ""
                Parametr.CurrentRow.Cells.Item("Urzadzenie").Value = ""

            End If

        End If



        Tasma.Value = 0
        Me.Refresh()
        ' The grid stays disabled for this one-second pause, so a new selection cannot begin until
        ' it ends.
        Call Sleep(1000)
        Parametr.Enabled = True


    End Sub

End Class
End Namespace
