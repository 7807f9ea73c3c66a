' Saves the device-line settings from this configuration form to the gate table through ADODB. It
' either adds a new row or edits the row whose Num equals Ktora. Polecenie picks between adding
' and editing, and when editing TypBR picks the device-specific branch. Each branch opens its own
' connection and static, optimistic recordset from string_bazy, writes fields, calls Update and
' closes both. The E1 to E4 branches also build the form-level Par1 to Par20 strings from the
' controls before calling X_Wpisz_parametry_uzytkownika. On a completed save, Wpisz_nazwy_bramek
' reloads the line list, Polecenie is reset to "nic" and the type frames are hidden; any runtime
' error jumps to one handler that shows its description.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports ADODB
Namespace RCP
Partial Public Class Konfiguracja
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Handles the save button. A validation failure exits early with a message and leaves
	''' Polecenie and the frames as they were. A completed save falls through to the shared tail,
	''' which refreshes the list and resets the form state.
	''' </summary>
	Private Sub Klawisz_Zapisz_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Klawisz_Zapisz.Click
        ' Any runtime error jumps to Blad_zapisu, which only shows the error text. Examples are a
        ' failed connection, an unknown field name, or non-numeric text given to CDec or Hex.
        ' Statements after the failing one are skipped, including the tail that resets Polecenie.
        On Error GoTo Blad_zapisu


        ' Clears highlights and the info label left by an earlier attempt before anything is
        ' validated.
        Klawisz_Zmien_IP.Visible = False


        txt_IP.BackColor = System.Drawing.Color.White
        Nazwa_urzadzenia.BackColor = System.Drawing.Color.White
        Informacja.Visible = False

        ' "dodaj linie" inserts a new gate row; any other Polecenie value edits the existing row
        ' selected by Ktora.
        If Polecenie = "dodaj linie" Then
            ' A new line needs both a name and an IP. The port is not checked and is stored as
            ' typed, even when empty.
            If Len(Nazwa_urzadzenia.Text) = 0 Then
                MsgBox("Proszę wpisać nazwę linii.", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If
            If Len(txt_IP.Text) = 0 Then
                MsgBox("Proszę wpisać Adres IP", MsgBoxStyle.Critical, "Zalvanix")
                Exit Sub
            End If

            Dim Baza_urzadzen As ADODB.Connection
            Dim SQL_baza_urzadzen As String

            Dim Lp As String
            Dim Rekord_urzadzenia As ADODB.Recordset
            ' Rows are sorted by Lp so that MoveLast below lands on the row with the highest Lp.
            SQL_baza_urzadzen = "SELECT * FROM gate ORDER By Lp"
            Baza_urzadzen = New ADODB.Connection()
            Baza_urzadzen.Open(string_bazy)

            Rekord_urzadzenia = New ADODB.Recordset
            Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
            ' A static cursor gives an actual RecordCount, which the empty-table test below
            ' depends on.
            Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

            ' The new Num is one more than the Num of the last row in Lp order, or "0" for an
            ' empty table. For example, if that row has Num 4, the new row gets "5". With Option
            ' Strict Off the field value is added to 1 as a number and CStr turns the result back
            ' into text.
            Lp = "0"
            If Rekord_urzadzenia.RecordCount = 0 Then
                Lp = "0"
            Else
                Rekord_urzadzenia.MoveLast()
                Lp = CStr(Rekord_urzadzenia.Fields("Num").Value + 1)
            End If
            ' Fields assigned after AddNew are buffered until Update commits them as one new row.
            Rekord_urzadzenia.AddNew()

            Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
            Rekord_urzadzenia.Fields("Num").Value = Lp
            Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
            Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text


            Rekord_urzadzenia.Update()
            Rekord_urzadzenia.Close()
            Baza_urzadzen.Close()

            ' After the insert the name box is cleared for the next entry, the list is reloaded
            ' and Dodawanie_linii_do_pliku_zaloga is called. The shared tail below reloads the
            ' list a second time.
            Nazwa_urzadzenia.Text = ""
            Nazwa_urzadzenia.Refresh()
            Wpisz_nazwy_bramek()
            Dodawanie_linii_do_pliku_zaloga()
        Else
            ' The Tasma bar is reset to 0 of 10 on every edit, before any type branch runs.
            Tasma.Maximum = 10
            Tasma.Value = 0
            ' E1, E2 and E4 store line texts and a full parameter set. E3 has two layouts chosen
            ' by the on-line frame. Any other TypBR stores only the basic fields.
            If TypBR = "E1" Then
                '2410
                Dim Baza_urzadzen As ADODB.Connection
                Dim SQL_baza_urzadzen As String


                Dim Rekord_urzadzenia As ADODB.Recordset
                ' The row to edit is the one whose Num equals Ktora; LIKE with no wildcard matches
                ' only the exact value.
                SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                Baza_urzadzen = New ADODB.Connection()
                Baza_urzadzen.Open(string_bazy)

                Rekord_urzadzenia = New ADODB.Recordset
                Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                ' Every edit branch first writes the same common fields: address, port, name, and
                ' Status "B" when the line is marked blocked, otherwise empty.
                Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text

                If ch_Linia_zablokowana.Checked = True Then
                    Rekord_urzadzenia.Fields("Status").Value = "B"
                Else
                    Rekord_urzadzenia.Fields("Status").Value = ""
                End If

                Rekord_urzadzenia.Fields("Typ").Value = "E1"
                ' The Par1 to Par3 record fields take two-character slices of the frame caption
                ' starting at positions 3, 5 and 7. A caption "abcdefgh" gives "cd", "ef" and
                ' "gh"; a caption shorter than the start position gives an empty string.
                Rekord_urzadzenia.Fields("Par1").Value = VB.Mid(Frame2410.Text, 3, 2)

                Rekord_urzadzenia.Fields("Par2").Value = VB.Mid(Frame2410.Text, 5, 2)
                Rekord_urzadzenia.Fields("Par3").Value = VB.Mid(Frame2410.Text, 7, 2)


                ' The eight line texts Ln0 to Ln7 are copied verbatim from the DS2410 boxes.
                Rekord_urzadzenia.Fields("Ln0").Value = DS2410Ln0.Text
                Rekord_urzadzenia.Fields("Ln1").Value = DS2410Ln1.Text
                Rekord_urzadzenia.Fields("Ln2").Value = DS2410Ln2.Text
                Rekord_urzadzenia.Fields("Ln3").Value = DS2410Ln3.Text
                Rekord_urzadzenia.Fields("Ln4").Value = DS2410Ln4.Text
                Rekord_urzadzenia.Fields("Ln5").Value = DS2410Ln5.Text
                Rekord_urzadzenia.Fields("Ln6").Value = DS2410Ln6.Text
                Rekord_urzadzenia.Fields("Ln7").Value = DS2410Ln7.Text


                ' An empty IP octet box is set to "0" in the box itself. Dec_Hex below then
                ' receives a digit string, and the form shows the default afterwards.
                If Len(txt2410_IP1.Text) = 0 Then
                    txt2410_IP1.Text = "0"
                End If
                If Len(txt2410_IP2.Text) = 0 Then
                    txt2410_IP2.Text = "0"
                End If
                If Len(txt2410_IP3.Text) = 0 Then
                    txt2410_IP3.Text = "0"
                End If
                If Len(txt2410_IP4.Text) = 0 Then
                    txt2410_IP4.Text = "0"
                End If


                ' From here Par1 to Par20 are form-level variables, not recordset fields, so the
                ' Update below does not write them to the gate row. Par1 is the edited row number
                ' Ktora passed through Dec_Hex.
                Par1 = Dec_Hex(Ktora)

                If Len(DS2410_przek.Text) > 0 Then
                    ' Adding 100 and taking characters 2 and 3 zero-pads the relay time to two
                    ' decimal digits: 5 gives "105" and then "05", while 42 gives "142" and then
                    ' "42". Only 0 to 99 come through unchanged, since 100 gives "200" and then
                    ' "00". Non-numeric text makes CDec raise an error that Blad_zapisu reports.
                    Par2 = VB.Mid(CStr((100) + CDec(DS2410_przek.Text)), 2, 2)
                Else
                    Par2 = "00"
                End If

                Par3 = "00"
                ' Par3 ends as "00" whether or not the standard option is checked.
                If cbo_2410_standard.Checked = True Then
                    Par3 = "00"
                End If

                Par4 = "00"
                ' In this handler "AA" marks a checked option and "00" an unchecked one; here Par4
                ' carries the unauthorized option.
                If DS2410_nieuprawnione.Checked = True Then
                    Par4 = "AA"
                End If

                Par5 = "00"
                Par6 = "00"
                Par7 = "00"
                Par8 = "00"
                Par9 = "00"
                Par10 = "00"
                Par11 = "00"
                Par12 = "00"
                Par13 = "00"
                Par14 = "00"
                Par15 = "00"
                Par16 = "00"
                ' For E1 no control feeds Par5 to Par15, so they stay "00"; Par16 carries the
                ' on-line events flag.
                If ch2410_zdarzenia_on_line.Checked = True Then
                    Par16 = "AA"
                End If


                ' Par17 to Par20 hold the four IP octets as hex, one per parameter, in the order
                ' typed.
                Par17 = Dec_Hex(txt2410_IP1.Text)
                Par18 = Dec_Hex(txt2410_IP2.Text)
                Par19 = Dec_Hex(txt2410_IP3.Text)
                Par20 = Dec_Hex(txt2410_IP4.Text)


                ' Update commits only the recordset fields set above; the Par variables stay in
                ' memory for the call that follows.
                Rekord_urzadzenia.Update()

                Rekord_urzadzenia.Close()
                Baza_urzadzen.Close()

                ' X_Wpisz_parametry_uzytkownika runs only after the row is saved and all twenty
                ' Par values for this type have been assigned.
                X_Wpisz_parametry_uzytkownika()

                ' The shared tail hides all four frames again regardless of branch.
                Frame2410.Visible = False

            ElseIf TypBR = "E2" Then
                '2420
                Dim Baza_urzadzen As ADODB.Connection
                Dim SQL_baza_urzadzen As String


                Dim Rekord_urzadzenia As ADODB.Recordset
                ' E2 repeats the E1 layout using the DS2420 controls and Typ "E2".
                SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                Baza_urzadzen = New ADODB.Connection()
                Baza_urzadzen.Open(string_bazy)

                Rekord_urzadzenia = New ADODB.Recordset
                Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


                Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text

                If ch_Linia_zablokowana.Checked = True Then
                    Rekord_urzadzenia.Fields("Status").Value = "B"
                Else
                    Rekord_urzadzenia.Fields("Status").Value = ""
                End If

                Rekord_urzadzenia.Fields("Typ").Value = "E2"
                Rekord_urzadzenia.Fields("Par1").Value = VB.Mid(Frame2420.Text, 3, 2)
                Rekord_urzadzenia.Fields("Par2").Value = VB.Mid(Frame2420.Text, 5, 2)
                Rekord_urzadzenia.Fields("Par3").Value = VB.Mid(Frame2420.Text, 7, 2)
                Rekord_urzadzenia.Fields("Ln0").Value = DS2420Ln0.Text
                Rekord_urzadzenia.Fields("Ln1").Value = DS2420Ln1.Text
                Rekord_urzadzenia.Fields("Ln2").Value = DS2420Ln2.Text
                Rekord_urzadzenia.Fields("Ln3").Value = DS2420Ln3.Text
                Rekord_urzadzenia.Fields("Ln4").Value = DS2420Ln4.Text
                Rekord_urzadzenia.Fields("Ln5").Value = DS2420Ln5.Text
                Rekord_urzadzenia.Fields("Ln6").Value = DS2420Ln6.Text
                Rekord_urzadzenia.Fields("Ln7").Value = DS2420Ln7.Text


                If Len(txt2420_IP1.Text) = 0 Then
                    txt2420_IP1.Text = "0"
                End If
                If Len(txt2420_IP2.Text) = 0 Then
                    txt2420_IP2.Text = "0"
                End If
                If Len(txt2420_IP3.Text) = 0 Then
                    txt2420_IP3.Text = "0"
                End If
                If Len(txt2420_IP4.Text) = 0 Then
                    txt2420_IP4.Text = "0"
                End If


                ' Par1 to Par20 are built with the same rules as in E1.
                Par1 = Dec_Hex(Ktora)

                If Len(DS2420_przek.Text) > 0 Then
                    Par2 = VB.Mid(CStr((100) + CDec(DS2420_przek.Text)), 2, 2)
                Else
                    Par2 = "00"
                End If

                Par3 = "00"
                If cbo_2420_standard.Checked = True Then
                    Par3 = "00"
                End If

                Par4 = "00"
                If DS2420_nieuprawnione.Checked = True Then
                    Par4 = "AA"
                End If

                Par5 = "00"
                Par6 = "00"
                Par7 = "00"
                Par8 = "00"
                Par9 = "00"
                Par10 = "00"
                Par11 = "00"
                Par12 = "00"
                Par13 = "00"
                Par14 = "00"
                Par15 = "00"
                Par16 = "00"
                If ch2420_zdarzenia_on_line.Checked = True Then
                    Par16 = "AA"
                End If


                Par17 = Dec_Hex(txt2420_IP1.Text)
                Par18 = Dec_Hex(txt2420_IP2.Text)
                Par19 = Dec_Hex(txt2420_IP3.Text)
                Par20 = Dec_Hex(txt2420_IP4.Text)


                Rekord_urzadzenia.Update()

                Rekord_urzadzenia.Close()
                Baza_urzadzen.Close()

                X_Wpisz_parametry_uzytkownika()
                Frame2420.Visible = False


            ElseIf TypBR = "E3" Then


                ' E3 stores no Ln fields. The on-line frame's visibility chooses a short parameter
                ' set or a longer one that adds sending mode, recorder number, MAC, port and IP.
                If DS2430_ramka_on_line.Visible = False Then
                    Dim Baza_urzadzen As ADODB.Connection
                    Dim SQL_baza_urzadzen As String


                    Dim Rekord_urzadzenia As ADODB.Recordset
                    SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                    Baza_urzadzen = New ADODB.Connection()
                    Baza_urzadzen.Open(string_bazy)

                    Rekord_urzadzenia = New ADODB.Recordset
                    Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                    Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)
                    Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                    Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                    Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                    If ch_Linia_zablokowana.Checked = True Then
                        Rekord_urzadzenia.Fields("Status").Value = "B"
                    Else
                        Rekord_urzadzenia.Fields("Status").Value = ""
                    End If
                    Rekord_urzadzenia.Fields("Typ").Value = "E3"
                    Rekord_urzadzenia.Fields("Par1").Value = VB.Mid(Frame2430.Text, 3, 2)
                    Rekord_urzadzenia.Fields("Par2").Value = VB.Mid(Frame2430.Text, 5, 2)
                    Rekord_urzadzenia.Fields("Par3").Value = VB.Mid(Frame2430.Text, 7, 2)

                    ' Here Par2 defaults to "00" first and is replaced only when the relay-time
                    ' box has text, using the same 100-offset padding as the other types.
                    Par1 = Dec_Hex(Ktora)

                    Par2 = "00"
                    If Len(DS2430_czas_przek.Text) > 0 Then
                        Par2 = VB.Mid(CStr((100) + CDec(DS2430_czas_przek.Text)), 2, 2)
                    End If

                    Par3 = "00"
                    Par4 = "00"

                    ' Par4 carries the relays flag and Par5 the authorization flag, each "AA" when
                    ' checked.
                    If DS2430_przekazniki.Checked = True Then
                        Par4 = "AA"
                    Else
                        Par4 = "00"
                    End If

                    Par5 = "00"

                    If DS2430_autoryz.Checked = True Then
                        Par5 = "AA"
                    Else
                        Par5 = "00"
                    End If
                    Par6 = "00"
                    Par7 = "00"
                    Par8 = "00"
                    ' Without the on-line frame, Par9 to Par14 are "FF" and Par15 to Par20 are
                    ' "00". These are the slots the on-line layout fills with MAC, port and IP.
                    Par9 = "FF"
                    Par10 = "FF"
                    Par11 = "FF"
                    Par12 = "FF"
                    Par13 = "FF"
                    Par14 = "FF"

                    Par15 = "00"
                    Par16 = "00"
                    Par17 = "00"
                    Par18 = "00"
                    Par19 = "00"
                    Par20 = "00"

                    Rekord_urzadzenia.Update()

                    Rekord_urzadzenia.Close()
                    Baza_urzadzen.Close()

                    X_Wpisz_parametry_uzytkownika()
                    Frame2430.Visible = False
                ElseIf DS2430_ramka_on_line.Visible = True Then
                    Dim Baza_urzadzen As ADODB.Connection
                    Dim SQL_baza_urzadzen As String

                    Dim NrHEX As String
                    Dim NR As String
                    Dim PortHex As String

                    Dim Rekord_urzadzenia As ADODB.Recordset
                    SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                    Baza_urzadzen = New ADODB.Connection()
                    Baza_urzadzen.Open(string_bazy)

                    Rekord_urzadzenia = New ADODB.Recordset
                    Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                    Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


                    Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                    Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                    Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                    If ch_Linia_zablokowana.Checked = True Then
                        Rekord_urzadzenia.Fields("Status").Value = "B"
                    Else
                        Rekord_urzadzenia.Fields("Status").Value = ""
                    End If

                    Rekord_urzadzenia.Fields("Typ").Value = "E3"
                    Rekord_urzadzenia.Fields("Par1").Value = VB.Mid(Frame2430.Text, 3, 2)
                    Rekord_urzadzenia.Fields("Par2").Value = VB.Mid(Frame2430.Text, 5, 2)
                    Rekord_urzadzenia.Fields("Par3").Value = VB.Mid(Frame2430.Text, 7, 2)

                    Par1 = Dec_Hex(Ktora)

                    Par2 = "00"
                    If Len(DS2430_czas_przek.Text) > 0 Then
                        Par2 = VB.Mid(CStr((100) + CDec(DS2430_czas_przek.Text)), 2, 2)
                    End If

                    Par3 = "00"
                    ' Sending mode becomes Par3: "00" for none, "10" for WAN, "20" for LAN. The
                    ' options are tested in that order so the first checked one wins, and with
                    ' none checked Par3 stays "00".
                    If DS2430_co_wysylac_NIC.Checked = True Then
                        Par3 = "00"
                    Else
                        If DS2430_wysylanie_WAN.Checked = True Then
                            Par3 = "10"
                        Else
                            If DS2430_wysylanie_LAN.Checked = True Then
                                Par3 = "20"
                            End If
                        End If
                    End If


                    Par4 = "00"

                    If DS2430_przekazniki.Checked = True Then
                        Par4 = "AA"
                    Else
                        Par4 = "00"
                    End If

                    Par5 = "00"

                    If DS2430_autoryz.Checked = True Then
                        Par5 = "AA"
                    Else
                        Par5 = "00"
                    End If

                    Par6 = "00"
                    Par7 = "00"

                    ' The recorder number is left-padded with zeros to four decimal digits, so "7"
                    ' becomes "0007". An empty box defaults to "0001", and text longer than four
                    ' characters leaves NR empty.
                    NR = ""
                    If Len(txt2430_numer_rejestratora.Text) = 0 Then
                        NR = "0001"
                    Else
                        If Len(txt2430_numer_rejestratora.Text) = 1 Then
                            NR = "000" & txt2430_numer_rejestratora.Text
                        Else
                            If Len(txt2430_numer_rejestratora.Text) = 2 Then
                                NR = "00" & txt2430_numer_rejestratora.Text
                            Else
                                If Len(txt2430_numer_rejestratora.Text) = 3 Then
                                    NR = "0" & txt2430_numer_rejestratora.Text
                                Else
                                    If Len(txt2430_numer_rejestratora.Text) = 4 Then
                                        NR = txt2430_numer_rejestratora.Text
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' Hex reads the padded decimal string as a number and the result is
                    ' left-padded to four hex digits. For example, 300 gives "12C" and then
                    ' "012C". The largest four-digit input, 9999, gives "270F", so four hex digits
                    ' are always enough.
                    NrHEX = Hex(NR)
                    If Len(NrHEX) = 3 Then
                        NrHEX = "0" & NrHEX
                    Else
                        If Len(NrHEX) = 2 Then
                            NrHEX = "00" & NrHEX
                        Else
                            If Len(NrHEX) = 1 Then
                                NrHEX = "000" & NrHEX
                            End If
                        End If
                    End If

                    ' The four hex digits split into a high byte Par6 and a low byte Par7, so
                    ' "012C" gives "01" and "2C".
                    Par6 = VB.Mid(NrHEX, 1, 2)
                    Par7 = VB.Mid(NrHEX, 3, 2)
                    Par8 = "00"
                    ' An empty repeat interval is written back to the box as "1" before
                    ' conversion, so the stored value matches what the form shows.
                    If Len(txt2430_powtarzaj_co.Text) = 0 Then
                        txt2430_powtarzaj_co.Text = "1"
                    End If
                    Par8 = Dec_Hex(txt2430_powtarzaj_co.Text)

                    ' MAC parts are taken as typed, without Dec_Hex, so each box is expected to
                    ' hold a hex pair already.
                    Par9 = txt2430_MAC1.Text
                    Par10 = txt2430_MAC2.Text
                    Par11 = txt2430_MAC3.Text
                    Par12 = txt2430_MAC4.Text
                    Par13 = txt2430_MAC5.Text
                    Par14 = txt2430_MAC6.Text


                    ' The port is converted to hex and padded to four digits when Hex returns two
                    ' or three. For example, 4001 gives "FA1" and then "0FA1", which is split
                    ' below into "0F" and "A1".
                    PortHex = Hex(txt2430_Port.Text)
                    If Len(PortHex) = 3 Then
                        PortHex = "0" & PortHex
                    Else
                        If Len(PortHex) = 2 Then
                            PortHex = "00" & PortHex
                        End If
                    End If

                    Par15 = VB.Mid(PortHex, 1, 2)
                    Par16 = VB.Mid(PortHex, 3, 2)


                    ' Unlike E1, E2 and E4, this branch does not replace empty IP boxes with "0"
                    ' before Dec_Hex.
                    Par17 = Dec_Hex(txt2430_IP1.Text)
                    Par18 = Dec_Hex(txt2430_IP2.Text)
                    Par19 = Dec_Hex(txt2430_IP3.Text)
                    Par20 = Dec_Hex(txt2430_IP4.Text)


                    Rekord_urzadzenia.Update()

                    Rekord_urzadzenia.Close()
                    Baza_urzadzen.Close()

                    X_Wpisz_parametry_uzytkownika()
                    Frame2430.Visible = False
                End If

            ElseIf TypBR = "E4" Then
                Dim Baza_urzadzen As ADODB.Connection
                Dim SQL_baza_urzadzen As String

                Dim Rekord_urzadzenia As ADODB.Recordset
                SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                Baza_urzadzen = New ADODB.Connection()
                Baza_urzadzen.Open(string_bazy)

                Rekord_urzadzenia = New ADODB.Recordset
                Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)

                Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text

                If ch_Linia_zablokowana.Checked = True Then
                    Rekord_urzadzenia.Fields("Status").Value = "B"
                Else
                    Rekord_urzadzenia.Fields("Status").Value = ""
                End If

                Rekord_urzadzenia.Fields("Typ").Value = "E4"
                ' This type reads the Frame2440 caption for the row's Par1 to Par3 fields and
                ' stores an empty Par4 field.
                Rekord_urzadzenia.Fields("Par1").Value = VB.Mid(Frame2440.Text, 3, 2)
                Rekord_urzadzenia.Fields("Par2").Value = VB.Mid(Frame2440.Text, 5, 2)
                Rekord_urzadzenia.Fields("Par3").Value = VB.Mid(Frame2440.Text, 7, 2)


                ' E4 stores four line texts, Ln0 to Ln3, instead of eight.
                Rekord_urzadzenia.Fields("Ln0").Value = DS2440Ln0.Text
                Rekord_urzadzenia.Fields("Ln1").Value = DS2440Ln1.Text
                Rekord_urzadzenia.Fields("Ln2").Value = DS2440Ln2.Text
                Rekord_urzadzenia.Fields("Ln3").Value = DS2440Ln3.Text

                Rekord_urzadzenia.Fields("Par4").Value = ""


                If Len(txt2440_IP1.Text) = 0 Then
                    txt2440_IP1.Text = "0"
                End If
                If Len(txt2440_IP2.Text) = 0 Then
                    txt2440_IP2.Text = "0"
                End If
                If Len(txt2440_IP3.Text) = 0 Then
                    txt2440_IP3.Text = "0"
                End If
                If Len(txt2440_IP4.Text) = 0 Then
                    txt2440_IP4.Text = "0"
                End If


                Par1 = Dec_Hex(Ktora)

                If Len(DS2440_przek.Text) > 0 Then
                    Par2 = VB.Mid(CStr((100) + CDec(DS2440_przek.Text)), 2, 2)
                Else
                    Par2 = "00"
                End If

                Par3 = "00"
                If cbo_2440_standard.Checked = True Then
                    Par3 = "00"
                End If

                ' For E4 the unauthorized flag moves to Par5 while Par4 stays "00"; Par6 and Par7
                ' are "00".
                Par4 = "00"
                Par5 = "00"
                If DS2440_nieuprawnione.Checked = True Then
                    Par5 = "AA"
                End If
                Par6 = "00"
                Par7 = "00"
                ' Each line PIN fills two Par slots. An empty box gives "FF" and "FF". A
                ' four-character code that Sprawdzanie_kodu accepts is split in two, so "1234"
                ' gives "12" and "34". Anything else stops the save.
                If Len(DS2440Ln0pin.Text) = 0 Then
                    Par8 = "FF"
                    Par9 = "FF"
                Else
                    If Len(DS2440Ln0pin.Text) = 4 Then
                        If Sprawdzanie_kodu(DS2440Ln0pin.Text) = "ok" Then
                            Par8 = VB.Mid(DS2440Ln0pin.Text, 1, 2)
                            Par9 = VB.Mid(DS2440Ln0pin.Text, 3, 2)
                        Else
                            ' On a PIN error the connection is closed and the handler exits before
                            ' Update, so the edited fields are not committed. Par1 to Par7, and
                            ' any earlier PIN pairs, already hold new values. Polecenie and the
                            ' frames are left unchanged.
                            MsgBox("L0 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                            Baza_urzadzen.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("L0 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                        Baza_urzadzen.Close()
                        Exit Sub
                    End If

                End If

                ' The L1 PIN fills Par10 and Par11 under the same rules as L0.
                If Len(DS2440Ln1pin.Text) = 0 Then
                    Par10 = "FF"
                    Par11 = "FF"
                Else
                    If Len(DS2440Ln1pin.Text) = 4 Then
                        If Sprawdzanie_kodu(DS2440Ln1pin.Text) = "ok" Then
                            Par10 = VB.Mid(DS2440Ln1pin.Text, 1, 2)
                            Par11 = VB.Mid(DS2440Ln1pin.Text, 3, 2)
                        Else
                            MsgBox("L1 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                            Baza_urzadzen.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("L1 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                        Baza_urzadzen.Close()
                        Exit Sub
                    End If

                End If

                ' The L2 PIN fills Par12 and Par13 under the same rules.
                If Len(DS2440Ln2pin.Text) = 0 Then
                    Par12 = "FF"
                    Par13 = "FF"
                Else
                    If Len(DS2440Ln2pin.Text) = 4 Then
                        If Sprawdzanie_kodu(DS2440Ln2pin.Text) = "ok" Then
                            Par12 = VB.Mid(DS2440Ln2pin.Text, 1, 2)
                            Par13 = VB.Mid(DS2440Ln2pin.Text, 3, 2)
                        Else
                            MsgBox("L2 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                            Baza_urzadzen.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("L2 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                        Baza_urzadzen.Close()
                        Exit Sub
                    End If

                End If

                ' The L3 PIN fills Par14 and Par15 under the same rules.
                If Len(DS2440Ln3pin.Text) = 0 Then
                    Par14 = "FF"
                    Par15 = "FF"
                Else
                    If Len(DS2440Ln3pin.Text) = 4 Then
                        If Sprawdzanie_kodu(DS2440Ln3pin.Text) = "ok" Then
                            Par14 = VB.Mid(DS2440Ln3pin.Text, 1, 2)
                            Par15 = VB.Mid(DS2440Ln3pin.Text, 3, 2)
                        Else
                            MsgBox("L3 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                            Baza_urzadzen.Close()
                            Exit Sub
                        End If
                    Else
                        MsgBox("L3 PIN - error", MsgBoxStyle.Critical, "Zalvanix")
                        Baza_urzadzen.Close()
                        Exit Sub
                    End If

                End If

                ' Par16 is the on-line events flag, as in E1 and E2.
                Par16 = "00"
                If ch2440_zdarzenia_on_line.Checked = True Then
                    Par16 = "AA"
                End If


                Par17 = Dec_Hex(txt2440_IP1.Text)
                Par18 = Dec_Hex(txt2440_IP2.Text)
                Par19 = Dec_Hex(txt2440_IP3.Text)
                Par20 = Dec_Hex(txt2440_IP4.Text)




                Rekord_urzadzenia.Update()

                Rekord_urzadzenia.Close()
                Baza_urzadzen.Close()

                X_Wpisz_parametry_uzytkownika()
                Frame2440.Visible = False


            Else
                ' Any other TypBR writes only name, address, port and status. Typ, the Par fields
                ' and the line texts keep their stored values, and X_Wpisz_parametry_uzytkownika
                ' is not called.
                Dim Baza_urzadzen As ADODB.Connection
                Dim SQL_baza_urzadzen As String


                Dim Rekord_urzadzenia As ADODB.Recordset
                SQL_baza_urzadzen = "SELECT * FROM gate WHERE [Num] LIKE '" & Ktora & "' "
                Baza_urzadzen = New ADODB.Connection()
                Baza_urzadzen.Open(string_bazy)

                Rekord_urzadzenia = New ADODB.Recordset
                Rekord_urzadzenia.ActiveConnection = Baza_urzadzen
                Rekord_urzadzenia.Open(SQL_baza_urzadzen, Baza_urzadzen, CursorTypeEnum.adOpenStatic, LockTypeEnum.adLockOptimistic)


                Rekord_urzadzenia.Fields("Nazwa").Value = Nazwa_urzadzenia.Text
                Rekord_urzadzenia.Fields("Adres").Value = txt_IP.Text
                Rekord_urzadzenia.Fields("Port").Value = txt_Port.Text
                If ch_Linia_zablokowana.Checked = True Then
                    Rekord_urzadzenia.Fields("Status").Value = "B"
                Else
                    Rekord_urzadzenia.Fields("Status").Value = ""
                End If
                Rekord_urzadzenia.Update()

                Rekord_urzadzenia.Close()
                Baza_urzadzen.Close()
            End If


        End If
        ' Reloads the line list so the saved values show. Polecenie then becomes "nic", so the
        ' next save edits rather than adds unless the add command is chosen again.
        Wpisz_nazwy_bramek()
        Polecenie = "nic"

        ' All four type frames are hidden, whichever branch ran.
        Frame2410.Visible = False

        Frame2420.Visible = False

        Frame2430.Visible = False
        Frame2440.Visible = False
			
		' Resets the Parametr grid's selection highlight to white.
		Parametr.RowsDefaultCellStyle.SelectionBackColor = System.Drawing.Color.White
		' Exit Sub keeps a normal run from falling into the error label.
		Exit Sub
Blad_zapisu:
		' Shows the runtime error text in a critical box; the handler then ends without the reset
		' steps of the normal path.
		MsgBox(Err.Description, MsgBoxStyle.Critical, "Zalvanix")

	End Sub
End Class
End Namespace
